Imports System.Text.RegularExpressions
Module modWeb
    Public m_iCurTab As Integer = 0
    Public m_iCurMenu As Integer = 0
    ''' <summary>
    ''' Used to name browser tabs. addNewWeb increments it before use, so from a start of 1 the
    ''' first added browser is named cEXWB2 and the next cEXWB3.
    ''' </summary>
    Public m_iCountWB As Integer = 1

    ''' <summary>
    ''' Builds a frmWeb, wraps it in a TabPage and adds that page's form to the main form's tc1. A
    ''' URL that is empty or only spaces sends the browser to its home page; any other is opened and
    ''' also copied into the main form's cboURL box.
    ''' </summary>
    Public Sub addNewWeb(ByVal strUrl As String)
        Dim objWB As New frmWeb
        objWB.WB.Tag = ""

        objWB.mBooNow = True
        Dim objTab As New TabPage(objWB)
        m_iCountWB = m_iCountWB + 1
        objWB.WB.Name = "cEXWB" & m_iCountWB.ToString

        AppManager.MainForm.tc1.TabPages.Add(objTab.Form)
        If strUrl.Trim = "" Then
            objWB.WB.GoHome()
        Else
            objWB.SetURL(strUrl)
            AppManager.MainForm.cboURL.Text = strUrl
        End If
    End Sub
#Region "获取源文件"
    Public Function GetSource(ByVal url As String) As String
        Dim htmlData As String = ""
        Try
            Dim wc As New System.Net.WebClient
            Dim arrData As Byte() = wc.DownloadData(url)
            ' Decodes with the system's default ANSI code page, whatever the page declares. Only a
            ' WebException is swallowed, giving an empty string; other exceptions reach the
            ' caller.
            htmlData = System.Text.Encoding.Default.GetString(arrData)
        Catch ex As System.Net.WebException
        End Try
        Return htmlData
    End Function

    Public Function GetSourceHtml(ByVal strUrl As String) As String
        Dim webResponse As System.Net.HttpWebResponse = Nothing
        Dim htmlStream As System.IO.Stream
        Dim htmlData As String = ""
        Try
            Dim webRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(strUrl)
            ' Waits up to 60000 ms. Unlike GetSource, every exception is swallowed here, leaving
            ' an empty string, and the Finally closes the response whether or not the read
            ' succeeded.
            webRequest.Timeout = 60000
            webResponse = webRequest.GetResponse()

            htmlStream = webResponse.GetResponseStream
            Dim htmlReader As New System.IO.StreamReader(htmlStream, System.Text.Encoding.Default)
            htmlData = htmlReader.ReadToEnd
            htmlStream.Close()
        Catch ex As Exception

        Finally
            If webResponse IsNot Nothing Then webResponse.Close()
        End Try
        Return htmlData
    End Function


    ''' <summary>
    ''' 获取网页编码
    ''' </summary>
    ''' <param name="url"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetEncoding(ByVal url As String) As String
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Try
            ' Guesses a page's charset name for GetHtml. Redirects are not followed, so a 3xx
            ' reply fails the status test below and ends in the gb2312 default, as do errors and
            ' 20-second timeouts.
            request = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
            request.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.2;http://www.sample-site.example)"
            request.Timeout = 20000
            request.AllowAutoRedirect = False
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)
            ' The body is read only for a 200 reply whose declared length is below 1024 * 1024 =
            ' 1048576 bytes; a reply without Content-Length reports -1 and so passes.
            If response.StatusCode = System.Net.HttpStatusCode.OK AndAlso response.ContentLength < 1024 * 1024 Then
                '如果有GZip压缩的话，使用GZip解压
                If ((Not response.ContentEncoding Is Nothing) AndAlso response.ContentEncoding.Equals("gzip", StringComparison.InvariantCultureIgnoreCase)) Then
                    reader = New System.IO.StreamReader(New System.IO.Compression.GZipStream(response.GetResponseStream(), System.IO.Compression.CompressionMode.Decompress))
                Else
                    reader = New System.IO.StreamReader(response.GetResponseStream())
                End If
                Dim html As String = reader.ReadToEnd()

                ' Only the head is searched, so a charset word in the body text cannot win. The
                ' cut happens only when </head> is found past the first character.
                Dim intHeadEnd As Integer = html.IndexOf("</head>", StringComparison.InvariantCultureIgnoreCase)
                If intHeadEnd > 0 Then html = html.Substring(0, intHeadEnd)
                ' Captures the name after charset=, skipping quotes and spaces. For charset="gbk"
                ' the \W* run eats the quote and group 1 is gbk; for charset=utf-8 it is utf-8.
                Dim reg As Regex = New Regex("charset\b\s*=\W*([\w\-]+)")
                If reg.IsMatch(html) Then
                    Return reg.Match(html).Groups(1).Value
                End If
                ' Falls back to the header's charset when the page names none, but treats an empty
                ' value or ISO-8859-1 as no answer, letting the default stand.
                If response.CharacterSet <> String.Empty AndAlso response.CharacterSet <> "ISO-8859-1" Then
                    Return response.CharacterSet
                End If
            End If
        Catch ex As Exception

        Finally
            If Not response Is Nothing Then
                response.Close()
                response = Nothing
            End If
            If Not reader Is Nothing Then
                reader.Close()
            End If
            If Not request Is Nothing Then
                request = Nothing
            End If
        End Try
        Return "gb2312"
    End Function
    ''' <summary>
    ''' 使用网页自身的编码读取网页
    ''' </summary>
    ''' <param name="url">地址</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHtml(ByVal url As String) As String
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim reader As System.IO.StreamReader = Nothing
        Dim encoding As System.Text.Encoding
        Try
            ' Each page costs two requests: GetEncoding fetches it once to find the charset, then
            ' it is fetched again here. A name the runtime does not know makes
            ' Encoding.GetEncoding throw, which the Catch turns into an empty string.
            encoding = System.Text.Encoding.GetEncoding(GetEncoding(url))
            request = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
            request.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.2;)"
            request.Timeout = 20000
            request.AllowAutoRedirect = False
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)
            ' Same status and size rule as GetEncoding; a reply failing it gives String.Empty. The
            ' Return inside Try still runs the Finally, so response and reader are closed on every
            ' path.
            If response.StatusCode = System.Net.HttpStatusCode.OK AndAlso response.ContentLength < 1024 * 1024 Then
                '如果有GZip压缩的话，使用GZip解压
                If ((Not response.ContentEncoding Is Nothing) AndAlso response.ContentEncoding.Equals("gzip", StringComparison.InvariantCultureIgnoreCase)) Then
                    reader = New System.IO.StreamReader(New System.IO.Compression.GZipStream(response.GetResponseStream(), System.IO.Compression.CompressionMode.Decompress), encoding)
                Else
                    reader = New System.IO.StreamReader(response.GetResponseStream(), encoding)
                End If
                Dim html As String = reader.ReadToEnd()
                Return html
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            If Not response Is Nothing Then
                response.Close()
                response = Nothing
            End If
            If Not reader Is Nothing Then
                reader.Close()
            End If
            If Not request Is Nothing Then
                request = Nothing
            End If
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' With Type empty the URL picks a branch: a forum article is rebuilt into a cached file, other
    ''' forum pages and unknown sites come back as HTML, and the portal home page is saved as
    ''' home.html. With any Type the page is saved under its URL hash. Apart from the two early
    ''' returns, the result is seven |-joined fields: file path, uncached sub-pages, post HTML, url,
    ''' type, title, source link.
    ''' </summary>
    Public Function dowithContent(ByVal url As String, Optional ByVal Type As String = "") As String
        Dim strType As String = ""
        Dim strContentHtml As String = ""
        Dim strMsg As String = ""
        Dim strHtmlFile As String = ""
        Dim strSubPage As String = ""
        Dim strAfter As String = ""
        Dim strSourceWeb As String = url
        Dim strTitle As String = ""
        Dim strPage As String
        Try
            Dim strContent As String = ""
            ' This fetch only decides whether anything came back. An empty result skips every
            ' branch, and the article and portal branches fetch again with GetSource.
            strContent = GetHtml(url)
            If Type = "" Then
                If strContent.Trim <> "" Then
                    ' An article is a URL on the forum host named here whose path contains
                    ' /content or /showarticle, compared in lower case; the same host with any
                    ' other path takes the next branch.
                    If (url.ToLower.IndexOf("/content") > -1 Or url.ToLower.IndexOf("/showarticle") > -1) And url.ToLower.IndexOf(".tianya.cn") > -1 Then
                        strType = "article"
                        strContent = GetSource(url)
                        Dim strHomeUrl As String = url.Replace("http://", "")
                        strHomeUrl = "http://" & Left(strHomeUrl, strHomeUrl.IndexOf("/")) & "/"

                        strContent = strContent.Replace("href=""/", " target='_blank' href=""" & strHomeUrl)
                        ' Line breaks are removed so the regexes below, whose . stops at a
                        ' newline, can span what were separate lines.
                        strContent = strContent.Replace(vbCr, "")
                        strContent = strContent.Replace(vbLf, "")
                        ' The ▓ markers replace the author label cell and go before the page-links
                        ' and web-search labels, so a later split on ▓ gives one segment per post.
                        ' getPageText needs the marker before the page-links label, so these lines
                        ' must run before it.
                        strContent = strContent.Replace(">作者：<", ">▓<")
                        strContent = strContent.Replace("分页链接：", "▓分页链接：")
                        strContent = strContent.Replace("网页搜索", "▓网页搜索")
                        strTitle = getTitleText(strContent)
                        Dim strAuthor As String = getAuthorText(strContent)
                        strPage = getPageText(strContent)
                        ' Without a page-link bar, a default bar links back to the original page's
                        ' sourceweb anchor and to the #chat anchor.
                        If strPage.Trim = "" Then
                            strPage = "<table><tr><td>[<a style=text-decoration:underline; href=" & url & "#sourceweb>回复或查看原贴</a>]&nbsp;<font color=""#FF0000"">New</font>[<a style=text-decoration:underline; href=#chat>关注此帖(像QQ一样聊天涯)</a>]&nbsp;</td></tr></table>"
                        Else
                            ' The last href in the bar becomes the source link; otherwise
                            ' strSourceWeb stays the requested url.
                            strSourceWeb = getReLink(strPage)
                            strPage = strPage.Replace("回复此帖</a>]", "回复或查看原贴</a>]&nbsp; <font color=""#FF0000"">New</font>[<a style=text-decoration:underline; href=#chat>关注此帖(像QQ一样聊天涯)</a>]&nbsp;")
                            ' Each sub-page URL in the bar is swapped for its cache path
                            ' c:\TYTemp\<hash>\<hash>.html, so the saved page links to local
                            ' copies. The empty piece after the final ▓ is skipped by the Trim
                            ' test.
                            strSubPage = getSubPageText(strPage)
                            If strSubPage <> "" Then
                                For Each strSubPageUrl As String In strSubPage.Split("▓")
                                    If strSubPageUrl.Trim <> "" Then
                                        Dim strHash As String = modHash.getUrlHashValue(strSubPageUrl)
                                        strHtmlFile = "c:\TYTemp\" & strHash & "\" & strHash & ".html"
                                        strPage = strPage.Replace(strSubPageUrl, strHtmlFile)
                                    End If

                                Next
                            End If
                        End If
                        ' Zero only while the first segment, the text before the first marker, is
                        ' handled, so that segment is never read as a post.
                        Dim intPastHeader As Integer = 0
                        For Each strPartData As String In strContent.Split("▓")
                            Dim strCleanPart As String
                            If intPastHeader <> 0 Then
                                strCleanPart = getCleanText(strPartData)
                                ' Segments holding the page-links label, the site-search label or
                                ' font-family styles are page furniture, not posts.
                                If strCleanPart.IndexOf("分页链接：") = -1 And strCleanPart.IndexOf("站内搜索") = -1 And strCleanPart.ToLower.IndexOf("font-family:") = -1 Then
                                    ' The first time of the form h:m:s, one or two digits a part,
                                    ' ends the post header. A ▓ after it splits header from body,
                                    ' so text ending in 12:30:45 and then the post gives two
                                    ' parts. Replace marks every copy of that time.
                                    Dim strDateTime As String = getDateTimeText(strCleanPart)
                                    If strDateTime.Trim <> "" Then
                                        strCleanPart = strCleanPart.Replace(strDateTime, strDateTime & "▓")
                                    End If
                                    Dim strPostParts As String() = strCleanPart.Split("▓")
                                    If strPostParts.Length > 1 Then
                                        ' A body that is only &nbsp;, line breaks or <br> counts
                                        ' as empty and the segment is dropped.
                                        If strPostParts(1).Replace("&nbsp;", "").Replace(vbLf, "").Replace(vbCr, "").Replace("<br>", "").Trim <> "" Then
                                            ' A header naming the thread's author and holding the
                                            ' date label is the author's own post and goes into
                                            ' strContentHtml. Any other header is a reply, added
                                            ' to strMsg as header minus the reply-date label, |,
                                            ' body, ▓. An empty author name is found in every
                                            ' header.
                                            If strPostParts(0).IndexOf(strAuthor) > -1 And strPostParts(0).IndexOf("日期：") > -1 Then
                                                If strPostParts(1).IndexOf("天涯百宝箱") = -1 Then
                                                    strContentHtml = strContentHtml & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPostParts(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(1) & " </div>  </div>" & vbCrLf
                                                End If
                                            Else
                                                If strPostParts(1).IndexOf("天涯百宝箱") = -1 Then
                                                    strMsg = strMsg & strPostParts(0).Replace("回复日期：", "") & "|" & strPostParts(1) & "▓"
                                                End If
                                            End If
                                        End If
                                    ElseIf strPostParts.Length = 1 Then
                                        ' With no time found, the whole segment is taken as the
                                        ' author's text and credited to strAuthor.
                                        If strPostParts(0).Replace("&nbsp;", "").Replace(vbLf, "").Replace(vbCr, "").Replace("<br>", "").Trim <> "" Then
                                            If strPostParts(0).IndexOf("天涯百宝箱") = -1 Then
                                                strContentHtml = strContentHtml & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strAuthor & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(0) & " </div>  </div>" & vbCrLf
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            intPastHeader = 1
                        Next
                        strPage = strPage.Replace("#chat", strSourceWeb & "#chat")
                        ' model.htm beside the executable is the template; its $Content$, $Title$
                        ' and $Page$ placeholders take the posts, title and page bar. A missing
                        ' template throws, and the Catch reports error.
                        Dim strModel As String = My.Computer.FileSystem.ReadAllText(Application.StartupPath & "\model.htm", System.Text.Encoding.Default)
                        strModel = strModel.Replace("$Content$", strContentHtml)
                        strModel = strModel.Replace("$Title$", strTitle)
                        strModel = strModel.Replace("$Page$", strPage)
                        Dim strUrlHash As String = modHash.getUrlHashValue(url)
                        If Not System.IO.Directory.Exists("c:\TYTemp\" & strUrlHash) Then
                            System.IO.Directory.CreateDirectory("c:\TYTemp\" & strUrlHash)
                        End If
                        ' The article goes to c:\TYTemp\<hash>\<hash>.html and the replies, as
                        ' plain text, to <hash>_msg.html in the same folder; both overwrite
                        ' earlier copies.
                        strHtmlFile = "c:\TYTemp\" & strUrlHash & "\" & strUrlHash & ".html"
                        My.Computer.FileSystem.WriteAllText(strHtmlFile, strModel, False, System.Text.Encoding.Default)
                        My.Computer.FileSystem.WriteAllText(strHtmlFile.Replace(".html", "_msg.html"), getNoHtmlText(strMsg), False, System.Text.Encoding.Default)
                    ElseIf url.ToLower.IndexOf(".tianya.cn") > -1 Then
                        strType = "tianya.cn"
                        ' Other forum pages are fetched again, stripped of marked ad blocks by
                        ' clearTYAD and returned as HTML, not as the |-joined result.
                        strContent = GetSource(url)
                        ' The "/" added ends a host given without a path.
                        Dim strHomeUrl As String = url.Replace("http://", "") & "/"
                        strHomeUrl = "http://" & Left(strHomeUrl, strHomeUrl.IndexOf("/")) & "/"
                        strContent = strContent.Replace("href=""/", " target='_blank' href=""" & strHomeUrl)
                        strContent = clearTYAD(strContent)

                        Return strContent
                    ElseIf url.ToLower = "http://www.sina.com" Or url.ToLower = "http://www.sina.com.cn" Or url.ToLower = "http://www.sina.com/" Or url.ToLower = "http://www.sina.com.cn/" Then
                        strType = "sina"
                        strContent = GetSource(url)
                        If Not System.IO.Directory.Exists("c:\TYTemp\") Then
                            System.IO.Directory.CreateDirectory("c:\TYTemp\")
                        End If
                        strHtmlFile = "c:\TYTemp\home.html"
                        My.Computer.FileSystem.WriteAllText(strHtmlFile, strContent, False, System.Text.Encoding.Default)
                    Else
                        ' Any other site is fetched a second time and that HTML is returned
                        ' directly.
                        strType = "other"
                        strContent = GetHtml(url)
                        Return strContent
                    End If

                End If
                ' Lists, ▓-separated, the sub-pages whose cache folder does not yet exist, for the
                ' caller to fetch; this becomes the result's second field.
                If strSubPage <> "" Then
                    For Each strSubPageUrl As String In strSubPage.Split("▓")
                        Dim strHash As String = modHash.getUrlHashValue(strSubPageUrl)
                        If Not System.IO.Directory.Exists("c:\TYTemp\" & strHash) Then
                            strAfter = strAfter & strSubPageUrl & "▓"
                        End If
                    Next
                End If
            Else
                ' With a Type given, the page is saved flat as c:\TYTemp\<hash>.html, not in a
                ' per-URL folder, and the other fields stay empty.
                If Not System.IO.Directory.Exists("c:\TYTemp\") Then
                    System.IO.Directory.CreateDirectory("c:\TYTemp\")
                End If
                Dim strUrlHash As String = modHash.getUrlHashValue(url)
                strHtmlFile = "c:\TYTemp\" & strUrlHash & ".html"
                My.Computer.FileSystem.WriteAllText(strHtmlFile, strContent, False, System.Text.Encoding.Default)
            End If
        Catch ex As Exception
            ' A failure puts error in the first field; the other fields keep whatever was set
            ' before it.
            strHtmlFile = "error"

        End Try


        Return strHtmlFile & "|" & strAfter & "|" & strContentHtml & "|" & url & "|" & strType & "|" & strTitle & "|" & strSourceWeb
    End Function
    Public Function clearTYAD(ByVal strContent As String) As String
        ' A failing statement is skipped and the next one runs, so one marker pair that cannot be
        ' cut does not stop the rest.
        On Error Resume Next
        ' Line breaks go first so getADText's regex, whose . stops at a newline, can match div
        ' blocks that spanned lines.
        strContent = strContent.Replace(vbCrLf, "")
        strContent = strContent.Replace(vbCr, "")
        strContent = strContent.Replace(vbLf, "")

        Dim startstring As String = "<!--开始顶通栏广告-->"
        Dim endstring As String = "<!--结束顶通栏广告-->"
        If strContent.IndexOf(startstring) > -1 Then
            ' Cuts from the first start marker through the end of the end marker. Mid is 1-based,
            ' hence the + 1, and the length adds the end marker's length. A start at 10, an end at
            ' 50 and a 12-character end marker take 52 characters, indexes 10 to 61. Replace then
            ' removes every copy of that block.
            Dim strtemparea As String = Mid(strContent, strContent.IndexOf(startstring) + 1, strContent.IndexOf(endstring) - strContent.IndexOf(startstring) + endstring.Length)
            If strtemparea.Trim <> "" Then
                strContent = strContent.Replace(strtemparea, "")
            End If
        End If

        ' The same cut repeats for each remaining marker pair, eight pairs in all.
        startstring = "<!--帖子列表顶部文字链广告开始-->"
        endstring = "<!--帖子列表顶部文字链广告结束-->"
        If strContent.IndexOf(startstring) > -1 Then
            Dim strtemparea As String = Mid(strContent, strContent.IndexOf(startstring) + 1, strContent.IndexOf(endstring) - strContent.IndexOf(startstring) + endstring.Length)
            If strtemparea.Trim <> "" Then
                strContent = strContent.Replace(strtemparea, "")
            End If
        End If


        startstring = "<!--文字链广告区开始-->"
        endstring = "<!--文字链广告区结束-->"
        If strContent.IndexOf(startstring) > -1 Then
            Dim strtemparea As String = Mid(strContent, strContent.IndexOf(startstring) + 1, strContent.IndexOf(endstring) - strContent.IndexOf(startstring) + endstring.Length)
            If strtemparea.Trim <> "" Then
                strContent = strContent.Replace(strtemparea, "")
            End If
        End If

        startstring = "<!--开始广告置顶文字-->"
        endstring = "<!--结束广告置顶文字-->"
        If strContent.IndexOf(startstring) > -1 Then
            Dim strtemparea As String = Mid(strContent, strContent.IndexOf(startstring) + 1, strContent.IndexOf(endstring) - strContent.IndexOf(startstring) + endstring.Length)
            If strtemparea.Trim <> "" Then
                strContent = strContent.Replace(strtemparea, "")
            End If
        End If
        startstring = "<!--Google搜索条开始-->"
        endstring = "<!--Google搜索条结束-->"
        If strContent.IndexOf(startstring) > -1 Then
            Dim strtemparea As String = Mid(strContent, strContent.IndexOf(startstring) + 1, strContent.IndexOf(endstring) - strContent.IndexOf(startstring) + endstring.Length)
            If strtemparea.Trim <> "" Then
                strContent = strContent.Replace(strtemparea, "")
            End If
        End If

        startstring = "<!--右侧广告1开始-->"
        endstring = "<!--右侧广告1结束-->"
        If strContent.IndexOf(startstring) > -1 Then
            Dim strtemparea As String = Mid(strContent, strContent.IndexOf(startstring) + 1, strContent.IndexOf(endstring) - strContent.IndexOf(startstring) + endstring.Length)
            If strtemparea.Trim <> "" Then
                strContent = strContent.Replace(strtemparea, "")
            End If
        End If
        startstring = "<!--右侧广告2开始-->"
        endstring = "<!--右侧广告2结束-->"
        If strContent.IndexOf(startstring) > -1 Then
            Dim strtemparea As String = Mid(strContent, strContent.IndexOf(startstring) + 1, strContent.IndexOf(endstring) - strContent.IndexOf(startstring) + endstring.Length)
            If strtemparea.Trim <> "" Then
                strContent = strContent.Replace(strtemparea, "")
            End If
        End If
        startstring = "<!--右侧广告3开始-->"
        endstring = "<!--右侧广告3结束-->"
        If strContent.IndexOf(startstring) > -1 Then
            Dim strtemparea As String = Mid(strContent, strContent.IndexOf(startstring) + 1, strContent.IndexOf(endstring) - strContent.IndexOf(startstring) + endstring.Length)
            If strtemparea.Trim <> "" Then
                strContent = strContent.Replace(strtemparea, "")
            End If
        End If

        strContent = getADText(strContent)
        Return strContent
    End Function
#End Region
#Region "获取正文"
    Public Function getADText(ByVal strContent As String) As String

        If strContent.Trim <> "" Then
            Dim regExpress As String = "<div id.*?</div>"
            ' Lazy match: a block runs from <div id to the first </div> after it, so a nested div
            ' cuts it short. Blocks containing .swf, such as embedded Flash, are removed with
            ' every copy.
            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)
            Dim I As Integer = 0
            For I = 0 To matches.Count - 1
                Dim strDiv As String = matches(I).Value
                If strDiv.IndexOf(".swf") > -1 Then
                    strContent = strContent.Replace(strDiv, "")
                End If
            Next
        End If

        Return strContent
    End Function
    Public Function getVersion(ByVal strContent As String) As String

        If strContent.Trim <> "" Then
            ' Takes the last <!-- v...v--> comment and strips its markers, so <!-- vabcv--> gives
            ' abc. Empty or blank input comes back unchanged.
            Dim regExpress As String = "<!-- v.*?v-->"
            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)

            Dim I As Integer = matches.Count - 1
            strContent = matches(I).Value.Replace("<!-- v", "").Replace("v-->", "")
        End If
        Return strContent
    End Function
    ' <td width=500 align=right>[<a style=text-decoration:underline; href=/new/publicforum/content/funinfo/1/503368.shtml>回复此帖</a>]

    Public Function getReLink(ByVal strContent As String) As String

        ' Returns the last href=...> with href= and > removed, so href=/a/b.shtml> gives
        ' /a/b.shtml; dowithContent applies it to the page bar.
        If strContent.Trim <> "" Then
            Dim regExpress As String = "href=.*?>"
            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)

            Dim I As Integer = matches.Count - 1

            ' A bare address, with no href, is the link itself.
            If I > -1 Then strContent = matches(I).Value.Replace("href=", "").Replace(">", "")
        End If
        Return strContent
    End Function
    Public Function getNoHtmlText(ByVal strContent As String) As String
        ' Line breaks and tags are removed and &nbsp; becomes a space, except that a tag exactly
        ' <br>, in any case, becomes a CRLF; <br/> or <br > is dropped like other tags.
        If strContent.Trim <> "" Then
            strContent = strContent.Replace(vbCr, "")
            strContent = strContent.Replace(vbLf, "")

            strContent = strContent.Replace("&nbsp;", " ")
            Dim regExpress As String = "<.*?>"


            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)
            Dim I As Integer = 0
            For I = 0 To matches.Count - 1
                Dim strLink As String = matches(I).Value
                If strLink.ToLower = "<br>" Then
                    ' Replace acts on every copy of the tag at once, so a later match with the
                    ' same text finds nothing left.
                    strContent = strContent.Replace(strLink, vbCrLf)
                Else
                    strContent = strContent.Replace(strLink, "")
                End If
            Next
        End If

        Return strContent
    End Function
    Public Function getDateTimeText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            ' One or two digits in each of three colon-separated parts, so 9:05:30 and 12:5:3 both
            ' match. Only the first match is returned, or an empty string.
            Dim regExpress As String = "\d{1,2}:\d{1,2}:\d{1,2}"

            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)
            Dim I As Integer = 0
            For I = 0 To matches.Count - 1
                strText = matches(I).Value
                Exit For
            Next
        End If
        Return strText
    End Function
    Public Function getTitleText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            ' Takes the first title element, ignoring case, and strips its tags. A title broken
            ' across lines does not match, since . stops at a newline.
            Dim regExpress As String = "<TITLE>.*?</TITLE>"

            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)
            Dim I As Integer = 0
            For I = 0 To matches.Count - 1
                strText = matches(I).Value
                Exit For
            Next
        End If

        strText = Regex.Replace(strText, "</?TITLE>", "", RegexOptions.IgnoreCase)

        Return strText
    End Function
    Public Function getAuthorText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            ' Spans the author variable to the title variable in the page's script. The name lies
            ' between the first and last double quote, so var chrAuthorName = "abc"; var chrTitle
            ' gives abc.
            Dim regExpress As String = "var chrAuthorName =.*?var chrTitle"

            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)
            Dim I As Integer = 0
            For I = 0 To matches.Count - 1
                strText = matches(I).Value
                Exit For
            Next
        End If
        If strText <> "" Then
            strText = strText.Substring(strText.IndexOf("""") + 1, strText.LastIndexOf("""") - strText.IndexOf("""") - 1)
        End If
        Return strText
    End Function
    Public Function getPageText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            ' Runs from the ▓ put before the page-links label to the first reply-link text, so
            ' dowithContent must insert that marker first.
            Dim regExpress As String = "▓分页链接：.*?回复此帖</a>"

            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)
            Dim I As Integer = 0
            For I = 0 To matches.Count - 1
                strText = matches(I).Value
                Exit For
            Next
        End If
        If strText <> "" Then
            strText = Mid(strText, strText.LastIndexOf("http://") + 1, strText.LastIndexOf(""">回复此帖") - strText.LastIndexOf("http://"))
        End If
        Return strText
    End Function
    Public Function getSubPageText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            ' The dot before shtml is unescaped and matches any character, and the lazy .*? ends
            ' each URL at the first such ending. Each match is followed by ▓, so the result ends
            ' in ▓.
            Dim regExpress As String = "http://.*?.shtml"

            Dim matches As MatchCollection = New System.Text.RegularExpressions.Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)
            Dim I As Integer = 0
            For I = 0 To matches.Count - 1
                strText = strText & matches(I).Value & "▓"

            Next
        End If

        Return strText
    End Function
    Public Function getCleanText(ByVal strContent As String) As String
        If strContent.Trim <> "" Then
            strContent = WebRegReplace(strContent)
        End If

        Return strContent
    End Function
    ''' <summary>
    ''' MatchEvaluator for WebRegReplace. It keeps a tag whose first four characters are &lt;img in
    ''' any case, and replaces any other tag with nothing.
    ''' </summary>
    Private Function KeepImgTag(ByVal m As System.Text.RegularExpressions.Match) As String
        If LCase(Left(m.Value, 4)) = "<img" Then
            KeepImgTag = m.Value
        Else
            KeepImgTag = ""
        End If
    End Function
    Public Function WebRegReplace(ByVal strContent As String) As String
        Dim regTag As Regex
        Dim objEvaluator As MatchEvaluator
        Dim TagFilter As String = "<[^>]*>"
        ' [^>] also matches line breaks, so a tag split across lines is still caught. Multiline
        ' affects only ^ and $, which the pattern does not use.
        regTag = New Regex(TagFilter, RegexOptions.Multiline)
        objEvaluator = New MatchEvaluator(AddressOf KeepImgTag)
        ' Every tag except img is dropped, so post text keeps its pictures and loses all other
        ' markup.
        strContent = regTag.Replace(strContent, objEvaluator)
        Return strContent
    End Function
#End Region
End Module
