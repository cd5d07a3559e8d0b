Imports RALTAREN

''' <summary>
''' Find in page (frmFind and the main window's handler) and registration (frmReg), from
''' the program's start.
''' </summary>
Public Class FindRegTests
    ''' <summary>
    ''' Each test object starts the program again. StartProgram disposes the previous main window
    ''' and deletes TY.mdb, so no page or data carries over between tests.
    ''' </summary>
    Private ReadOnly Main As frmMain = UiThread.StartProgram()

    ''' <summary>
    ''' Presses 查找下一个 until the phrase is reported missing, from where the last search stopped or
    ''' on the page loaded afresh; returns how often it was found.
    ''' </summary>
    Private Function FindAll(ByVal phrase As String, ByVal down As Boolean, Optional ByVal afresh As Boolean = True) As Integer
        ' The whole search runs in one step on the UI thread, so each press and the status read
        ' after it follow each other with nothing in between.
        Return UiThread.Eval(Function()
                                 Dim found As Integer = 0
                                 ' Pressing btnGo reloads the page, which makes the search start
                                 ' over. With afresh False, it goes on from the last match found.
                                 If afresh Then Main.btnGo.PerformClick()
                                 m_frmFind.txtFind.Text = phrase
                                 m_frmFind.radDown.Checked = down
                                 m_frmFind.radUp.Checked = Not down
                                 Do
                                     m_frmFind.btnFind.PerformClick()
                                     ' A non-empty status means the phrase was reported missing.
                                     ' The limit of 10 ends the loop if that message never comes.
                                     If Main.lblStatus.Text <> "" Then Exit Do
                                     found += 1
                                 Loop While found < 10
                                 Return found
                             End Function)
    End Function

    <Fact>
    Public Sub Find_GoesForwardsAndBackwards_AndReportsAMissingPhrase()
        UiThread.Run(Sub()
                         Main.cboURL.Text = "http://www.example.cn/find.html"
                         Main.btnGo.PerformClick()
                         Main.btnFind.PerformClick()
                         Assert.True(m_frmFind.Visible)
                     End Sub)
        ' Going down, the phrase is found 3 times before the missing message appears.
        Assert.Equal(3, FindAll("hangzhou", True))
        Assert.Equal("找不到 ""hangzhou""", UiThread.Eval(Function() Main.lblStatus.Text))
        ' Going up from the last of those three matches, without reloading, finds the 2 that come
        ' before it.
        Assert.Equal(2, FindAll("hangzhou", False, afresh:=False))
        Assert.Equal(0, FindAll("Shanghai", True))
    End Sub

    ''' <summary>
    ''' The method fills the three boxes and presses OK. It returns the ErrorProvider text on the
    ''' chosen field, or "" when that field has no error.
    ''' </summary>
    Private Function RegError(ByVal account As String, ByVal pwd As String, ByVal pwd2 As String, ByVal field As Func(Of frmReg, Control)) As String
        Return UiThread.Eval(Function()
                                 Dim reg As frmReg = RALTAREN.My.MyProject.Forms.frmReg
                                 reg.TextBox1.Text = account
                                 reg.TextBox2.Text = pwd
                                 reg.TextBox3.Text = pwd2
                                 reg.OK.PerformClick()
                                 Return reg.ErrorProvider1.GetError(field(reg))
                             End Function)
    End Function

    <Fact>
    Public Sub Registration_ChecksEachField_ThenFailsAtTheHiddenDatabase_AndStaysOpen()
        UiThread.Run(Sub() Main.btnReg.PerformClick())
        ' The test expects these checks in order: empty account, empty password, an account that
        ' is not an e-mail address, then passwords that differ only by a trailing space.
        Assert.Equal("账户不能为空！", RegError("", "", "", Function(r) r.TextBox1))
        Assert.Equal("密码不能为空！", RegError("reader", "", "", Function(r) r.TextBox2))
        Assert.Equal("邮件地址格式不正确！", RegError("reader", "pw", "pw", Function(r) r.TextBox1))
        Assert.Equal("2次密码不相同！", RegError("reader@example.cn", "pw", "pw ", Function(r) r.TextBox2))
        ' Messages is cleared so that the assertion after the next click sees only the box that
        ' click shows.
        UiThread.Messages.Clear()
        ' With every field valid, no field shows an error. The failed database step shows one
        ' message box, which the UI thread's dialog timer answers.
        Assert.Equal("", RegError("reader@example.cn", "pw", "pw", Function(r) r.TextBox2))
        Assert.Equal({"注册失败！"}, UiThread.Messages)
        UiThread.Run(Sub()
                         Dim reg As frmReg = RALTAREN.My.MyProject.Forms.frmReg
                         Assert.True(reg.OK.Enabled)
                         ' After the failure the test expects Close to leave the form open, with
                         ' RegBoo still False.
                         reg.Close()
                         Assert.True(reg.Visible)
                         Assert.False(RALTAREN.My.MySettings.Default.RegBoo)
                     End Sub)
    End Sub
End Class
