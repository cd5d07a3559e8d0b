<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReg
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReg))
        Me.PanelDegradado1 = New RALTAREN.PanelDegradado
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Cancel = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PanelDegradado1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelDegradado1
        '
        Me.PanelDegradado1.Color1 = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelDegradado1.Color2 = System.Drawing.Color.White
        Me.PanelDegradado1.Controls.Add(Me.Label13)
        Me.PanelDegradado1.Controls.Add(Me.Label12)
        Me.PanelDegradado1.Controls.Add(Me.Label11)
        Me.PanelDegradado1.Controls.Add(Me.Label10)
        Me.PanelDegradado1.Controls.Add(Me.Label9)
        Me.PanelDegradado1.Controls.Add(Me.Label8)
        Me.PanelDegradado1.Controls.Add(Me.Label7)
        Me.PanelDegradado1.Controls.Add(Me.TextBox6)
        Me.PanelDegradado1.Controls.Add(Me.Label6)
        Me.PanelDegradado1.Controls.Add(Me.TextBox5)
        Me.PanelDegradado1.Controls.Add(Me.Label5)
        Me.PanelDegradado1.Controls.Add(Me.TextBox4)
        Me.PanelDegradado1.Controls.Add(Me.Label2)
        Me.PanelDegradado1.Controls.Add(Me.TextBox1)
        Me.PanelDegradado1.Controls.Add(Me.Label1)
        Me.PanelDegradado1.Controls.Add(Me.TextBox3)
        Me.PanelDegradado1.Controls.Add(Me.Label4)
        Me.PanelDegradado1.Controls.Add(Me.TextBox2)
        Me.PanelDegradado1.Controls.Add(Me.Label3)
        Me.PanelDegradado1.Controls.Add(Me.Cancel)
        Me.PanelDegradado1.Controls.Add(Me.OK)
        Me.PanelDegradado1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDegradado1.Location = New System.Drawing.Point(0, 0)
        Me.PanelDegradado1.Mode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PanelDegradado1.Name = "PanelDegradado1"
        Me.PanelDegradado1.Size = New System.Drawing.Size(340, 419)
        Me.PanelDegradado1.Style = RALTAREN.PanelDegradado.eStyles.Custom
        Me.PanelDegradado1.TabIndex = 0
        Me.PanelDegradado1.Text = "PanelDegradado"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(304, 194)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(11, 12)
        Me.Label13.TabIndex = 251
        Me.Label13.Text = "*"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(304, 158)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(11, 12)
        Me.Label12.TabIndex = 250
        Me.Label12.Text = "*"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(304, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(11, 12)
        Me.Label11.TabIndex = 249
        Me.Label11.Text = "*"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(26, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 248
        Me.Label10.Text = "基本信息："
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Silver
        Me.Label9.Location = New System.Drawing.Point(89, 95)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(205, 1)
        Me.Label9.TabIndex = 247
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(26, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(273, 44)
        Me.Label8.TabIndex = 246
        Me.Label8.Tag = "<db-password>"
        Me.Label8.Text = "为了我们更好地为您服务，同时向您提供更多的在线数据（如：网上记账、网上书签等）的服务，请您注册：" & _
            ""
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Silver
        Me.Label7.Location = New System.Drawing.Point(91, 231)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(205, 1)
        Me.Label7.TabIndex = 245
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(90, 252)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(208, 21)
        Me.TextBox6.TabIndex = 244
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(25, 255)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 243
        Me.Label6.Text = "用户名称："
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(90, 320)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(208, 21)
        Me.TextBox5.TabIndex = 242
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(26, 323)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 12)
        Me.Label5.TabIndex = 241
        Me.Label5.Text = "MSN或QQ号："
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(91, 286)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(208, 21)
        Me.TextBox4.TabIndex = 240
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(26, 289)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 239
        Me.Label2.Text = "所在城市："
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(90, 119)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(208, 21)
        Me.TextBox1.TabIndex = 238
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(25, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 30)
        Me.Label1.TabIndex = 237
        Me.Label1.Text = "邮件地址：(帐户名)"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(90, 191)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox3.Size = New System.Drawing.Size(208, 21)
        Me.TextBox3.TabIndex = 236
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(25, 194)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 235
        Me.Label4.Text = "确认密码："
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(90, 155)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox2.Size = New System.Drawing.Size(208, 21)
        Me.TextBox2.TabIndex = 234
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(25, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 233
        Me.Label3.Text = "密码："
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(204, 372)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 23)
        Me.Cancel.TabIndex = 232
        Me.Cancel.Text = "取消"
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(104, 372)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 23)
        Me.OK.TabIndex = 231
        Me.OK.Text = "确定"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'frmReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 419)
        Me.Controls.Add(Me.PanelDegradado1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReg"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "免费注册"
        Me.PanelDegradado1.ResumeLayout(False)
        Me.PanelDegradado1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelDegradado1 As RALTAREN.PanelDegradado
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
