Imports System.Text.RegularExpressions

''' <summary>
''' The text helpers that WebContent cuts thread pages with: the same rules as RALTAREN's modWeb,
''' modHash and modFunction (getNextPage as InfoBar's), which this library cannot reference.
''' </summary>
Public Module ContentAPP

    ''' <summary>
    ''' Reads the whole response as text in Encoding.Default. Any exception, including a timeout, is
    ''' swallowed and gives "", so callers cannot tell a failed fetch from an empty page.
    ''' </summary>
    Public Function GetSourceHtml(ByVal strUrl As String) As String
        Dim webResponse As System.Net.HttpWebResponse = Nothing
        Dim htmlStream As System.IO.Stream
        Dim htmlData As String = ""
        Try
            Dim webRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(strUrl)
            webRequest.Timeout = 60000
            webResponse = webRequest.GetResponse()

            htmlStream = webResponse.GetResponseStream
            Dim htmlReader As New System.IO.StreamReader(htmlStream, System.Text.Encoding.Default)
            htmlData = htmlReader.ReadToEnd
            htmlStream.Close()
        Catch ex As Exception

        Finally
            ' Runs on success and failure alike, so the response is closed even when reading
            ' threw.
            If webResponse IsNot Nothing Then webResponse.Close()
        End Try
        Return htmlData
    End Function

    Public Function getTitleText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            ' Only the first title counts, and since "." stops at a line break, a title split over
            ' lines is not found.
            Dim matches As MatchCollection = New Regex("<TITLE>.*?</TITLE>", RegexOptions.IgnoreCase).Matches(strContent)
            If matches.Count > 0 Then strText = matches(0).Value
        End If
        strText = Regex.Replace(strText, "</?TITLE>", "", RegexOptions.IgnoreCase)
        Return strText
    End Function

    ''' <summary>
    ''' Takes the text from "var chrAuthorName =" to "var chrTitle" and keeps what lies between its
    ''' first and last double quote, so `var chrAuthorName = "X"; var chrTitle` gives X.
    ''' </summary>
    Public Function getAuthorText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            Dim matches As MatchCollection = New Regex("var chrAuthorName =.*?var chrTitle", RegexOptions.IgnoreCase).Matches(strContent)
            If matches.Count > 0 Then strText = matches(0).Value
        End If
        If strText <> "" Then
            strText = strText.Substring(strText.IndexOf("""") + 1, strText.LastIndexOf("""") - strText.IndexOf("""") - 1)
        End If
        Return strText
    End Function

    Public Function getPageText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            ' The "▓" before the label exists only after the caller has inserted it, so raw page
            ' text never matches.
            Dim matches As MatchCollection = New Regex("▓分页链接：.*?回复此帖</a>", RegexOptions.IgnoreCase).Matches(strContent)
            If matches.Count > 0 Then strText = matches(0).Value
        End If
        ' A block whose links are all relative (a one-page thread's reply link, where the caller has
        ' not completed href="/) holds no address to cut from.
        If strText.IndexOf("http://") = -1 Then strText = ""
        If strText <> "" Then
            strText = Mid(strText, strText.LastIndexOf("http://") + 1, strText.LastIndexOf(""">回复此帖") - strText.LastIndexOf("http://"))
        End If
        Return strText
    End Function

    Public Function getNextPage(ByVal strContent As String) As String
        Dim mResult As String = ""
        If strContent.Trim <> "" Then
            ' Only the first "下一页" link is used.
            Dim mRegexs As MatchCollection = New Regex("href=..*?>下一页", RegexOptions.IgnoreCase).Matches(strContent)
            If mRegexs.Count > 0 Then mResult = mRegexs(0).Value
        End If
        If mResult <> "" Then
            mResult = Mid(mResult, mResult.LastIndexOf("http://") + 1, mResult.LastIndexOf(">下一页") - mResult.LastIndexOf("http://"))
        End If
        Return mResult
    End Function

    Public Function getReLink(ByVal strContent As String) As String
        If strContent.Trim <> "" Then
            ' Only the last href counts; its "href=" and ">" are removed, while any quotes around
            ' the address stay.
            Dim matches As MatchCollection = New Regex("href=.*?>", RegexOptions.IgnoreCase).Matches(strContent)
            ' A bare address, with no href, is the link itself.
            If matches.Count > 0 Then strContent = matches(matches.Count - 1).Value.Replace("href=", "").Replace(">", "")
        End If
        Return strContent
    End Function

    Public Function getSubPageText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            For Each m As Match In New Regex("http://.*?.shtml", RegexOptions.IgnoreCase).Matches(strContent)
                strText = strText & m.Value & "▓"
            Next
        End If
        Return strText
    End Function

    Public Function getDateTimeText(ByVal strContent As String) As String
        Dim strText As String = ""
        If strContent.Trim <> "" Then
            ' Returns the first h:m:s time with one or two digits per part, so "posted at 9:05:33"
            ' gives "9:05:33"; WebContent splits a post's header from its body right after it.
            Dim matches As MatchCollection = New Regex("\d{1,2}:\d{1,2}:\d{1,2}", RegexOptions.IgnoreCase).Matches(strContent)
            If matches.Count > 0 Then strText = matches(0).Value
        End If
        Return strText
    End Function

    Public Function getNoHtmlText(ByVal strContent As String) As String
        ' Line breaks are dropped first so that only <br> tags, in any letter case, become CRLF;
        ' every other tag is deleted.
        If strContent.Trim <> "" Then
            strContent = strContent.Replace(vbCr, "")
            strContent = strContent.Replace(vbLf, "")
            strContent = strContent.Replace("&nbsp;", " ")
            For Each m As Match In New Regex("<.*?>", RegexOptions.IgnoreCase).Matches(strContent)
                If m.Value.ToLower = "<br>" Then
                    ' String.Replace removes every copy of this tag text at once, so later matches
                    ' of the same tag find nothing left to change.
                    strContent = strContent.Replace(m.Value, vbCrLf)
                Else
                    strContent = strContent.Replace(m.Value, "")
                End If
            Next
        End If
        Return strContent
    End Function

    ''' <summary>
    ''' Removes every tag but &lt;img ...&gt;.
    ''' </summary>
    Public Function getCleanText(ByVal strContent As String) As String
        If strContent.Trim <> "" Then
            ' [^>]* also crosses line breaks, so a tag split over lines is still caught;
            ' KeepImgTag decides what each match becomes.
            strContent = New Regex("<[^>]*>", RegexOptions.Multiline).Replace(strContent, AddressOf KeepImgTag)
        End If
        Return strContent
    End Function

    Private Function KeepImgTag(ByVal m As Match) As String
        ' The test looks at the first four characters, lowercased, so "<IMG" is kept as well.
        If LCase(Left(m.Value, 4)) = "<img" Then
            Return m.Value
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Base64 of the SHA-1 of the UTF-8 text, with "/" and "\" swapped for "A" and "B" so it can
    ''' name a file.
    ''' </summary>
    Public Function getUrlHashValue(ByVal strUrl As String) As String
        Dim strBack As String = ""
        Try
            ' SHA-1 gives 20 bytes, which Base64 writes as 28 characters; a Nothing url makes
            ' GetBytes throw, and "" is returned.
            Using sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider
                strBack = Convert.ToBase64String(sha1.ComputeHash(System.Text.Encoding.UTF8.GetBytes(strUrl)))
            End Using
        Catch ex As Exception
        End Try
        Return strBack.Replace("/", "A").Replace("\", "B")
    End Function

    '获取两个字符串中的一串字符
    Public Function getMidString(ByVal strContent As String, ByVal strStart As String, ByVal strEnd As String) As String
        ' Returns the text after the first strStart up to the next strEnd, so
        ' ("baidumt,Song&amp;x", "baidumt,", "&amp;") gives "Song". A missing strEnd makes the
        ' length negative, Mid throws, and "" comes back.
        Dim strBack As String = ""
        Try
            strBack = Mid(strContent, strContent.IndexOf(strStart) + strStart.Length + 1, strContent.IndexOf(strEnd, strContent.IndexOf(strStart) + strStart.Length) - strContent.IndexOf(strStart) - strStart.Length)
        Catch ex As Exception

        End Try
        Return strBack
    End Function
End Module
