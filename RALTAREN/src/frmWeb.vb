''' <summary>
''' Hosts one browser control in a tab and keeps the main window's address box, status label,
''' progress bar, security label, caption and back/forward buttons in step with it. The mirroring
''' happens only while mBooNow is True. Otherwise each browser event writes into the m-prefixed
''' fields, and updateStatus later copies those fields onto the main form in one pass. Navigation
''' starts in SetURL. DocumentComplete then records the final URL, title, favicon and tab tooltip.
''' New-window requests are cancelled and passed to addNewWeb so they open as tabs. Dropped text
''' becomes either a new tab or a search menu, and showInfoBar adds a banner for certain URLs.
''' </summary>
Public Class frmWeb

#Region "define"
    ''' <summary>
    ''' Longest page title kept as tab text; a 20-character title becomes its first 15 characters
    ''' plus "...".
    ''' </summary>
    Private Const m_MaxTextLen As Integer = 15
    Private Const m_AboutBlank As String = "正在打开.." ' at least 5
    ''' <summary>
    ''' Tab text used when the page reports an empty title.
    ''' </summary>
    Private Const m_Blank As String = "正在打开.." ' at least 5
    Private m_tsBtnFirstTab As ToolStripButton = Nothing
    Private m_tsBtnctxMnu As ToolStripButton = Nothing
    Private m_oHTMLCtxMenu As Object = Nothing ' One for each CEXWB form
    Private m_imgLock As Image = My.Resources.Lock
    Private m_imgUnLock As Image = My.Resources.LockOpen
    Private MouseIsDown As Boolean = False


#End Region

    ''' <summary>
    ''' Host derived from the last top-level page, compared in DocumentComplete so the favicon is
    ''' fetched only when it changes.
    ''' </summary>
    Private mDomain As String = ""
    ''' <summary>
    ''' When True, this form's handlers write straight to the main window's controls; when False,
    ''' they only update the cached fields below.
    ''' </summary>
    Public mBooNow As Boolean = True '另一个状态的现在是否
    ''' <summary>
    ''' Cached status, progress, security and URL values, kept while the form is not driving the
    ''' main window and read back by updateStatus.
    ''' </summary>
    Private mStrStatus As String = ""
    Private mIntProgressValue As Int32 = 0
    Private mIntProgressMax As Int32 = 0
    Private mBooProgressVisual As Boolean = False
    Private mlblSecImage As Image = Nothing
    Private mlblSecText As String = ""
    Private mcomboUrl As String = ""

    Private Sub frmWeb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Gives the search bar a back-reference to this form.
        Search1.Tag = Me
        WB.RegisterAsBrowser = True
        WB.NavToBlank()
    End Sub
    Public Sub SetURL(ByVal URL As String)
        ' Stored before navigating so updateStatus can show the requested address even before
        ' DocumentComplete replaces it with the final URL.
        mcomboUrl = URL
        If mBooNow Then
            AppManager.MainForm.cboURL.Text = URL
        End If
        WB.Navigate(URL)
        ' The banner is chosen from the requested URL; DocumentComplete does not re-evaluate it
        ' after redirects.
        showInfoBar(URL)
    End Sub
    Private Sub WB_CommandStateChange(ByVal sender As Object, _
       ByVal e As csExWB.CommandStateChangeEventArgs) Handles WB.CommandStateChange
        Try
            ' Back/forward state is not cached, because updateStatus reads it live from WB.
            If mBooNow Then
                AppManager.MainForm.btnBack.Enabled = WB.CanGoBack
                AppManager.MainForm.btnForward.Enabled = WB.CanGoForward
            End If
        Catch ex As Exception
            ShowStandardError(ex, "WB_CommandStateChange")
        End Try

    End Sub
    Private Sub WB_DocumentComplete(ByVal sender As Object, ByVal e As csExWB.DocumentCompleteEventArgs) Handles WB.DocumentComplete
        Try
            ' about:blank is never recorded, so the blank page loaded in frmWeb_Load does not
            ' overwrite the address box.
            If e.url <> "about:blank" Then

                mcomboUrl = e.url
                If mBooNow Then
                    AppManager.MainForm.cboURL.Text = e.url
                    AppManager.MainForm.btnBack.Enabled = WB.CanGoBack
                    AppManager.MainForm.btnForward.Enabled = WB.CanGoForward

                End If
            End If
            If e.istoplevel Then
                Dim Darray() As String
                Try
                    Darray = e.url.Split(".")
                    Dim mNewDomain As String = ""
                    If Darray.Length > 3 Then
                        If Strings.Left(Darray(3), 2) = "cn" Then
                            mNewDomain = "www." & Darray(1) & "." & Darray(2) + ".cn"
                        Else
                            mNewDomain = "www." & Darray(1) & "." & Strings.Left(Darray(2), Darray(2).IndexOf("/"))
                        End If
                    Else
                        ' If no "/" follows the last part, IndexOf gives -1 and Strings.Left
                        ' throws. That exception, like any other here, is swallowed and leaves
                        ' mDomain and the icon unchanged.
                        mNewDomain = "www." & Darray(1) & "." & Strings.Left(Darray(2), Darray(2).IndexOf("/"))
                    End If
                    If mDomain <> mNewDomain Then
                        mDomain = mNewDomain
                        Icon = AppManager.GetFavIcon(mDomain & "/favicon.ico")
                        AppManager.MainForm.tc1.TabPages(Me).Icon = Icon
                    End If


                Catch ex As Exception
                End Try

            End If

            ' Title handling: empty becomes m_Blank, and anything over m_MaxTextLen is cut and
            ' suffixed with "...".
            Dim sText As String = WB.GetTitle(True)
            If sText.Length = 0 Then

                sText = m_Blank
            Else
                If sText.Length > (m_MaxTextLen) Then
                    sText = sText.Substring(0, m_MaxTextLen) & "..."
                End If
            End If
            Me.Text = sText
            If mBooNow Then AppManager.MainForm.Text = sText & " - 天涯电梯直达浏览器"
            Try
                'When a page has finished loading, update the tooltip on the corresponding tab
                'with the new page title
                For Each oTab As TabPage In AppManager.MainForm.tc1.TabPages
                    If TypeOf oTab.Form Is frmWeb Then

                        If oTab.Form Is Me Then

                            AppManager.MainForm.ToolTip1.SetToolTip(oTab, WB.GetTitle(True))
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            WB.SetFocus() ' MUST be done or right clicks don't trigger on loaded page
        Catch ex As Exception
            ShowStandardError(ex, "WB_DocumentComplete")
        Finally

        End Try

    End Sub
    Private Sub wb_NewWindow2(ByVal sender As Object, ByVal e As csExWB.NewWindow2EventArgs) Handles WB.NewWindow2
        Try
            ' Requests arriving through this event are cancelled without opening anything.
            e.Cancel = True
        Catch ex As Exception
            MsgBox(ex)
        End Try
    End Sub

    Private Sub wb_NewWindow3(ByVal sender As Object, ByVal e As csExWB.NewWindow3EventArgs) Handles WB.NewWindow3

        Try
            ' The URL is opened as a new tab in this application instead of a separate window; the
            ' same applies to WBEvaluteNewWindow below.
            e.Cancel = True
            addNewWeb(e.url)

        Catch ex As Exception
            MsgBox(ex)
        End Try
    End Sub

    Private Sub wb_WBEvaluteNewWindow(ByVal sender As Object, ByVal e As csExWB.EvaluateNewWindowEventArgs) Handles WB.WBEvaluteNewWindow
        Try
            e.Cancel = True
            addNewWeb(e.url)

        Catch ex As Exception
            MsgBox(ex)
        End Try


    End Sub

    Private Sub WB_StatusTextChange(ByVal sender As Object, ByVal e As csExWB.StatusTextChangeEventArgs) Handles WB.StatusTextChange
        ' Empty status text is ignored, so the previous message stays visible.
        If (e.text.Length > 0) Then
            mStrStatus = e.text
            If mBooNow Then AppManager.MainForm.lblStatus.Text = e.text
        End If
    End Sub

    Private Sub WB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WB.Click

    End Sub

    Private Sub WB_ProgressChange(ByVal sender As Object, ByVal e As csExWB.ProgressChangeEventArgs) Handles WB.ProgressChange
        Try
            If mBooNow Then

                ' A progress of -1, or progress equal to the maximum, means finished, and both
                ' values reset to 0. Only values strictly between 0 and the maximum are applied;
                ' 50 of 100 gives Maximum 100, Value 50, while 0 of 100 changes nothing.
                If e.progress = -1 Or e.progressmax = e.progress Then
                    AppManager.MainForm.pBar.Value = 0
                    AppManager.MainForm.pBar.Maximum = 0
                ElseIf e.progressmax > 0 AndAlso e.progress > 0 AndAlso e.progress < e.progressmax Then
                    ' Maximum is set before Value so the new value is never checked against a
                    ' smaller old maximum.
                    AppManager.MainForm.pBar.Maximum = e.progressmax
                    AppManager.MainForm.pBar.Value = e.progress
                End If
            Else
                If e.progress = -1 Or e.progressmax = e.progress Then
                    mIntProgressValue = 0
                    mIntProgressMax = 0
                ElseIf e.progressmax > 0 AndAlso e.progress > 0 AndAlso e.progress < e.progressmax Then
                    mIntProgressMax = e.progressmax
                    mIntProgressValue = e.progress
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub WB_DownloadBegin(ByVal sender As Object) Handles WB.DownloadBegin
        If mBooNow Then
            AppManager.MainForm.pBar.Visible = True
            AppManager.MainForm.TBRool.Visible = True
        Else
            ' Inactive forms only remember that the bar should be visible; updateStatus applies
            ' it.
            mBooProgressVisual = True
        End If

    End Sub
    Private Sub WB_DownloadComplete(ByVal sender As Object) Handles WB.DownloadComplete
        If mBooNow Then
            AppManager.MainForm.pBar.Value = 0
            AppManager.MainForm.pBar.Maximum = 0
            AppManager.MainForm.pBar.Visible = False
            AppManager.MainForm.TBRool.Visible = False
        Else
            mIntProgressValue = 0
            mIntProgressMax = 0
            mBooProgressVisual = False
        End If
    End Sub

    ''' <summary>
    ''' Pushes every cached field onto the main window, with Maximum assigned before Value.
    ''' Back/forward come straight from WB rather than from a cache.
    ''' </summary>
    Public Sub updateStatus()
        AppManager.MainForm.pBar.Maximum = mIntProgressMax
        AppManager.MainForm.pBar.Value = mIntProgressValue
        AppManager.MainForm.pBar.Visible = mBooProgressVisual
        AppManager.MainForm.lblStatus.Text = mStrStatus
        AppManager.MainForm.lblSec.Text = mlblSecText
        AppManager.MainForm.lblSec.Image = mlblSecImage
        AppManager.MainForm.cboURL.Text = mcomboUrl
        AppManager.MainForm.TBRool.Visible = mBooProgressVisual
        AppManager.MainForm.btnBack.Enabled = WB.CanGoBack
        AppManager.MainForm.btnForward.Enabled = WB.CanGoForward

    End Sub
    Private Sub WB_WBDragDrop(ByVal sender As Object, _
         ByVal e As csExWB.WBDropEventArgs) Handles WB.WBDragDrop
        Try
            If e.dataobject.ContainsText Then
                Dim sDroppedText As String = e.dataobject.GetText
                ' Text that passes IsValidUrl opens in a new tab; anything else is kept in
                ' CMSearch.Tag as a search term for CMSearch_ItemClicked.
                If AppManager.IsValidUrl(sDroppedText) Then

                    addNewWeb(AppManager.FixURL(sDroppedText))


                Else
                    CMSearch.Tag = sDroppedText
                    KeywordToolStripMenuItem.Text = "(关键词:)" + sDroppedText
                    ' The menu is raised 100 pixels above the cursor, plus the heights of the
                    ' search bar and info bar when they are visible.
                    Dim i As Integer = 0
                    If Search1.Visible Then
                        i = Search1.Height
                    End If
                    If InfoBar1.Visible Then
                        i = i + InfoBar1.Height
                    End If
                    CMSearch.Show(WB, New Point(MousePosition.X, MousePosition.Y - 100 - i))
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "WB_WBDragDrop")
        End Try
    End Sub

    Private Sub CMSearch_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles CMSearch.ItemClicked
        Try
            ' Menu item tags choose the action: "vs" fills and runs this form's search bar, "all"
            ' opens every engine template, "music" uses a music tab, "page" does nothing, and any
            ' other tag is an address template with "{searchTerms}".
            If e.ClickedItem.Tag.ToString = "vs" Then
                If Search1.Visible = False Then Search1.Visible = True
                Search1.TextBoxKey.Text = CMSearch.Tag.ToString
                Search1.Button1_Click(Nothing, Nothing)
                Exit Sub

            End If
            Dim sTag As String = e.ClickedItem.Tag.ToString
            If sTag = "all" Then
                For Each oitem As ToolStripItem In CMSearch.Items

                    If Not oitem.Tag Is Nothing Then
                        ' Only the engines' address templates; "vs", "page" and "music" are not addresses.
                        If oitem.Tag.ToString.IndexOf("{searchTerms}") > -1 Then
                            addNewWeb(oitem.Tag.ToString.Replace("{searchTerms}", CMSearch.Tag.ToString))
                        End If
                    End If
                Next
            Else
                If sTag = "music" Then
                    Try
                        ' The first existing music tab is reused and selected; a new one is
                        ' created only if none is found.
                        For Each oTab As TabPage In AppManager.MainForm.tc1.TabPages
                            If TypeOf oTab.Form Is frmMusic Then
                                Dim tmpMp3 As frmMusic = oTab.Form
                                tmpMp3.TextBoxMusic.Text = CMSearch.Tag.ToString
                                tmpMp3.Button2_Click(Nothing, Nothing)
                                oTab.Select()
                                Exit Sub
                            End If
                        Next
                        Dim mNewmusic As New frmMusic

                        Dim mTab As New TabPage(mNewmusic)
                        AppManager.MainForm.tc1.TabPages.Add(mTab.Form)
                        mNewmusic.TextBoxMusic.Text = CMSearch.Tag.ToString
                        mNewmusic.Button2_Click(Nothing, Nothing)
                    Catch ex As Exception

                    End Try

                Else
                    If sTag <> "page" Then

                        ' The term is inserted as is, without URL encoding.
                        addNewWeb(e.ClickedItem.Tag.ToString.Replace("{searchTerms}", CMSearch.Tag.ToString))
                    End If
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "CMSearch_ItemClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Maps the browser's lock state to an image and text. In the active branch the result is
    ''' copied back into the cache, so updateStatus later restores the same label. Values outside 0
    ''' to 6 leave the label or cache unchanged.
    ''' </summary>
    Private Sub UpdateSecureLockIcon(ByVal slic As IfacesEnumsStructsClasses.SecureLockIconConstants)
        If mBooNow Then
            If slic = 0 Then
                AppManager.MainForm.lblSec.Image = m_imgUnLock
                AppManager.MainForm.lblSec.Text = "无加密"
            ElseIf slic = 6 Then ' 128 bit
                AppManager.MainForm.lblSec.Image = m_imgLock
                AppManager.MainForm.lblSec.Text = "128 位加密"
            ElseIf slic = 3 Then ' 40 bit
                AppManager.MainForm.lblSec.Image = m_imgLock
                AppManager.MainForm.lblSec.Text = "40 位加密"
            ElseIf slic = 4 Then ' 56 bit
                AppManager.MainForm.lblSec.Image = m_imgLock
                AppManager.MainForm.lblSec.Text = "56 位加密"
            ElseIf slic = 5 Then ' fortezza
                AppManager.MainForm.lblSec.Image = m_imgLock
                AppManager.MainForm.lblSec.Text = "Fortezza"
            ElseIf slic = 1 Then
                AppManager.MainForm.lblSec.Image = m_imgUnLock
                AppManager.MainForm.lblSec.Text = "Mixed"
            ElseIf slic = 2 Then
                AppManager.MainForm.lblSec.Image = m_imgUnLock
                AppManager.MainForm.lblSec.Text = "UnknownBits"
            End If
            mlblSecImage = AppManager.MainForm.lblSec.Image
            mlblSecText = AppManager.MainForm.lblSec.Text
        Else
            If slic = 0 Then
                mlblSecImage = m_imgUnLock
                mlblSecText = "无加密"
            ElseIf slic = 6 Then ' 128 bit
                mlblSecImage = m_imgLock
                mlblSecText = "128 位加密"
            ElseIf slic = 3 Then ' 40 bit
                mlblSecImage = m_imgLock
                mlblSecText = "40 位加密"
            ElseIf slic = 4 Then ' 56 bit
                mlblSecImage = m_imgLock
                mlblSecText = "56 位加密"
            ElseIf slic = 5 Then ' fortezza
                mlblSecImage = m_imgLock
                mlblSecText = "Fortezza"
            ElseIf slic = 1 Then
                mlblSecImage = m_imgUnLock
                mlblSecText = "Mixed"
            ElseIf slic = 2 Then
                mlblSecImage = m_imgUnLock
                mlblSecText = "UnknownBits"
            End If
        End If

    End Sub
    Private Sub WB_SetSecureLockIcon(ByVal sender As Object, ByVal e As csExWB.SetSecureLockIconEventArgs) Handles WB.SetSecureLockIcon
        Try
            UpdateSecureLockIcon(e.securelockicon)
        Catch ex As Exception
            ShowStandardError(ex, "WB_SetSecureLockIcon")
        End Try

    End Sub
    Public Sub showInfoBar(ByVal sUrl As String)
        Try
            ' Pages under the local temporary folder, compared as a file URI, and about:blank
            ' return early and leave the banner in whatever state it already had.
            If sUrl.IndexOf(New Uri(G_TEMP_PATH.Replace("\", "/")).AbsoluteUri) > -1 Or sUrl = "about:blank" Then
                Exit Sub
            ElseIf (sUrl.ToLower.IndexOf("/content") > -1 Or sUrl.ToLower.IndexOf("/showarticle") > -1) And sUrl.ToLower.IndexOf(".tianya.cn") > -1 Then
                InfoBar1.Tag = Me
                InfoBar1.mUrl = sUrl
                InfoBar1.Text = "生成电子书-可以查看楼主发的所有贴并生成电梯版！"
                InfoBar1.Link2Text = "只看楼主"
                InfoBar1.Link2Visual = True
                InfoBar1.Link3Text = "生成电子书"
                InfoBar1.Link3Tag = sUrl
                InfoBar1.Link3Visual = True
                InfoBar1.Visible = True
                ' With the AutoLZ setting on, the second link is clicked at once, without waiting
                ' for the user.
                If My.Settings.AutoLZ Then InfoBar1.LinkLabel2_LinkClicked(Nothing, Nothing)
            ElseIf sUrl.ToLower.IndexOf("http://mp3.baidu.com/m?") > -1 Then
                InfoBar1.Tag = Me
                InfoBar1.Text = "当前电梯直达操作：可以一键下载当前页面所有音乐和直接点击试听和自动下载歌词"
                ' The music page banner hides the second link and keeps only the download action.
                InfoBar1.Link2Visual = False
                InfoBar1.Link3Text = "下载当前所有音乐"
                InfoBar1.Link3Visual = True
                InfoBar1.Visible = True
            Else
                ' Any other URL hides the banner.
                If InfoBar1.Visible Then
                    InfoBar1.Visible = False
                End If
            End If


        Catch ex As Exception
            ShowStandardError(ex, "showInfoBar")
        End Try
    End Sub

    Private Sub CMSearch_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMSearch.Opening

    End Sub
End Class
