' A bar docked at the top of a browser window that shows a message and three links, and turns a
' multi-page thread into text files and an HTML page using one BackgroundWorker. A link click, or
' the auto checkbox, calls startRunBG1. While mType is empty, each worker run fetches the page at
' LinkLabel3.Tag, and the completed handler appends that page's fields, stores the next page's
' address in the same Tag and starts another run. Once no next page is left, it sets mType so the
' following run builds the files instead. Progress is kept in fields and link Tags between runs,
' and the host must put its frmWeb in this control's Tag.
Imports System.Text.RegularExpressions
Public Class InfoBar
    ''' <summary>
    ''' Number of pages appended in the current walk. It is reset to 0 when the walk ends, when the
    ''' book build starts, and by Link3Tag.
    ''' </summary>
    Dim intSubPage As Integer = 0
    ''' <summary>
    ''' Running concatenation of field 2 of every fetched page, later written to the "lz" text file
    ''' and into the HTML page.
    ''' </summary>
    Dim strWebContent As String = ""
    ''' <summary>
    ''' Running concatenation of field 8 of every fetched page, later written to the main text file.
    ''' </summary>
    Dim strWebContentLY As String = ""
    Public m_Txt_File As String = "" '输出文件
    Dim m_AsyncWorker1 As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Count of empty first-page results, used to limit retries of the first fetch.
    ''' </summary>
    Dim intError As Integer = 0
    Dim booFinish As Boolean = False

    Private Sub InfoBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Dock = DockStyle.Top
        ' Starting with an empty Tag makes Link1Tag return "" rather than take its Nothing branch.
        Me.LinkLabel1.Tag = ""
        ' The worker's handlers are attached here exactly once, so this must run before any
        ' startRunBG1 call.
        iniBackGround1()
        ' If the saved value differs from the box's current state, this raises CheckedChanged,
        ' which can start a fetch during load.
        Me.CheckBox1.Checked = My.Settings.AutoLZ
    End Sub

    Private Sub pbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbClose.Click
        Me.Visible = False
    End Sub

    <ComponentModel.Browsable(True)> _
     Overrides Property Text() As String
        Get
            Return Me.Label1.Text
        End Get
        Set(ByVal value As String)
            Me.Label1.Text = value
        End Set
    End Property
    <ComponentModel.Browsable(True)> _
     Property Link1Text() As String
        Get
            Return Me.LinkLabel1.Text
        End Get
        Set(ByVal value As String)
            Me.LinkLabel1.Text = value
        End Set
    End Property

    <ComponentModel.Browsable(True)> _
     Property Link1Visual() As Boolean
        Get
            Return Me.LinkLabel1.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.LinkLabel1.Visible = value
        End Set
    End Property
    <ComponentModel.Browsable(True)> _
    Property Link1Tag() As String
        Get
            If Me.LinkLabel1.Tag IsNot Nothing Then
                Return Me.LinkLabel1.Tag.ToString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Me.LinkLabel1.Tag = value
        End Set
    End Property

    <ComponentModel.Browsable(True)> _
        Property Link2Text() As String
        Get
            Return Me.LinkLabel2.Text
        End Get
        Set(ByVal value As String)
            Me.LinkLabel2.Text = value
        End Set
    End Property

    <ComponentModel.Browsable(True)> _
     Property Link2Visual() As Boolean
        Get
            Return Me.LinkLabel2.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.LinkLabel2.Visible = value
        End Set
    End Property
    <ComponentModel.Browsable(True)> _
    Property Link2Tag() As String
        Get
            If Me.LinkLabel2.Tag IsNot Nothing Then
                Return Me.LinkLabel2.Tag.ToString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Me.LinkLabel2.Tag = value
        End Set
    End Property

    <ComponentModel.Browsable(True)> _
               Property Link3Text() As String
        Get
            Return Me.LinkLabel3.Text
        End Get
        Set(ByVal value As String)
            Me.LinkLabel3.Text = value
        End Set
    End Property

    <ComponentModel.Browsable(True)> _
     Property Link3Visual() As Boolean
        Get
            Return Me.LinkLabel3.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.LinkLabel3.Visible = value
        End Set
    End Property
    <ComponentModel.Browsable(True)> _
    Property Link3Tag() As String
        Get
            If Me.LinkLabel3.Tag IsNot Nothing Then
                Return Me.LinkLabel3.Tag.ToString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' A new thread starts from nothing, as the bar's first thread does: no text collected,
            ' no book made and both links enabled.
            mType = ""
            mTitle = ""
            strWebContent = ""
            strWebContentLY = ""
            intSubPage = 0
            intError = 0
            Me.PictureBox1.Tag = Nothing
            Me.LinkLabel2.Enabled = True
            Me.LinkLabel3.Enabled = True
            Me.LinkLabel3.Tag = value
        End Set
    End Property

    <ComponentModel.Browsable(True)> _
                  Property PlaySound() As Boolean

    Private Sub InfoBar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Select Case Me.LinkLabel1.Text
                Case Is = "只看楼主"

            End Select
        Catch ex As Exception

        End Try
    End Sub

    Public Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            Select Case Me.LinkLabel3.Text
                Case Is = "生成电子书"
                    Me.LinkLabel3.Enabled = False
                    Me.LinkLabel2.Enabled = False
                    Me.Label1.Text = "正在启动电子书引擎,请稍等..."
                    startRunBG1()
                Case Is = "打开电子书( 完整版 )"
                    System.Diagnostics.Process.Start(Me.LinkLabel3.Tag.ToString)
                Case Is = "下载当前所有音乐"
                    ' The host frmWeb in Me.Tag supplies its browser's current address; that
                    ' page's source is scanned for music and the list is added to the player. Any
                    ' failure is swallowed.
                    frmMusic.AddToPlayList(New ConetntDoWith.WebContent().getMusicList(GetSource(CType(Me.Tag, frmWeb).WB.LocationUrl)))
            End Select
        Catch ex As Exception

        End Try

    End Sub
    Private Sub iniBackGround1()
        ' Set properties of the AsyncWorker.
        m_AsyncWorker1.WorkerReportsProgress = True
        ' Cancellation is what startRunBG1 requests when asked to start while a run is still busy.
        m_AsyncWorker1.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorker1.RunWorkerCompleted, AddressOf bwAsync1_RunWorkerCompleted
        AddHandler m_AsyncWorker1.DoWork, AddressOf bwAsync1_DoWork
    End Sub
    Public mUrl As String = ""
    Dim mType As String = ""
    Dim mTitle As String = ""
    ''' <summary>
    ''' Runs on the worker thread. mType chooses the job: empty means fetch and parse the page at
    ''' LinkLabel3.Tag, and anything else means build the files. The job's return value becomes
    ''' e.Result for the completed handler.
    ''' </summary>
    Private Sub bwAsync1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            If mType = "" Then
                If LinkLabel3.Tag IsNot Nothing Then
                    e.Result = New ConetntDoWith.WebContent().dowithContent(LinkLabel3.Tag.ToString, "")
                End If
            Else
                e.Result = make_eBook()
            End If
        Catch ex As Exception
            ' On failure e.Result stays Nothing, which the completed handler treats as a failed
            ' fetch.
            modFunction.ShowStandardError(ex, "bwAsync1_DoWork")
        End Try

    End Sub
    Private Sub bwAsync1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            ' First, handle the case where an exception was thrown.
            If (e.Error IsNot Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then  ' Next, handle the case where the user canceled the operation.
            Else
                ' A link reading exactly "打开电子书" means there is nothing further to do with this
                ' result.
                If LinkLabel3.Text = "打开电子书" Then Exit Sub
                ' mType is only non-empty after the last page, so this result comes from
                ' make_eBook. Both links then switch to opening the two text files whose paths
                ' make_eBook stored in their Tags.
                If mType <> "" Then
                    Me.Label1.Text = "电梯版完成！"
                    Me.LinkLabel3.Enabled = True
                    Me.LinkLabel3.Text = "打开电子书( 完整版 )"
                    Me.LinkLabel2.Enabled = True
                    Me.LinkLabel2.Text = "打开电子书( 楼主版 )"
                    Exit Sub
                End If
                ' A "version" result ends the run without touching the labels. No result (the fetch
                ' threw or there was no address) ends it with both links usable again.
                If e.Result Is Nothing Then Me.LinkLabel2.Enabled = True : Me.LinkLabel3.Enabled = True : Exit Sub
                If e.Result.ToString = "version" Then Exit Sub
                ' This is the address that was just fetched. It is needed below as mUrl once the
                ' walk finishes.
                Dim strUrl As String = Me.LinkLabel3.Tag.ToString
                Dim mHtml() As String
                ' Only results for addresses containing ".tianya.cn" together with "/content" or
                ' "/showarticle" are parsed; others are discarded here. The result is one string
                ' whose fields are separated by "◆".
                If (strUrl.ToLower.IndexOf("/content") > -1 Or strUrl.ToLower.IndexOf("/showarticle") > -1) And strUrl.ToLower.IndexOf(".tianya.cn") > -1 Then
                    mHtml = e.Result.ToString.Split("◆")
                    If intSubPage = 0 Then
                        ' Field 6 of the first page is kept in PictureBox1.Tag only once per
                        ' thread. Link3Tag clears it for the next thread.
                        If Me.PictureBox1.Tag Is Nothing Then
                            If mHtml(6).Trim <> "" Then
                                Me.PictureBox1.Tag = mHtml(6).Trim
                            End If
                        End If
                        ' An empty field 0 on the first page counts as a failed fetch. A retry is
                        ' requested only while fewer than four failures have been counted; its
                        ' result is handled when it completes.
                        If mHtml(0).Trim = "" Then
                            intError = intError + 1
                            ' After the increment, the first three empty results each retry. On
                            ' the fourth, intError is 4, and processing falls through so the empty
                            ' page is appended like any other.
                            If intError > 3 Then
                            Else
                                startRunBG1()
                                Exit Sub
                            End If
                        Else
                        End If
                    End If
                    intSubPage = intSubPage + 1
                    Me.Label1.Text = " 电梯正在自动爬升.... " & intSubPage.ToString & " 楼"
                    strWebContent = strWebContent & mHtml(2)
                    strWebContentLY = strWebContentLY & mHtml(8)

                    ' A non-empty field 7 is the next page's address. It is written to the
                    ' control's Tag directly rather than through Link3Tag, so the collected text
                    ' and counters survive. The next run then fetches it.
                    If mHtml(7) <> "" Then
                        Me.LinkLabel3.Tag = mHtml(7)
                        startRunBG1()
                    Else
                        ' On the last page, field 5 becomes the title and mType switches to
                        ' "make". The restarted worker then runs make_eBook instead of fetching.
                        ' DoEvents lets the label repaint before that.
                        If strWebContent.Trim <> "" Then
                            Me.Label1.Text = " 电梯上升至楼顶，正在生成电子书，请稍等.... " & intSubPage.ToString & " 楼"
                            Application.DoEvents()
                            mTitle = mHtml(5)
                            mUrl = strUrl
                            mType = "make"
                            startRunBG1()
                            intSubPage = 0
                            Exit Sub
                        Else
                            ' If nothing was collected, the walk ends with no book and the counter
                            ' ready for another walk.
                            intSubPage = 0
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Function make_eBook() As Boolean
        Try
            ' The fallback file name is a hash of LinkLabel3.Tag, which at this point is the
            ' address of the last page fetched.
            Dim ID As String = getUrlHashValue(Me.LinkLabel3.Tag.ToString)
            If Not IO.Directory.Exists(Application.StartupPath & "\Txt\") Then IO.Directory.CreateDirectory(Application.StartupPath & "\Txt\")
            Dim t_File As String = ""
            Dim t_FileLZ As String = ""
            ' Title-based names are used only when both resolved paths stay inside the Txt folder.
            ' A title such as "..\x" resolves outside it and falls back to the hash names.
            If mTitle <> "" AndAlso isInFolder(Application.StartupPath & "\Txt\", Application.StartupPath & "\Txt\" & mTitle & ".txt") AndAlso isInFolder(Application.StartupPath & "\Txt\", Application.StartupPath & "\Txt\" & mTitle & "lz.txt") Then
                t_File = Application.StartupPath & "\Txt\" & mTitle & ".txt" '输出文件
                t_FileLZ = Application.StartupPath & "\Txt\" & mTitle & "lz.txt" '输出文件
            Else
                t_File = Application.StartupPath & "\Txt\" & ID & ".txt" '输出文件
                t_FileLZ = Application.StartupPath & "\Txt\" & ID & "lz.txt" '输出文件
            End If

            ' Note the crossing: the field-8 text goes to the main file and the field-2 text to
            ' the "lz" file.
            Dim strContent As String = modWeb.getCleanText(strWebContentLY)
            ' Both the lowercase and uppercase forms of <br> and &nbsp; become CRLF line breaks.
            strContent = strContent.Replace("<br>", vbCrLf)
            strContent = strContent.Replace("&nbsp;", vbCrLf)
            strContent = strContent.Replace("<BR>", vbCrLf)
            strContent = strContent.Replace("&NBSP;", vbCrLf)
            Dim strContentLZ As String = modWeb.getCleanText(strWebContent)
            strContentLZ = strContentLZ.Replace("<br>", vbCrLf)
            strContentLZ = strContentLZ.Replace("&nbsp;", vbCrLf)
            strContentLZ = strContentLZ.Replace("<BR>", vbCrLf)
            strContentLZ = strContentLZ.Replace("&NBSP;", vbCrLf)
            Try
                My.Computer.FileSystem.WriteAllText(t_File, strContent, False, System.Text.Encoding.Default)
                My.Computer.FileSystem.WriteAllText(t_FileLZ, strContentLZ, False, System.Text.Encoding.Default)
            Catch ex As Exception
                ' If either title-named write throws, both files are written again under the hash
                ' names. A second failure reaches the outer Catch.
                t_File = Application.StartupPath & "\Txt\" & ID & ".txt" '输出文件
                My.Computer.FileSystem.WriteAllText(t_File, strContent, False, System.Text.Encoding.Default)
                t_FileLZ = Application.StartupPath & "\Txt\" & ID & "lz.txt" '输出文件
                My.Computer.FileSystem.WriteAllText(t_FileLZ, strContentLZ, False, System.Text.Encoding.Default)
            End Try
            m_Txt_File = t_File
            ' These Tags are the paths the "打开电子书" cases of the two click handlers open.
            LinkLabel3.Tag = t_File
            LinkLabel2.Tag = t_FileLZ
            ' The model.htm template in the application folder holds $Content$, $Title$ and $Page$
            ' placeholders. It receives the uncleaned field-2 text, not the cleaned text.
            Dim strHTML As String = My.Computer.FileSystem.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "\model.htm", System.Text.Encoding.Default)
            '将已下载的内容加入带主模板中
            strHTML = strHTML.Replace("$Content$", strWebContent)
            strHTML = strHTML.Replace("$Title$", mTitle & " （电梯版）")
            strHTML = strHTML.Replace("$Page$", "")
            ' The HTML page goes into a temp subfolder named by the hash of mUrl.
            ID = getUrlHashValue(mUrl)
            If Not IO.Directory.Exists(G_TEMP_PATH & ID) Then IO.Directory.CreateDirectory(G_TEMP_PATH & ID)
            t_File = G_TEMP_PATH & ID & "\" & ID & ".html" '输出文件
            My.Computer.FileSystem.WriteAllText(t_File, strHTML, False, System.Text.Encoding.Default)
            ' The host must store its frmWeb in this control's Tag, or the navigation below fails
            ' and is swallowed. This runs on the worker, so the browser is driven on its own thread.
            Dim f As frmWeb = Me.Tag
            ' Navigate is marshalled to the form's thread with Invoke, because this method runs on
            ' the worker.
            f.Invoke(New Action(Of String)(AddressOf f.WB.Navigate), t_File)
            f.WB.Tag = t_File
        Catch ex As Exception

        End Try
        ' The result is True even when a step above failed and was swallowed. The completed
        ' handler looks only at mType, not at this value.
        Return True
    End Function
    ''' <summary>
    ''' Returns True when strPath, fully resolved, lies under strBase. The base gets a trailing
    ''' separator so that "C:\A\Txt2\x" is not taken as inside "C:\A\Txt". Paths that cannot be
    ''' resolved give False.
    ''' </summary>
    Private Function isInFolder(ByVal strBase As String, ByVal strPath As String) As Boolean
        Try
            Dim strFullBase As String = IO.Path.GetFullPath(strBase)
            If Not strFullBase.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then strFullBase = strFullBase & IO.Path.DirectorySeparatorChar.ToString()
            Dim strFull As String = IO.Path.GetFullPath(strPath)
            Return strFull.StartsWith(strFullBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Starts one worker run, which is the only way fetches and builds are launched. If a run is
    ''' still busy, this only requests its cancellation and starts nothing new. The completed
    ''' handler then sees e.Cancelled and does nothing further.
    ''' </summary>
    Public Sub startRunBG1()
        Try
            If (m_AsyncWorker1.IsBusy()) Then
                m_AsyncWorker1.CancelAsync()
            Else
                m_AsyncWorker1.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBG1")
        End Try
    End Sub
    Public Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            Select Case Me.LinkLabel2.Text
                Case Is = "只看楼主"
                    ' Both links stay disabled for the whole walk. They are enabled again only by
                    ' the book-build completion, a missing result, or Link3Tag.
                    Me.LinkLabel3.Enabled = False
                    Me.LinkLabel2.Enabled = False
                    Me.Label1.Text = "正在启动数据引擎,请稍等..."
                    startRunBG1()
                Case Is = "打开电子书( 楼主版 )"
                    System.Diagnostics.Process.Start(Me.LinkLabel2.Tag.ToString)
                Case Is = "下载当前所有音乐"
            End Select
        Catch ex As Exception

        End Try
    End Sub
    Private Function getNextPage(ByVal strContent As String) As String
        Dim mResult As String = ""
        If strContent.Trim <> "" Then
            Dim mRE As String = "href=..*?>下一页"
            Dim mRegexs As MatchCollection = New Regex(mRE, RegexOptions.IgnoreCase).Matches(strContent)
            Dim t1, t As Integer
            t1 = 0
            t = mRegexs.Count - 1
            For t1 = 0 To t
                mResult = mRegexs(t1).Value
                Exit For
            Next
        End If
        If mResult <> "" Then
            ' Mid is 1-based, hence the +1 on the 0-based LastIndexOf.
            mResult = Mid(mResult, mResult.LastIndexOf("http://") + 1, mResult.LastIndexOf(">下一页") - mResult.LastIndexOf("http://"))
        End If
        Return mResult
    End Function

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The choice is saved at once. Turning it on calls the LinkLabel2 handler directly with
        ' Nothing arguments, which that handler never reads, so the walk starts only if LinkLabel2
        ' reads "只看楼主".
        My.Settings.AutoLZ = Me.CheckBox1.Checked
        If My.Settings.AutoLZ Then LinkLabel2_LinkClicked(Nothing, Nothing)
    End Sub
End Class
