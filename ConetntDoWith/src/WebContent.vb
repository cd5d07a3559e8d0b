' Turns the HTML of a Tianya forum thread into post lists. The raw text is marked with "▓" before
' each author label and before the page-link and search sections, then split on that marker; the
' piece before the first marker is skipped, and each later piece is cut into header and body just
' after the date text found in it. getResultContent fills the Data\model.htm template and writes
' it, plus a reply list, into the cache folder, then returns the HTML file's path. dowithContent
' fetches a content or article page, builds author-only and all-post HTML, caches the page under a
' hash of its URL and returns nine fields joined by "◆". getMusicList pulls name|url pairs out of
' "baidumt," entries.
Imports System.Text.RegularExpressions
Imports System.IO

Public Class WebContent
    ''' <summary>
    ''' The folder for cached pages. Mono can't create folders under a drive letter, so it lies in
    ''' the system's temporary folder rather than at c:\TYTemp.
    ''' </summary>
    Private ReadOnly mTempPath As String = IO.Path.Combine(IO.Path.GetTempPath, "TYTemp") & "\"


    '获取最终得到的文件名
    Function getResultContent(ByVal strContent As String) As String
        ' getResultContent works on content that has already been fetched, using the same
        ' split-and-classify steps as dowithContent, but it sends replies to a separate list
        ' instead of an all-posts string.
        Dim strSourceModel As String
        Dim intPastHeader As Integer
        Dim strLastPage As String
        Dim strReturnContent As String = ""
        Dim strMsgContent As String = ""
        ' Each author label becomes a marker, so the split drops the label itself; that is why the
        ' output HTML writes "作者：" back in front of each header.
        strContent = strContent.Replace(">作者：<", ">▓<")
        strContent = strContent.Replace("分页链接：", "▓分页链接：")
        strContent = strContent.Replace("网页搜索", "▓网页搜索")
        Dim strTitle As String = getTitleText(strContent)


        Dim strAuthorText As String = getAuthorText(strContent)
        Dim strPageText As String = getPageText(strContent)
        Dim strCleanPart As String = ""
        Dim strPartFileData() As String = strContent.Split("▓")
        intPastHeader = 0
        ' The piece before the first marker is page header, and intPastHeader makes the loop skip it.
        For Each strPartData As String In strPartFileData
            If intPastHeader <> 0 Then
                strCleanPart = getCleanText(strPartData)

                ' A piece that contains the page-link text, the site search text or an inline
                ' font-family style is skipped whole.
                If strCleanPart.IndexOf("分页链接：") = -1 And strCleanPart.IndexOf("站内搜索") = -1 And strCleanPart.ToLower.IndexOf("font-family:") = -1 Then
                    Dim strDateTime As String = getDateTimeText(strCleanPart)
                    If strDateTime.Trim <> "" Then
                        ' A marker goes right after the date text, so "name 日期：<date> body" splits
                        ' into the header "name 日期：<date>" and the body " body". If no date is
                        ' found, the piece stays as one part.
                        strCleanPart = strCleanPart.Replace(strDateTime, strDateTime & "▓")
                    End If
                    Dim strPostParts() As String = strCleanPart.Split("▓")
                    If strPostParts.Length > 1 Then
                        ' A body counts as empty when only &nbsp;, line breaks and <br> remain,
                        ' and such posts are dropped.
                        If strPostParts(1).Replace("&nbsp;", "").Replace(vbLf, "").Replace(vbCr, "").Replace("<br>", "").Trim <> "" Then
                            ' IndexOf of an empty string returns 0, so if no author text was
                            ' found, every header that contains "日期：" is taken as the author's
                            ' post.
                            If strPostParts(0).IndexOf(strAuthorText) > -1 And strPostParts(0).IndexOf("日期：") > -1 Then
                                If strPostParts(1).IndexOf("天涯百宝箱") = -1 Then
                                    strReturnContent = strReturnContent & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPostParts(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(1) & " </div>  </div>" & vbCrLf
                                End If
                            Else
                                If strPostParts(1).IndexOf("天涯百宝箱") = -1 Then
                                    ' Other posts become "header|body▓" entries in the reply list,
                                    ' with "回复日期：" removed from the header.
                                    strMsgContent = strMsgContent & strPostParts(0).Replace("回复日期：", "") & "|" & strPostParts(1) & "▓"
                                End If
                            End If
                        End If
                    ElseIf strPostParts.Length = 1 Then
                        ' A piece with no date is treated as the author's post and is labelled
                        ' with strAuthorText.
                        If strPostParts(0).Replace("&nbsp;", "").Replace(vbLf, "").Replace(vbCr, "").Replace("<br>", "").Trim <> "" Then
                            If strPostParts(0).IndexOf("天涯百宝箱") = -1 Then
                                strReturnContent = strReturnContent & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strAuthorText & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(0) & " </div>  </div>" & vbCrLf
                            End If
                        End If
                    End If

                End If

            End If
            intPastHeader = 1
        Next
        strPageText = strPageText.Replace("#chat", strLastPage & "#chat")
        ' The template is read and the file is written in the system default encoding, and the
        ' template's $Content$, $Title$ and $Page$ placeholders are filled.
        strSourceModel = My.Computer.FileSystem.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "\Data\model.htm", System.Text.Encoding.Default)
        strSourceModel = strSourceModel.Replace("$Content$", strReturnContent)
        strSourceModel = strSourceModel.Replace("$Title$", strTitle)
        strSourceModel = strSourceModel.Replace("$Page$", strPageText)
        ' The folder name is the hash of a fixed string, so each call writes to the same folder
        ' and the same file.
        Dim strCacheFolder As String = getUrlHashValue("assas")
        If Not Directory.Exists(mTempPath & strCacheFolder) Then
            Directory.CreateDirectory(mTempPath & strCacheFolder)
        End If

        Dim strHtmlFile As String = mTempPath & strCacheFolder & "\" & strCacheFolder & ".html"
        My.Computer.FileSystem.WriteAllText(strHtmlFile, strSourceModel, False, System.Text.Encoding.Default)
        ' The reply list is passed through getNoHtmlText and written next to the page as
        ' <name>_msg.html.
        My.Computer.FileSystem.WriteAllText(strHtmlFile.Replace(".html", "_msg.html"), getNoHtmlText(strMsgContent), False, System.Text.Encoding.Default)

        Return strHtmlFile
    End Function
    Function getMusicList(ByVal strContent As String) As String
        Dim strList As String = ""
        If strContent.Trim <> "" Then
            ' The lazy pattern matches from "baidumt," to the nearest ",,", so adjacent entries
            ' come out as separate matches.
            Dim regExpress As String = "baidumt,.*?,,"
            Dim matches As MatchCollection = New Regex(regExpress, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            Dim strEntry As String
            For i = 0 To matches.Count - 1
                strEntry = matches(i).Value
                If strEntry.IndexOf("歌词") = -1 Then
                    strList = strList & getMidString(strEntry, "baidumt,", "&amp;").Trim & "|http://" & getMidString(strEntry, "http://", ",,") & "▓"
                End If
            Next
        End If
        Return strList
    End Function

    ''' <summary>
    ''' A page is fetched only when the URL contains "/content" or "/showarticle" and also
    ''' ".tianya.cn". Otherwise the type stays empty, and an empty page is still written to the
    ''' cache file.
    ''' </summary>
    Function dowithContent(ByVal url As String, Optional ByVal Type As String = "") As String
        Dim strType As String = ""
        Dim returntitle As String = ""
        Dim strHtmlFile As String = ""
        Dim strnextPage As String = ""
        Dim strSubPageList As String = ""
        Dim strSubPage As String = ""
        Dim strCleanPart As String = ""
        Dim strHostUrl As String = url
        Dim strAuthorPosts As String = ""
        Dim strAllPosts As String = ""
        Try
            Dim pagestr As String = ""
            If (url.ToLower.IndexOf("/content") > -1 Or url.ToLower.IndexOf("/showarticle") > -1) And url.ToLower.IndexOf(".tianya.cn") > -1 Then
                strType = "article"
                If url.LastIndexOf("http://") > 0 Then
                    url = Right(url, url.Length - url.LastIndexOf("http://"))
                End If

                pagestr = GetSourceHtml(url)
                '解决网页搜索根定向问题
                Dim sourceHost_url As String = url.Replace("http://", "")
                sourceHost_url = "http://" & Left(sourceHost_url, sourceHost_url.IndexOf("/")) & "/"
                ' Root-relative links are made absolute against the source host and open in a new
                ' window.
                pagestr = pagestr.Replace("href=""/", " target='_blank' href=""" & sourceHost_url)

                ' Line breaks are removed before marking, so no post can span a line break in the
                ' source.
                pagestr = pagestr.Replace(vbCr, "")
                pagestr = pagestr.Replace(vbLf, "")
                pagestr = pagestr.Replace(">作者：<", ">▓<")
                pagestr = pagestr.Replace("分页链接：", "▓分页链接：")
                pagestr = pagestr.Replace("网页搜索", "▓网页搜索")
                returntitle = getTitleText(pagestr)
                Dim strAuthorText As String = getAuthorText(pagestr)
                Dim strPageText As String = getPageText(pagestr)
                strnextPage = getNextPage(pagestr)
                ' Without a page-link bar, a default bar is built with a link to the source page
                ' and a #chat link.
                If strPageText.Trim = "" Then
                    strPageText = "<table><tr><td>[<a style=text-decoration:underline; href=" & url & "#sourceweb>回复或查看原贴</a>]&nbsp;<font color=""#FF0000"">New</font>[<a style=text-decoration:underline; href=#chat>关注此帖(像QQ一样聊天涯)</a>]&nbsp;</td></tr></table>"
                Else
                    ' strHostUrl stays as the original URL unless a page-link bar exists, in which
                    ' case getReLink supplies it.
                    strHostUrl = getReLink(strPageText)
                    strPageText = strPageText.Replace("回复此帖</a>]", "回复或查看原贴</a>]&nbsp; <font color=""#FF0000"">New</font>[<a style=text-decoration:underline; href=#chat>关注此帖(像QQ一样聊天涯)</a>]&nbsp;")
                    ' Sub-page URLs come back as one "▓"-separated string.
                    strSubPage = getSubPageText(strPageText)
                    If strSubPage <> "" Then
                        'read subpage 
                        Dim PartSubpage() As String = strSubPage.Split("▓")
                        For Each strSubPageUrl As String In PartSubpage
                            If strSubPageUrl.Trim <> "" Then
                                Dim strHashname As String = getUrlHashValue(strSubPageUrl)
                                strHtmlFile = mTempPath & strHashname & "\" & strHashname & ".html"
                                ' Sub-page links are pointed at their local cache files,
                                ' <temporary folder>\TYTemp\<hash>\<hash>.html.
                                strPageText = strPageText.Replace(strSubPageUrl, strHtmlFile)
                            End If
                        Next
                    End If
                End If
                Dim strPartFileData() As String = pagestr.Split("▓")
                Dim intPastHeader As Integer = 0
                For Each strPartData As String In strPartFileData
                    If intPastHeader <> 0 Then
                        ' Breaks are swapped for 《BR》 before getCleanText and swapped back after
                        ' it, so whatever getCleanText does to tags leaves them alone.
                        strPartData = strPartData.Replace("<br>", "《BR》")
                        strPartData = strPartData.Replace("<BR>", "《BR》")
                        strCleanPart = getCleanText(strPartData)
                        strCleanPart = strCleanPart.Replace("《BR》", "<br>")

                        If strCleanPart.IndexOf("分页链接：") = -1 And strCleanPart.IndexOf("站内搜索") = -1 And strCleanPart.ToLower.IndexOf("font-family:") = -1 Then
                            Dim strDateTime As String = getDateTimeText(strCleanPart)
                            If strDateTime.Trim <> "" Then
                                strCleanPart = strCleanPart.Replace(strDateTime, strDateTime & "▓")
                            End If
                            Dim strPostParts() As String = strCleanPart.Split("▓")
                            If strPostParts.Length > 1 Then
                                ' Unlike getResultContent, this emptiness check strips only line
                                ' breaks, so a body made only of &nbsp; or <br> is kept.
                                If strPostParts(1).Replace(vbLf, "").Replace(vbCr, "").Trim <> "" Then
                                    If strPostParts(0).IndexOf(strAuthorText) > -1 And strPostParts(0).IndexOf("日期：") > -1 Then
                                        If strPostParts(1).IndexOf("天涯百宝箱") = -1 Then
                                            ' strAuthorPosts gets only the thread author's posts,
                                            ' while strAllPosts gets every post.
                                            strAuthorPosts = strAuthorPosts & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPostParts(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(1) & " </div> " & vbCrLf
                                            strAllPosts = strAllPosts & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPostParts(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(1) & " </div>   " & vbCrLf
                                        End If
                                    Else
                                        If strPostParts(1).IndexOf("天涯百宝箱") = -1 Then
                                            strAllPosts = strAllPosts & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPostParts(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(1) & " </div>   " & vbCrLf
                                        End If
                                    End If

                                End If
                            ElseIf strPostParts.Length = 1 Then
                                If strPostParts(0).Replace(vbLf, "").Replace(vbCr, "").Trim <> "" Then
                                    If strPostParts(0).IndexOf("天涯百宝箱") = -1 Then
                                        strAuthorPosts = strAuthorPosts & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strAuthorText & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(0) & " </div>   " & vbCrLf
                                        strAllPosts = strAllPosts & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strAuthorText & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPostParts(0) & " </div>   " & vbCrLf
                                    End If
                                End If
                            End If
                        End If
                    End If
                    intPastHeader = 1
                Next
                ' Every #chat link in the page bar is pointed at strHostUrl.
                strPageText = strPageText.Replace("#chat", strHostUrl & "#chat")
            End If
            ' The list is rebuilt with a "▓" after every item, empty items included.
            If strSubPage <> "" Then
                Dim PartSubpage() As String = strSubPage.Split("▓")
                For Each strSubPageUrl As String In PartSubpage
                    strSubPageList = strSubPageList & strSubPageUrl & "▓"
                Next
            End If


            ' The cache root is created on first use.
            If Not Directory.Exists(mTempPath) Then
                Directory.CreateDirectory(mTempPath)
            End If
            Dim strUrlHash As String = getUrlHashValue(url)
            ' The fetched page, with its links rewritten, is cached as TYTemp\<hash of
            ' url>.html.
            strHtmlFile = mTempPath & strUrlHash & ".html"
            My.Computer.FileSystem.WriteAllText(strHtmlFile, pagestr, False, System.Text.Encoding.Default)
        Catch ex As Exception
            ' On any exception only the first field becomes "error"; the other fields keep
            ' whatever was built before the failure.
            strHtmlFile = "error"
        End Try
        ' "◆" separates the returned fields, so it is replaced with "◇" in post content and the
        ' title to keep the field count at nine.
        If strAuthorPosts.IndexOf("◆") > -1 Then
            strAuthorPosts = strAuthorPosts.Replace("◆", "◇")
        End If

        If strAllPosts.IndexOf("◆") > -1 Then
            strAllPosts = strAllPosts.Replace("◆", "◇")
        End If
        returntitle = returntitle.Replace("◆", "◇")
        ' The fields are, in order: cache file, sub-page list, author posts, url, type, title,
        ' host url, next page and all posts.
        Return strHtmlFile & "◆" & strSubPageList & "◆" & strAuthorPosts & "◆" & url & "◆" & strType & "◆" & returntitle & "◆" & strHostUrl & "◆" & strnextPage & "◆" & strAllPosts
    End Function
End Class
