' Drives an image upload through the embedded browser WB and turns the resulting page into
' shareable links. When LinkLabel5 is clicked, the page's file input is clicked and Timer1 is
' armed. Timer1 waits for the file-selection window, pastes the path stored in ImageControl1.Tag
' and enables Timer2. Timer2 presses the Upload button. wb_DocumentCompleted then reads the result
' page through getPicUrl, fills the link boxes and flips LinkLabel5.Tag so the next click opens
' the link instead of uploading. show_ImageControl must run first, because Timer1 reads the file
' path from ImageControl1.Tag.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports WebAutomation.WebAutomationTasks
Public Class frmImageUpdate
    Dim mBooUpdate As Boolean = False
    ''' <summary>
    ''' Keeps the path in Tag for the later paste into the file dialog. If loading fails, the
    ''' exception is swallowed and the previous image and path stay in place.
    ''' </summary>
    Public Sub show_ImageControl(ByVal strFile As String)
        Try
            ImageControl1.Tag = strFile
            ImageControl1.Image = Image.FromFile(strFile)
            ImageControl1.Origin = New Point(0, 0)
            ImageControl1.ZoomFactor = 1
        Catch ex As Exception

        End Try
    End Sub
    Private Sub sendMsg()
        Try
            Dim click As New ClickButtonTask
            Dim sendButton As HtmlElement = FindControlByName("upfile[]", WB.Document.All)
            click.Execute(Me.WB, sendButton)
        Catch ex As Exception
            modFunction.ShowStandardError(ex, "sendMsg")
        End Try
    End Sub
    ''' <summary>
    ''' Scans linearly and returns the first element with a non-empty OuterHtml whose Name equals
    ''' the trimmed argument, or Nothing if none match. Only the argument is trimmed, not the
    ''' element's name.
    ''' </summary>
    Private Function FindControlByName(ByVal name As String, ByVal listOfHtmlControls As HtmlElementCollection) As HtmlElement
        For Each htmlcontrol As HtmlElement In listOfHtmlControls
            If Not String.IsNullOrEmpty(htmlcontrol.OuterHtml) Then
                Debug.Print(htmlcontrol.Id)
                If htmlcontrol.Name = name.Trim Then
                    Return htmlcontrol

                End If
            End If
        Next
        Return Nothing

    End Function
    ''' <summary>
    ''' Matches on the "value" attribute with both sides trimmed, so a button whose value is "
    ''' Upload " still matches "Upload".
    ''' </summary>
    Private Function FindControlByAttribute(ByVal value As String, ByVal listOfHtmlControls As HtmlElementCollection) As HtmlElement
        For Each htmlcontrol As HtmlElement In listOfHtmlControls
            If Not String.IsNullOrEmpty(htmlcontrol.OuterHtml) Then
                Debug.Print(htmlcontrol.GetAttribute("value"))
                If htmlcontrol.GetAttribute("value").Trim = value.Trim Then
                    Return htmlcontrol

                End If
            End If
        Next
        Return Nothing

    End Function
    Private Function FindControlByID(ByVal name As String, ByVal listOfHtmlControls As HtmlElementCollection) As HtmlElement
        For Each htmlcontrol As HtmlElement In listOfHtmlControls
            If Not String.IsNullOrEmpty(htmlcontrol.OuterHtml) Then
                Debug.Print(htmlcontrol.Name)
                If htmlcontrol.Id = name.Trim Then
                    Return htmlcontrol

                End If
            End If
        Next
        Return Nothing

    End Function
    ''' <summary>
    ''' Unlike the other finders, nothing is printed, and the comparison is an exact, case-sensitive
    ''' match against TagName.
    ''' </summary>
    Private Function FindControlByTag(ByVal tag As String, ByVal listOfHtmlControls As HtmlElementCollection) As HtmlElement
        For Each htmlcontrol As HtmlElement In listOfHtmlControls
            If Not String.IsNullOrEmpty(htmlcontrol.OuterHtml) Then
                If htmlcontrol.TagName = tag.Trim Then
                    Return htmlcontrol
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Sub frmImageUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        WB.Navigate2("http://www.surkey.com/")
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ImageControl1.Visible = False
    End Sub

    ''' <summary>
    ''' Polls for a top-level window with the given caption. FindWindow returns 0 when no such
    ''' window exists, so the timer just ticks again until it appears.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim hwd As Integer
            hwd = NativeWin32.FindWindow(Nothing, "选择要加载的文件")
            If hwd > 0 Then
                Clipboard.SetText(ImageControl1.Tag.ToString)
                NativeWin32.SetForegroundWindow(hwd)
                ' Ctrl+V pastes the path from the clipboard into the focused dialog and Alt+O
                ' confirms it. This relies on SetForegroundWindow having given that window focus
                ' first.
                SendKeys.Send("^V")
                SendKeys.Send("%O")
                mBooUpdate = True
                Timer1.Enabled = False
                ' Handing over to Timer2 gives the dialog time to close and the page to take the
                ' file before Upload is pressed.
                Timer2.Enabled = True
            End If
        Catch ex As Exception
            Timer1.Enabled = False
            modFunction.ShowStandardError(ex, "Timer1_Tick")
        End Try
    End Sub
    ''' <summary>
    ''' Tells the result page from the form page by text it contains. On any exception the event is
    ''' ignored.
    ''' </summary>
    Private Sub wb_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WB.DocumentCompleted
        Try
            If WB.DocumentText.IndexOf("Thanks! We got your image!") > -1 Then
                ' DocumentCompleted can fire more than once for the same page; checking whether
                ' the panel is already visible keeps the boxes from being filled twice. If no URL
                ' is found, the panel stays hidden.
                If PanelDegradado2.Visible = False Then
                    TextBox1.Text = getPicUrl(WB.DocumentText)
                    If TextBox1.Text <> "" Then
                        ' Each box's Tag holds a template, and every "$URL" in it is replaced by
                        ' the extracted link.
                        TextBox2.Text = TextBox2.Tag.ToString.Replace("$URL", TextBox1.Text)
                        TextBox3.Text = TextBox3.Tag.ToString.Replace("$URL", TextBox1.Text)
                        TextBox4.Text = TextBox4.Tag.ToString.Replace("$URL", TextBox1.Text)
                        LinkLabel5.Tag = 1
                        LinkLabel5.Text = "     上传成功，点击浏览查看（图片链接已经复制到粘贴板）"
                        PanelDegradado2.Visible = True
                    End If
                End If
                PictureBox1.Visible = False
                Timer1.Enabled = False
            ElseIf WB.DocumentText.IndexOf("Select your image and press upload !") > -1 Then
                LinkLabel5.Enabled = True
                LinkLabel5.Text = "     自动上传图片"
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns "" when the content is blank, nothing matches, or extraction throws.
    ''' </summary>
    Public Function getPicUrl(ByVal strContent As String) As String
        Dim strDestUrl As String = ""
        Try
            If strContent.Trim <> "" Then

                ' The lazy ".*?" stops at the first `">` after "Links to Share:", so only the
                ' first link after that label is captured.
                Dim strReg As String = "Links to Share:.*?"">"
                Dim itemReg As Regex = New Regex(strReg, RegexOptions.IgnoreCase)
                Dim ms As MatchCollection = itemReg.Matches(strContent)
                If ms.Count > 0 Then
                    strDestUrl = ms(0).Value
                    ' Mid is 1-based, so the start is IndexOf(quote)+2 and the length is the
                    ' number of characters between the first and last quote. For the match `Links
                    ' to Share: <a href="x/p.jpg">`, the quotes sit at 24 and 32, giving Mid(…,
                    ' 26, 7) = "x/p.jpg", which is then prefixed with the site root.
                    strDestUrl = "http://www.surkey.com/" & Mid(strDestUrl, strDestUrl.IndexOf("""") + 2, strDestUrl.LastIndexOf("""") - strDestUrl.IndexOf("""") - 1)
                End If

            End If
        Catch ex As Exception

        End Try
        Return strDestUrl
    End Function

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Clipboard.SetText(TextBox1.Text.Trim)
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Clipboard.SetText(TextBox2.Text.Trim)
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Clipboard.SetText(TextBox3.Text.Trim)
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Clipboard.SetText(TextBox4.Text.Trim)
    End Sub

    ''' <summary>
    ''' Both timers are turned off first, so the Upload click happens only once per upload.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        Timer1.Enabled = False
        Dim sendButton As HtmlElement = FindControlByAttribute("Upload", WB.Document.All)
        sendButton.InvokeMember("click")
    End Sub

    ''' <summary>
    ''' When Tag compares equal to "0", a new upload starts. After a successful upload,
    ''' wb_DocumentCompleted sets Tag to 1 and later clicks go to the else branch instead.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Try
            If LinkLabel5.Tag = "0" Then
                PictureBox1.Visible = True
                ' DoEvents lets the progress image paint before the page click is made.
                Application.DoEvents()
                LinkLabel5.Text = "     正在上传..."
                Dim click As New ClickButtonTask
                Dim sendButton As HtmlElement = FindControlByName("upfile", WB.Document.All)
                ' Timer1 is enabled before the click, so polling for the file dialog is already
                ' running when the dialog opens.
                Timer1.Enabled = True
                click.Execute(Me.WB, sendButton)
            Else
                ' Passes the uploaded image's link to addNewWeb.
                addNewWeb(TextBox1.Text.Trim)
            End If
        Catch ex As Exception
            modFunction.ShowStandardError(ex, "LinkLabel5_LinkClicked")
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim click As New ClickButtonTask
        Dim sendButton As HtmlElement = FindControlByName("upfile", WB.Document.All)
        click.Execute(Me.WB, sendButton)
    End Sub
End Class
