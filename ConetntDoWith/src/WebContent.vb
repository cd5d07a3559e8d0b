Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports System.Security.Cryptography

''' <summary>
''' Turns a downloaded thread page into reading pages by splitting it into posts at "▓" markers and
''' keeping the author's posts apart from the replies.
''' </summary>
Public Class WebContent
    ''' <summary>
    ''' The folder for cached pages. Mono can't create folders under a drive letter, so it lies in
    ''' the system's temporary folder rather than at c:\TYTemp.
    ''' </summary>
    Private ReadOnly mTempPath As String = IO.Path.Combine(IO.Path.GetTempPath, "TYTemp") & "\"


    '获取最终得到的文件名
    Function getResultContent(ByVal strContent As String) As String
        ' Builds a reading page from Data\model.htm and returns the path of the saved HTML file.
        ' Replies are written beside it in a "_msg.html" file.
        Dim strSourceModel As String
        Dim ztext As Integer
        Dim strStart, strcontent_path, strEnd, strLastPage, strLastPage_page As String
        Dim strReturnContent As String = ""
        Dim strMsgContent As String = ""
        ' These markers must go in before the split. Each author label, page-link block and
        ' web-search block starts a new piece.
        strContent = strContent.Replace(">作者：<", ">▓<")
        strContent = strContent.Replace("分页链接：", "▓分页链接：")
        strContent = strContent.Replace("网页搜索", "▓网页搜索")
        Dim temp_content As String
        Dim strTitle As String = getTitleText(strContent)


        Dim strAuthorText As String = getAuthorText(strContent)
        Dim strPageText As String = getPageText(strContent)
        Dim strTempPath As String = ""
        Dim strchatinfo As String = ""
        temp_content = ""
        Dim strReturntitle As String = ""
        Dim strnowContent As String = ""
        Dim strFilepath As String = ""
        Dim strPartFileData() As String = strContent.Split("▓")
        ztext = 0
        ' The piece before the first marker is page header, and ztext makes the loop skip it.
        For Each strPartData As String In strPartFileData
            If ztext <> 0 Then
                strnowContent = getCleanText(strPartData)

                ' Pieces holding page links, site search or inline font styling are navigation or
                ' layout, so they are dropped.
                If strnowContent.IndexOf("分页链接：") = -1 And strnowContent.IndexOf("站内搜索") = -1 And strnowContent.ToLower.IndexOf("font-family:") = -1 Then
                    Dim strtime_cont As String = getDateTimeText(strnowContent)
                    If strtime_cont.Trim <> "" Then
                        ' A marker after the date splits the post header from the body. Without a
                        ' date the piece stays whole.
                        strnowContent = strnowContent.Replace(strtime_cont, strtime_cont & "▓")
                    End If
                    Dim strPartData_temp() As String = strnowContent.Split("▓")
                    If strPartData_temp.Length > 1 Then
                        If strPartData_temp(1).Replace("&nbsp;", "").Replace(vbLf, "").Replace(vbCr, "").Replace("<br>", "").Trim <> "" Then
                            ' A post counts as the thread author's only if its header holds the
                            ' author text and "日期：". Anything else is a reply.
                            If strPartData_temp(0).IndexOf(strAuthorText) > -1 And strPartData_temp(0).IndexOf("日期：") > -1 Then
                                If strPartData_temp(1).IndexOf("天涯百宝箱") = -1 Then
                                    strReturnContent = strReturnContent & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPartData_temp(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPartData_temp(1) & " </div>  </div>" & vbCrLf
                                End If
                            Else
                                If strPartData_temp(1).IndexOf("天涯百宝箱") = -1 Then
                                    ' Each reply is stored as "header|body▓" with the reply-date
                                    ' label removed.
                                    strchatinfo = strchatinfo & strPartData_temp(0).Replace("回复日期：", "") & "|" & strPartData_temp(1) & "▓"
                                End If
                            End If
                        End If
                    ElseIf strPartData_temp.Length = 1 Then
                        If strPartData_temp(0).Replace("&nbsp;", "").Replace(vbLf, "").Replace(vbCr, "").Replace("<br>", "").Trim <> "" Then
                            If strPartData_temp(0).IndexOf("天涯百宝箱") = -1 Then
                                ' A piece with no date header is credited to the thread author.
                                strReturnContent = strReturnContent & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strAuthorText & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPartData_temp(0) & " </div>  </div>" & vbCrLf
                            End If
                        End If
                    End If

                End If

            End If
            ztext = 1
        Next
        strPageText = strPageText.Replace("#chat", strLastPage & "#chat")
        strSourceModel = My.Computer.FileSystem.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "\Data\model.htm", System.Text.Encoding.Default)
        strSourceModel = strSourceModel.Replace("$Content$", strReturnContent)
        strSourceModel = strSourceModel.Replace("$Title$", strTitle)
        strSourceModel = strSourceModel.Replace("$Page$", strPageText)
        Dim cachefolder As String = getUrlHashValue("assas")
        If Not Directory.Exists(mTempPath & cachefolder) Then
            Directory.CreateDirectory(mTempPath & cachefolder)
        End If

        Dim strcachename As String = mTempPath & cachefolder & "\" & cachefolder & ".html"
        My.Computer.FileSystem.WriteAllText(strcachename, strSourceModel, False, System.Text.Encoding.Default)
        My.Computer.FileSystem.WriteAllText(strcachename.Replace(".html", "_msg.html"), getNoHtmlText(strchatinfo), False, System.Text.Encoding.Default)

        Return strcachename
    End Function
    Function getMusicList(ByVal strContent As String) As String
        Dim tstr As String = ""
        If strContent.Trim <> "" Then
            ' The lazy match stops at the first ",," after "baidumt,", so each match covers one
            ' entry.
            Dim mymctext As String = "baidumt,.*?,,"
            Dim myMc As MatchCollection = New Regex(mymctext, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            Dim tmphash As String
            For i = 0 To myMc.Count - 1
                tmphash = myMc(i).Value
                If tmphash.IndexOf("歌词") = -1 Then
                    tstr = tstr & getMidString(tmphash, "baidumt,", "&amp;").Trim & "|http://" & getMidString(tmphash, "http://", ",,") & "▓"
                End If
            Next
        End If
        Return tstr
    End Function

    ''' <summary>
    ''' Fetches a thread page, caches it and returns nine fields joined by "◆". The fields are:
    ''' cache file (or "error"), sub-page URLs, author posts, url, "article" or "", title, host url,
    ''' next page, all posts.
    ''' </summary>
    Function dowithContent(ByVal url As String, Optional ByVal Type As String = "") As String
        Dim tempString As String = ""
        Dim returntitle As String = ""
        Dim cachefile_name As String = ""
        Dim strnextPage As String = ""
        Dim cachefolder As String = ""
        Dim strSubPage As String = ""
        Dim strnowContent As String = ""
        Dim strHostUrl As String = url
        Dim strWebDesign As String = ""
        Dim strWebDesign_Next As String = ""
        Try
            Dim pagestr As String = ""
            ' Only thread URLs on tianya.cn with /content or /showarticle are fetched. For any
            ' other URL an empty page is still cached.
            If (url.ToLower.IndexOf("/content") > -1 Or url.ToLower.IndexOf("/showarticle") > -1) And url.ToLower.IndexOf(".tianya.cn") > -1 Then
                tempString = "article"
                If url.LastIndexOf("http://") > 0 Then
                    url = Right(url, url.Length - url.LastIndexOf("http://"))
                End If

                pagestr = GetSourceHtml(url)
                '解决网页搜索根定向问题
                Dim sourceHost_url As String = url.Replace("http://", "")
                sourceHost_url = "http://" & Left(sourceHost_url, sourceHost_url.IndexOf("/")) & "/"
                pagestr = pagestr.Replace("href=""/", " target='_blank' href=""" & sourceHost_url)

                ' Line breaks are removed first so they cannot cut a marker-separated piece.
                pagestr = pagestr.Replace(vbCr, "")
                pagestr = pagestr.Replace(vbLf, "")
                pagestr = pagestr.Replace(">作者：<", ">▓<")
                pagestr = pagestr.Replace("分页链接：", "▓分页链接：")
                pagestr = pagestr.Replace("网页搜索", "▓网页搜索")
                Dim temp_content As String
                returntitle = getTitleText(pagestr)
                Dim strAuthorText As String = getAuthorText(pagestr)
                Dim strPageText As String = getPageText(pagestr)
                strnextPage = getNextPage(pagestr)
                If strPageText.Trim = "" Then
                    strPageText = "<table><tr><td>[<a style=text-decoration:underline; href=" & url & "#sourceweb>回复或查看原贴</a>]&nbsp;<font color=""#FF0000"">New</font>[<a style=text-decoration:underline; href=#chat>关注此帖(像QQ一样聊天涯)</a>]&nbsp;</td></tr></table>"
                Else
                    strHostUrl = getReLink(strPageText)
                    strPageText = strPageText.Replace("回复此帖</a>]", "回复或查看原贴</a>]&nbsp; <font color=""#FF0000"">New</font>[<a style=text-decoration:underline; href=#chat>关注此帖(像QQ一样聊天涯)</a>]&nbsp;")
                    strSubPage = getSubPageText(strPageText)
                    If strSubPage <> "" Then
                        'read subpage 
                        Dim PartSubpage() As String = strSubPage.Split("▓")
                        For Each strpostUrl As String In PartSubpage
                            If strpostUrl.Trim <> "" Then
                                Dim strHashname As String = getUrlHashValue(strpostUrl)
                                cachefile_name = mTempPath & strHashname & "\" & strHashname & ".html"
                                ' Sub-page links are pointed at their local cache files,
                                ' <temporary folder>\TYTemp\<hash>\<hash>.html.
                                strPageText = strPageText.Replace(strpostUrl, cachefile_name)
                            End If
                        Next
                    End If
                End If
                Dim strPartFileData() As String = pagestr.Split("▓")
                Dim ztext As Integer = 0
                For Each strPartData As String In strPartFileData
                    If ztext <> 0 Then
                        ' Line breaks are swapped for 《BR》 around getCleanText and restored
                        ' afterwards as lowercase <br>.
                        strPartData = strPartData.Replace("<br>", "《BR》")
                        strPartData = strPartData.Replace("<BR>", "《BR》")
                        strnowContent = getCleanText(strPartData)
                        strnowContent = strnowContent.Replace("《BR》", "<br>")

                        If strnowContent.IndexOf("分页链接：") = -1 And strnowContent.IndexOf("站内搜索") = -1 And strnowContent.ToLower.IndexOf("font-family:") = -1 Then
                            Dim strtime_cont As String = getDateTimeText(strnowContent)
                            If strtime_cont.Trim <> "" Then
                                strnowContent = strnowContent.Replace(strtime_cont, strtime_cont & "▓")
                            End If
                            Dim strPartData_temp() As String = strnowContent.Split("▓")
                            If strPartData_temp.Length > 1 Then
                                If strPartData_temp(1).Replace(vbLf, "").Replace(vbCr, "").Trim <> "" Then
                                    If strPartData_temp(0).IndexOf(strAuthorText) > -1 And strPartData_temp(0).IndexOf("日期：") > -1 Then
                                        If strPartData_temp(1).IndexOf("天涯百宝箱") = -1 Then
                                            ' strWebDesign gets only the thread author's posts,
                                            ' while strWebDesign_Next gets every post.
                                            strWebDesign = strWebDesign & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPartData_temp(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPartData_temp(1) & " </div> " & vbCrLf
                                            strWebDesign_Next = strWebDesign_Next & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPartData_temp(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPartData_temp(1) & " </div>   " & vbCrLf
                                        End If
                                    Else
                                        If strPartData_temp(1).IndexOf("天涯百宝箱") = -1 Then
                                            strWebDesign_Next = strWebDesign_Next & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strPartData_temp(0) & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPartData_temp(1) & " </div>   " & vbCrLf
                                        End If
                                    End If

                                End If
                            ElseIf strPartData_temp.Length = 1 Then
                                If strPartData_temp(0).Replace(vbLf, "").Replace(vbCr, "").Trim <> "" Then
                                    If strPartData_temp(0).IndexOf("天涯百宝箱") = -1 Then
                                        strWebDesign = strWebDesign & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strAuthorText & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPartData_temp(0) & " </div>   " & vbCrLf
                                        strWebDesign_Next = strWebDesign_Next & "<div id=""pContentDiv""><BR>  <TD align=middle><FONT color=green size=-1>作者：" & strAuthorText & " <DIV style=""WORD-WRAP: break-word"" class=content>" & strPartData_temp(0) & " </div>   " & vbCrLf
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ztext = 1
                Next
                strPageText = strPageText.Replace("#chat", strHostUrl & "#chat")
            End If
            If strSubPage <> "" Then
                Dim PartSubpage() As String = strSubPage.Split("▓")
                For Each strpostUrl As String In PartSubpage
                    Dim strHashname As String = getUrlHashValue(strpostUrl)
                    ' Despite its name, cachefolder collects the raw sub-page URLs joined by "▓".
                    cachefolder = cachefolder & strpostUrl & "▓"
                Next
            End If


            If Not Directory.Exists(mTempPath) Then
                Directory.CreateDirectory(mTempPath)
            End If
            Dim returnhashvalue As String = getUrlHashValue(url)
            ' The fetched page, with its links rewritten, is cached as TYTemp\<hash of
            ' url>.html.
            cachefile_name = mTempPath & returnhashvalue & ".html"
            My.Computer.FileSystem.WriteAllText(cachefile_name, pagestr, False, System.Text.Encoding.Default)
        Catch ex As Exception
            ' On any failure the first field is "error", and the other fields keep whatever was
            ' built before the exception.
            cachefile_name = "error"
        End Try
        ' "◆" separates the returned fields, so it is replaced with "◇" in post content and the
        ' title to keep the field count at nine.
        If strWebDesign.IndexOf("◆") > -1 Then
            strWebDesign = strWebDesign.Replace("◆", "◇")
        End If

        If strWebDesign_Next.IndexOf("◆") > -1 Then
            strWebDesign_Next = strWebDesign_Next.Replace("◆", "◇")
        End If
        returntitle = returntitle.Replace("◆", "◇")
        Return cachefile_name & "◆" & cachefolder & "◆" & strWebDesign & "◆" & url & "◆" & tempString & "◆" & returntitle & "◆" & strHostUrl & "◆" & strnextPage & "◆" & strWebDesign_Next
    End Function
End Class
