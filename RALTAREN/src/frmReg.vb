''' <summary>
''' Registers a new account in the TUser table. OK validates the inputs, looks up the trimmed
''' account text, and if no row matches, inserts a row with a hashed password and records the
''' registration in My.Settings. Load must fill the shared parameter array before OK can query with
''' it. While My.Settings.RegBoo is False, FormClosing cancels every close, so a successful
''' registration sets RegBoo before calling Me.Close.
''' </summary>
Public Class frmReg
    ''' <summary>
    ''' Connection parameters passed to both DBBase.AppDB calls; Load clears entries 0 and 1 and
    ''' sets entry 2.
    ''' </summary>
    Dim sysParamsReg() As String = {"S0001", "admin", "", "\\192.168.1.160\", "GB", "HSS01", "0", ""}
    ''' <summary>
    ''' Set True only after the insert succeeds, so code holding the form can read the result after
    ''' it closes.
    ''' </summary>
    Public booOK As Boolean = False
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If TextBox1.Text.Trim = "" Then
            ErrorProvider1.SetError(TextBox1, "账户不能为空！")
            TextBox1.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If
        If TextBox2.Text.Trim = "" Then
            ErrorProvider1.SetError(TextBox2, "密码不能为空！")
            TextBox2.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        ' IndexOf returns -1 when there is no "@" and 0 when it comes first, so both fail; "a@b"
        ' gives 1 and passes.
        If TextBox1.Text.IndexOf("@") < 1 Then
            ErrorProvider1.SetError(TextBox1, "邮件地址格式不正确！")
            TextBox1.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        If TextBox2.Text <> TextBox3.Text Then
            ErrorProvider1.SetError(TextBox2, "2次密码不相同！")
            TextBox2.Focus()
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        Try
            ' The button is disabled and DoEvents repaints it before the blocking database calls,
            ' so a second click cannot start another registration.
            OK.Enabled = False
            OK.Text = "请稍候.."
            Application.DoEvents()
            ' Doubling single quotes turns O'Neil into O''Neil, keeping the text inside the SQL
            ' literal.
            Dim mySequel As String = "SELECT UserID FROM TUser WHERE (UserID = '" & TextBox1.Text.Trim.Replace("'", "''") & "')"
            Dim ds As DataSet = DBBase.AppDB.getDataSet(sysParamsReg, mySequel)
            If ds.Tables(0).Rows.Count > 0 Then
                MsgBox("邮件地址已经存在，请更换名称再试！", MsgBoxStyle.Information, "系统提示")
                OK.Enabled = True
                OK.Text = "确定"
                Exit Sub
            End If
            ' Each entry is "field〓value"; UserName, UserBook and UserID all get the trimmed
            ' account text.
            Dim fldAdds() As String = {"UserName〓" & TextBox1.Text.Trim, _
                                       "UserPwd〓" & getHashText(TextBox2.Text), _
                                       "UserBook〓" & TextBox1.Text.Trim, _
                                       "UserID〓" & TextBox1.Text.Trim, _
                                       "UserContact〓" & TextBox6.Text.Trim, _
                                       "UserTel〓" & TextBox4.Text.Trim, _
                                       "UserAdd〓" & TextBox5.Text.Trim, _
                                       "UserRemark〓R"}

            DBBase.AppDB.AddNew(sysParamsReg, "TUser", "UserID", fldAdds, True)
            My.Settings.RegName = TextBox1.Text.Trim
            My.Settings.RegBoo = True
            booOK = True
            MsgBox("注册成功,请记住您的用户名和密码！", MsgBoxStyle.Information, "系统提示")
            Me.Close()
        Catch ex As Exception
            ' Any failure in the lookup or insert ends here and re-enables the button so the user
            ' can retry.
            MsgBox("注册失败！", MsgBoxStyle.Information, "系统提示")
            OK.Enabled = True
            OK.Text = "确定"
        End Try


    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

    End Sub

    Private Sub frmReg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If My.Settings.RegBoo = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub frmReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sysParamsReg(0) = ""
        sysParamsReg(1) = ""
        ' Every "123456" in the decrypted string is replaced by Label8.Tag's text, so that Tag
        ' must not be Nothing.
        sysParamsReg(2) = DecryptContent(My.Settings.ConnectString, "<decrypt-key>").Replace("123456", Label8.Tag.ToString)
    End Sub
End Class
