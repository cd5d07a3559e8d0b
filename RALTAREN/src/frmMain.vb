''' <summary>
''' The main window: the address bar, the tabs of forms in tc1, the status bar and the music panel.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' The program starts here: the main window becomes AppManager.MainForm before it loads, since
    ''' every tab reaches the shared controls through it.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        AppManager.MainForm = New frmMain
        Application.Run(AppManager.MainForm)
        My.Settings.Save()
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        m_frmFind.FindHandler = AddressOf FindInSelectedPage
        addNewWeb("")
        MusicListen1.getMusicList("")
    End Sub

    Private Function SelectedWeb() As frmWeb
        Return TryCast(tc1.SelectedForm, frmWeb)
    End Function

    Private Sub GoToAddress()
        Dim sUrl As String = AppManager.FixURL(cboURL.Text)
        If SelectedWeb() Is Nothing Then
            addNewWeb(sUrl)
        Else
            SelectedWeb.SetURL(sUrl)
        End If
    End Sub

    Private Sub cboURL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboURL.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            GoToAddress()
        End If
    End Sub

    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        GoToAddress()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        If SelectedWeb() IsNot Nothing Then SelectedWeb.WB.GoBack()
    End Sub

    Private Sub btnForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForward.Click
        If SelectedWeb() IsNot Nothing Then SelectedWeb.WB.GoForward()
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        addNewWeb("")
    End Sub

    Private Sub btnCloseTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseTab.Click
        If tc1.SelectedForm IsNot Nothing Then tc1.TabPages(tc1.SelectedForm).Close()
    End Sub

    ''' <summary>
    ''' Only the selected tab writes to the shared controls; the others keep their state until they
    ''' are selected again.
    ''' </summary>
    Private Sub tc1_SelectedTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tc1.SelectedTabChanged
        For Each oTab As TabPage In tc1.TabPages
            If TypeOf oTab.Form Is frmWeb Then
                CType(oTab.Form, frmWeb).mBooNow = oTab.Form Is tc1.SelectedForm
            End If
        Next
        If SelectedWeb() IsNot Nothing Then SelectedWeb.updateStatus()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        If SelectedWeb() IsNot Nothing Then SelectedWeb.Search1.Visible = Not SelectedWeb.Search1.Visible
    End Sub

    Private Sub btnMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMusic.Click
        Panel1.Visible = Not Panel1.Visible
    End Sub

    Private Sub btnCapture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCapture.Click
        RALTAREN.Main.Show()
        RALTAREN.Main.WindowState = FormWindowState.Normal
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        m_frmFind.Show()
    End Sub

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        frmReg.Show()
    End Sub

    ''' <summary>
    ''' The FindInPage handler that frmFind calls: it searches the selected tab's page and says so in
    ''' the status bar when the phrase is not there.
    ''' </summary>
    Private Sub FindInSelectedPage(ByVal FindPhrase As String, ByVal MatchWholeWord As Boolean, ByVal MatchCase As Boolean, ByVal Downward As Boolean, ByVal HighlightAll As Boolean, ByVal sColor As String)
        If SelectedWeb() Is Nothing Then Exit Sub
        If SelectedWeb.WB.FindInPage(FindPhrase, MatchWholeWord, MatchCase, Downward, HighlightAll, sColor) Then
            lblStatus.Text = ""
        Else
            lblStatus.Text = "找不到 """ & FindPhrase & """"
        End If
    End Sub
End Class
