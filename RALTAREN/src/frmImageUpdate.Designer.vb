<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageUpdate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageUpdate))
        Me.ImageControl1 = New CSI_ImageControl.ImageControl
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.WB = New exBrowser
        Me.PanelDegradado2 = New PanelDegradado
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelDegradado1 = New PanelDegradado
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PanelDegradado2.SuspendLayout()
        Me.PanelDegradado1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageControl1
        '
        Me.ImageControl1.BackColor = System.Drawing.Color.White
        Me.ImageControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageControl1.Image = Nothing
        Me.ImageControl1.initialimage = Nothing
        Me.ImageControl1.Location = New System.Drawing.Point(0, 27)
        Me.ImageControl1.Name = "ImageControl1"
        Me.ImageControl1.Origin = New System.Drawing.Point(0, 0)
        Me.ImageControl1.PanButton = System.Windows.Forms.MouseButtons.Left
        Me.ImageControl1.PanMode = True
        Me.ImageControl1.ScrollbarsVisible = True
        Me.ImageControl1.Size = New System.Drawing.Size(770, 228)
        Me.ImageControl1.StretchImageToFit = False
        Me.ImageControl1.TabIndex = 116
        Me.ImageControl1.ZoomFactor = 1.0R
        Me.ImageControl1.ZoomOnMouseWheel = True
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Timer1
        '
        '
        'WB
        '
        Me.WB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WB.Location = New System.Drawing.Point(0, 0)
        Me.WB.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WB.Name = "WB"
        Me.WB.ScriptErrorsSuppressed = True
        Me.WB.Size = New System.Drawing.Size(770, 433)
        Me.WB.TabIndex = 117
        '
        'PanelDegradado2
        '
        Me.PanelDegradado2.Color1 = System.Drawing.SystemColors.Control
        Me.PanelDegradado2.Color2 = System.Drawing.SystemColors.Control
        Me.PanelDegradado2.Controls.Add(Me.LinkLabel4)
        Me.PanelDegradado2.Controls.Add(Me.TextBox4)
        Me.PanelDegradado2.Controls.Add(Me.Label4)
        Me.PanelDegradado2.Controls.Add(Me.LinkLabel3)
        Me.PanelDegradado2.Controls.Add(Me.TextBox3)
        Me.PanelDegradado2.Controls.Add(Me.Label3)
        Me.PanelDegradado2.Controls.Add(Me.LinkLabel2)
        Me.PanelDegradado2.Controls.Add(Me.TextBox2)
        Me.PanelDegradado2.Controls.Add(Me.Label2)
        Me.PanelDegradado2.Controls.Add(Me.LinkLabel1)
        Me.PanelDegradado2.Controls.Add(Me.TextBox1)
        Me.PanelDegradado2.Controls.Add(Me.Label1)
        Me.PanelDegradado2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDegradado2.Location = New System.Drawing.Point(0, 255)
        Me.PanelDegradado2.Mode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.PanelDegradado2.Name = "PanelDegradado2"
        Me.PanelDegradado2.Size = New System.Drawing.Size(770, 178)
        Me.PanelDegradado2.Style = PanelDegradado.eStyles.Custom
        Me.PanelDegradado2.TabIndex = 1
        Me.PanelDegradado2.Text = "PanelDegradado"
        Me.PanelDegradado2.Visible = False
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel4.Location = New System.Drawing.Point(699, 147)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(53, 12)
        Me.LinkLabel4.TabIndex = 25
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "复制链接"
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.Location = New System.Drawing.Point(10, 144)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(676, 21)
        Me.TextBox4.TabIndex = 24
        Me.TextBox4.Tag = "[img]$URL[/img] "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(10, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(185, 12)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "可以在大部分论坛中使用，原图。"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.Location = New System.Drawing.Point(701, 108)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(53, 12)
        Me.LinkLabel3.TabIndex = 22
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "复制链接"
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.Location = New System.Drawing.Point(12, 105)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(674, 21)
        Me.TextBox3.TabIndex = 21
        Me.TextBox3.Tag = "[url=http://www.dalvirio.com][img]$URL[/img][/url]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(221, 12)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "可以在大部分论坛中使用，原图带链接。"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Location = New System.Drawing.Point(701, 68)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(53, 12)
        Me.LinkLabel2.TabIndex = 19
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "复制链接"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(12, 65)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(674, 21)
        Me.TextBox2.TabIndex = 18
        Me.TextBox2.Tag = "<a href=""http://www.dalvirio.com""><img src=""$URL"" alt=""天涯电梯直达浏览器"" /></a>"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(257, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "可以嵌入到BLOG中使用，并可以点击查看全图。"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(701, 28)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(53, 12)
        Me.LinkLabel1.TabIndex = 16
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "复制链接"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(12, 25)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(674, 21)
        Me.TextBox1.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(527, 12)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "图片上传后的地址，可以粘贴到天涯论坛(或MSN、QQ、邮件)写贴或回复时作为图片链接直接使用！"
        '
        'PanelDegradado1
        '
        Me.PanelDegradado1.Color1 = System.Drawing.Color.White
        Me.PanelDegradado1.Color2 = System.Drawing.Color.White
        Me.PanelDegradado1.Controls.Add(Me.LinkLabel5)
        Me.PanelDegradado1.Controls.Add(Me.Label5)
        Me.PanelDegradado1.Controls.Add(Me.PictureBox1)
        Me.PanelDegradado1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDegradado1.Location = New System.Drawing.Point(0, 0)
        Me.PanelDegradado1.Mode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PanelDegradado1.Name = "PanelDegradado1"
        Me.PanelDegradado1.Size = New System.Drawing.Size(770, 27)
        Me.PanelDegradado1.Style = PanelDegradado.eStyles.Custom
        Me.PanelDegradado1.TabIndex = 0
        Me.PanelDegradado1.Text = "PanelDegradado"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel5.Enabled = False
        Me.LinkLabel5.Image = CType(resources.GetObject("LinkLabel5.Image"), System.Drawing.Image)
        Me.LinkLabel5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel5.Location = New System.Drawing.Point(12, 8)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(113, 12)
        Me.LinkLabel5.TabIndex = 6
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Tag = "0"
        Me.LinkLabel5.Text = "     上传准备中..."
        Me.LinkLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(604, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(161, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "截屏快捷键：Ctrl + Alt + G"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(140, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 13)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'frmImageUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 433)
        Me.Controls.Add(Me.ImageControl1)
        Me.Controls.Add(Me.PanelDegradado2)
        Me.Controls.Add(Me.PanelDegradado1)
        Me.Controls.Add(Me.WB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImageUpdate"
        Me.Text = "截图成功，支持自动上传"
        Me.PanelDegradado2.ResumeLayout(False)
        Me.PanelDegradado2.PerformLayout()
        Me.PanelDegradado1.ResumeLayout(False)
        Me.PanelDegradado1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelDegradado1 As RALTAREN.PanelDegradado
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelDegradado2 As RALTAREN.PanelDegradado
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageControl1 As CSI_ImageControl.ImageControl
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents WB As exBrowser
End Class
