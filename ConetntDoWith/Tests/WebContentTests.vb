Imports ConetntDoWith

''' <summary>
''' WebContent's jobs on pages of the web stand-in (stubs/web/webstub.py with stubs/web/sample),
''' reached through the proxy that http_proxy names.
''' </summary>
Public Class WebContentTests
    ''' <summary>
    ''' Thread pages are this prefix plus "&lt;id&gt;.shtml"; the host and the "/content" path pass
    ''' dowithContent's check, so the page is really fetched and not just cached empty.
    ''' </summary>
    Private Const Forum As String = "http://www.tianya.cn/publicforum/content/free/1/"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. Setting
    ''' WebRequest.DefaultWebProxy routes the HttpWebRequest that GetSourceHtml creates through the
    ''' proxy, and an unset variable fails every test at once.
    ''' </summary>
    Public Sub New()
        Dim proxy As String = Environment.GetEnvironmentVariable("http_proxy")
        If String.IsNullOrEmpty(proxy) Then Throw New InvalidOperationException("http_proxy must name the web stand-in, e.g. http://127.0.0.1:18080")
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy(proxy)
    End Sub

    ''' <summary>
    ''' dowithContent turns "◆" inside posts and the title into "◇", so a count other than nine
    ''' means its joined fields changed shape.
    ''' </summary>
    Private Shared Function Fields(ByVal url As String) As String()
        Dim result() As String = New WebContent().dowithContent(url).Split("◆"c)
        Assert.Equal(9, result.Length)
        Return result
    End Function

    <Fact>
    Public Sub DowithContent_CachesAThreadPageAndCutsItIntoFields()
        Dim f() As String = Fields(Forum & "1001.shtml")
        ' Field 0 is "error" only when dowithContent caught an exception; otherwise it is the path
        ' of the cached page.
        Assert.NotEqual("error", f(0))
        Assert.Contains("var chrAuthorName = ""江南布衣"";", IO.File.ReadAllText(f(0)))
        Assert.Equal("article", f(4))
        Assert.Equal("周末去西湖走走", f(5))
        Assert.Contains("周六早上出发，先到断桥。<br>湖边的柳树已经很绿了。", f(2))
        ' With no next-page link, getNextPage yields "", so a one-page thread ends the chain here.
        Assert.Equal("", f(7))
    End Sub

    <Fact>
    Public Sub DowithContent_KeepsTheAuthorsPostsApartFromTheReplies()
        Dim f() As String = Fields(Forum & "2002.shtml")
        Assert.Contains("第一天", f(2))
        Assert.Contains("第二天", f(2))
        Assert.DoesNotContain("支持楼主", f(2))
        ' Field 8 keeps every post in page order, so the reply must fall between the author's two
        ' days.
        Dim all As String = f(8)
        Assert.True(all.IndexOf("第一天") < all.IndexOf("支持楼主") AndAlso all.IndexOf("支持楼主") < all.IndexOf("第二天"), all)
    End Sub

    <Fact>
    Public Sub DowithContent_NextPageLeadsThroughEveryPageAndEndsEmpty()
        ' As InfoBar does: follow field 7 until it is empty, gathering the author's posts.
        Dim url As String = "http://bbs.tianya.cn/publicforum/content/free/1/2002.shtml"
        Dim pages As New List(Of String), author As String = ""
        ' The cap of five stops a next-page link that points back from looping forever; the
        ' expected chain has three pages.
        Do While url <> "" AndAlso pages.Count < 5
            pages.Add(url)
            Dim f() As String = Fields(url)
            author &= f(2)
            url = f(7)
        Loop
        Assert.Equal({"http://bbs.tianya.cn/publicforum/content/free/1/2002.shtml", "http://bbs.tianya.cn/publicforum/content/free/1/2002_2.shtml", "http://bbs.tianya.cn/publicforum/content/free/1/2002_3.shtml"}, pages)
        For Each day As String In {"第一天", "第二天", "第三天", "第四天"}
            Assert.Contains(day, author)
        Next
    End Sub

    <Fact>
    Public Sub GetResultContent_BuildsTheReadingPageFromTheModelAndKeepsRepliesApart()
        ' getResultContent gets the raw page with its line breaks, unlike dowithContent, so the
        ' title check removes CR and LF from the result.
        Dim page As String = New WebContent().getResultContent(ContentAPP.GetSourceHtml(Forum & "2002.shtml"))
        Dim html As String = IO.File.ReadAllText(page)
        Assert.Contains("<title>骑行318国道日记（连载）</title>", html.Replace(vbCr, "").Replace(vbLf, ""))
        Assert.Contains("第一天", html)
        Assert.DoesNotContain("支持楼主", html)
        ' The replies file sits beside the reading page and is named by swapping ".html" for
        ' "_msg.html".
        Assert.Contains("支持楼主", IO.File.ReadAllText(page.Replace(".html", "_msg.html")))
        ' A one-page thread: its page-link block holds only the relative reply link.
        html = IO.File.ReadAllText(New WebContent().getResultContent(ContentAPP.GetSourceHtml(Forum & "1001.shtml")))
        Assert.Contains("<title>周末去西湖走走</title>", html.Replace(vbCr, "").Replace(vbLf, ""))
        Assert.Contains("湖边的柳树已经很绿了。", html)
    End Sub

    <Fact>
    Public Sub GetMusicList_ListsTheSongsAndSkipsTheLyricEntries()
        Dim page As String = ContentAPP.GetSourceHtml("http://mp3.baidu.com/m?f=ms&tn=baidump3&word=" & Uri.EscapeDataString("老歌") & "&lm=-1")
        ' The page must hold lyric entries, or the skip in getMusicList would go untested.
        Assert.Contains("歌词", page)
        Assert.Equal("湖边的月光|http://mp3.baidu.com/song/1.mp3▓春风里的笑|http://mp3.baidu.com/song/2.mp3▓山间小调|http://mp3.baidu.com/song/3.wma▓", New WebContent().getMusicList(page))
    End Sub
End Class
