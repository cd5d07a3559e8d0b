#!/usr/bin/env python3
# Stand-in for the web sites the program visits, which can't be reached from here: a small HTTP
# proxy on 127.0.0.1 that Mono reaches through http_proxy (absolute URLs in the request line),
# answering from the data files of a folder. Text is served as UTF-8.
#
#     python3 webstub.py --port PORT --data FOLDER
#
# http://<any>.tianya.cn/publicforum/content/.../<id>.shtml  page 1 of FOLDER/threads/<id>.txt ("title:"
#     and "author:" lines, then posts, each "== name date time" and its lines); page k: <id>_<k>.shtml
# http://www.google.cn/search?as_q=..&num=..  http://www.baidu.com/s?q1=..&rn=..  the documents of
#     FOLDER/docs/*.txt (address line, title line, text) that hold every word of the query
# http://mp3.baidu.com/m?word=..  the songs of the lists in FOLDER/music/songs.txt ("list|n|name|singer|format|size")
#     whose list name holds the word; /song/<n>.<format> their download list, /file/<n>.<format> the
#     file FOLDER/music/<n>.<format> padded with zero bytes to size, /lrc?song=<name> the lyrics
#     FOLDER/music/<n>.lrc (empty if none)
# /favicon.ico on any host: a blank icon; FOLDER/pages/<host><path> as it is; anything else: a page
#     titled with its address.
import argparse, html, os, re, struct
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import quote, unquote_to_bytes, urlsplit

POSTS_PER_PAGE = 3
HEAD = '<html><head><meta http-equiv="Content-Type" content="text/html; charset=utf-8">\n<title>%s</title>\n'
DATA = '.'


def read(*parts):
    with open(os.path.join(DATA, *parts), encoding='utf-8') as f:
        return f.read()


def query(qs):
    """Query fields, each percent-decoded as UTF-8, else as GBK (what the program's URLEncode makes)."""
    fields = {}
    for pair in qs.split('&'):
        key, _, value = pair.partition('=')
        raw = unquote_to_bytes(value.replace('+', ' '))
        try:
            fields[key] = raw.decode('utf-8')
        except UnicodeDecodeError:
            fields[key] = raw.decode('gbk', 'replace')
    return fields


# ---- forum threads ----

def load_thread(tid):
    title, author, posts = '', '', []
    for line in read('threads', tid + '.txt').splitlines():
        if line.startswith('== '):
            name, day, time = line[3:].rsplit(' ', 2)
            posts.append([name, day + ' ' + time, []])
        elif posts:
            if line.strip():
                posts[-1][2].append(html.escape(line))
        elif line.startswith('title:'):
            title = line[6:].strip()
        elif line.startswith('author:'):
            author = line[7:].strip()
    return title, author, posts


def thread_page(host, path):
    m = re.match(r'(.*/)(\w+?)(?:_(\d+))?\.shtml$', path)
    if not m or not os.path.isfile(os.path.join(DATA, 'threads', m.group(2) + '.txt')):
        return None
    folder, tid, page = m.group(1), m.group(2), int(m.group(3) or 1)
    title, author, posts = load_thread(tid)
    pages = max(1, -(-len(posts) // POSTS_PER_PAGE))
    if page > pages:
        return None
    link = lambda k: 'http://%s%s%s%s.shtml' % (host, folder, tid, '' if k == 1 else '_%d' % k)
    out = [HEAD % html.escape(title),
           '<script>var chrAuthorName = "%s"; var chrTitle = "%s";</script>\n</head><body>\n<h1>%s</h1>\n'
           % (author, title, html.escape(title))]
    first = (page - 1) * POSTS_PER_PAGE
    for i, (name, date, lines) in enumerate(posts[first:first + POSTS_PER_PAGE], first):
        out.append('<table class=post><tr><td><span>作者：</span><b>%s</b> &nbsp; %s日期：%s</td></tr></table>\n'
                   '<div class=content>%s</div>\n' % (html.escape(name), '提交' if i == 0 else '回复', date, '<br>\n'.join(lines)))
    if pages > 1:
        # The program takes the links from the last http:// up to the reply link, and its last
        # href (the relative first-page link) as the thread's address; 下一页 is the next page.
        nums = ' '.join('<b>%d</b>' % k if k == page else '<a href=%s>%d</a>' % (link(k), k) for k in range(1, pages + 1))
        if page < pages:
            nums += ' <a href=%s>下一页</a>' % link(page + 1)
        out.append('<div class=pages>分页链接：%s <a href=%s%s.shtml>首页</a>\n'
                   '[<a style=text-decoration:underline; href="reply.asp?idArticle=%s">回复此帖</a>]</div>\n'
                   % (nums, folder, tid, tid))
    else:
        # One page: the block holds only the reply link, a full address once the program has
        # completed its href="/...
        out.append('<div class=pages>分页链接： [<a style=text-decoration:underline; href="%s%s.shtml">回复此帖</a>]</div>\n'
                   % (folder, tid))
    out.append('<div class=search>网页搜索 | 站内搜索</div>\n</body></html>\n')
    return ''.join(out)


# ---- search ----

def find_docs(words, most):
    terms = words.lower().split()
    found = []
    for name in sorted(os.listdir(os.path.join(DATA, 'docs'))):
        url, title, text = (read('docs', name).split('\n', 2) + ['', ''])[:3]
        if terms and all(t in (title + ' ' + text).lower() for t in terms):
            found.append((url.strip(), html.escape(title.strip()), html.escape(' '.join(text.split())[:120])))
    return found[:most]


def count(value, default=10):
    return int(value) if (value or '').isdigit() else default


def google(q):
    words = q.get('as_q') or q.get('q', '')
    docs = find_docs(words, count(q.get('num')))
    out = [HEAD % (html.escape(words) + ' - Google 搜索'), '</head><body>\n']
    if docs:
        out.append('<div><ol>\n')
        out += ['<li class=g><h3 class=r><a href="/url?q=%s">%s</a></h3><div class=s>%s<br><cite>%s</cite></div></li>\n'
                % (u, t, s, u) for u, t, s in docs]
        out.append('</ol></div>\n')
    else:
        out.append('<p>找不到和您的查询 "%s" 相符的网页。</p>\n' % html.escape(words))
    return ''.join(out) + '</body></html>\n'


def baidu(q):
    words = q.get('q1') or q.get('wd', '')
    docs = find_docs(words, count(q.get('rn')))
    out = [HEAD % ('百度搜索_' + html.escape(words)), '</head><body>\n']
    if docs:
        out.append('<table><tr><td><DIV id=ScriptDiv></DIV></td></tr></table>\n')
        out += ['<table border=0 cellpadding=0 cellspacing=0 id=%d><tr><td class=f><a href="%s" target="_blank">'
                '<font size=3>%s</font></a><br><font size=-1>%s<br><font color=#008000>%s</font></font></td></tr></table><br>\n'
                % (i, u, t, s, u) for i, (u, t, s) in enumerate(docs, 1)]
        out.append('<br><br clear=all>\n')
    else:
        out.append('<p>抱歉，没有找到与“%s”相关的网页。</p>\n' % html.escape(words))
    return ''.join(out) + '</body></html>\n'


# ---- music ----

def songs():
    for line in read('music', 'songs.txt').splitlines():
        if line.strip() and not line.startswith('#'):
            yield line.split('|')


def music_list(word):
    out = [HEAD % ('百度MP3搜索_' + html.escape(word)), '</head><body>\n<table id=songs>\n']
    hits = [s for s in songs() if word and word in s[0]]
    for lst, n, name, singer, fmt, size in hits:
        song = 'http://mp3.baidu.com/song/%s.%s' % (n, fmt)
        out.append('<tr><td><a href="%s" title="baidumt,%s&amp;%s,%s,,">%s</a></td><td>%s</td><td>%s</td>'
                   % (song, name, singer, song, html.escape(name), html.escape(singer), fmt))
        if os.path.isfile(os.path.join(DATA, 'music', n + '.lrc')):
            lrc = 'http://mp3.baidu.com/lrc?song=' + quote(name)
            out.append('<td><a href="%s" title="baidumt,%s 歌词&amp;%s,%s,,">歌词</a></td>' % (lrc, name, singer, lrc))
        out.append('</tr>\n')
    if not hits:
        out.append('<tr><td>没有找到相关歌曲</td></tr>\n')
    return ''.join(out) + '</table>\n</body></html>\n'


def lyric(name):
    for lst, n, song, singer, fmt, size in songs():
        if song == name and os.path.isfile(os.path.join(DATA, 'music', n + '.lrc')):
            return '<item><geci>%s</geci></item>' % html.escape(read('music', n + '.lrc'), False)
    return ''


def blank_icon():
    """A 16x16, 32-bit, fully transparent .ico."""
    bitmap = struct.pack('<IiiHHIIiiII', 40, 16, 32, 1, 32, 0, 16 * 16 * 4 + 16 * 4, 0, 0, 0, 0)
    bitmap += b'\0' * (16 * 16 * 4) + b'\xff' * (16 * 4)
    return struct.pack('<HHH', 0, 1, 1) + struct.pack('<BBBBHHII', 16, 16, 0, 0, 1, 32, len(bitmap), 22) + bitmap


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlsplit(self.path)  # proxy-style: the request line holds the absolute URL
        host = (url.hostname or self.headers.get('Host', '').split(':')[0]).lower()
        path, q = url.path or '/', query(url.query)
        body, kind, found = None, 'text/html', True
        if path == '/favicon.ico':
            body, kind = blank_icon(), 'image/x-icon'
        elif host.endswith('tianya.cn') and path.startswith('/publicforum/content/'):
            body = thread_page(host, path)
            found = body is not None
        elif host == 'www.google.cn' and path == '/search':
            body = google(q)
        elif host == 'www.baidu.com' and path == '/s':
            body = baidu(q)
        elif host == 'mp3.baidu.com' and path == '/m':
            body = music_list(q.get('word', ''))
        elif host == 'mp3.baidu.com' and path == '/lrc':
            body, kind = lyric(q.get('song', '')), 'text/xml'
        elif host == 'mp3.baidu.com' and re.match(r'/(song|file)/\d+\.\w+$', path):
            name = path.split('/')[2]
            if path.startswith('/song/'):
                body, kind = '<downloadList><urls>http://mp3.baidu.com/file/%s</urls></downloadList>' % name, 'text/xml'
            elif os.path.isfile(os.path.join(DATA, 'music', name)):
                with open(os.path.join(DATA, 'music', name), 'rb') as f:
                    body, kind = f.read(), 'application/octet-stream'
                size = max([int(s[5]) for s in songs() if s[1] + '.' + s[4] == name] + [0])
                body += b'\0' * (size - len(body))
            found = body is not None
        elif os.path.isfile(os.path.join(DATA, 'pages', host + path)) and '..' not in path:
            body = read('pages', host + path)
        if body is None:
            address = html.escape(self.path if url.scheme else 'http://' + host + self.path)
            body = HEAD % address + '</head><body><p>%s</p></body></html>\n' % address
        data = body.encode('utf-8') if isinstance(body, str) else body
        self.send_response(200 if found else 404)
        self.send_header('Content-Type', kind + ('; charset=utf-8' if isinstance(body, str) else ''))
        self.send_header('Content-Length', str(len(data)))
        self.send_header('Connection', 'close')
        self.end_headers()
        self.wfile.write(data)


if __name__ == '__main__':
    ap = argparse.ArgumentParser(description='Stand-in for the web sites the program visits.')
    ap.add_argument('--port', type=int, default=18080)
    ap.add_argument('--data', default=os.path.join(os.path.dirname(os.path.abspath(__file__)), 'sample'))
    args = ap.parse_args()
    DATA = args.data
    ThreadingHTTPServer(('127.0.0.1', args.port), Handler).serve_forever()
