<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnBack = New System.Windows.Forms.ToolStripButton()
        Me.btnForward = New System.Windows.Forms.ToolStripButton()
        Me.cboURL = New System.Windows.Forms.ToolStripComboBox()
        Me.btnGo = New System.Windows.Forms.ToolStripButton()
        Me.TBRool = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnNew = New System.Windows.Forms.ToolStripButton()
        Me.btnCloseTab = New System.Windows.Forms.ToolStripButton()
        Me.btnSearch = New System.Windows.Forms.ToolStripButton()
        Me.btnMusic = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCapture = New System.Windows.Forms.ToolStripButton()
        Me.btnFind = New System.Windows.Forms.ToolStripButton()
        Me.btnReg = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSec = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MusicListen1 = New RALTAREN.MusicListen()
        Me.tc1 = New FormTabs.TabControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBack, Me.btnForward, Me.cboURL, Me.btnGo, Me.TBRool, Me.ToolStripSeparator1, Me.btnNew, Me.btnCloseTab, Me.btnSearch, Me.btnMusic, Me.ToolStripSeparator2, Me.btnCapture, Me.btnFind, Me.btnReg})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1000, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'btnBack
        '
        Me.btnBack.Enabled = False
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Text = "后退"
        '
        'btnForward
        '
        Me.btnForward.Enabled = False
        Me.btnForward.Name = "btnForward"
        Me.btnForward.Text = "前进"
        '
        'cboURL
        '
        Me.cboURL.Name = "cboURL"
        Me.cboURL.Size = New System.Drawing.Size(400, 25)
        '
        'btnGo
        '
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Text = "转到"
        '
        'TBRool
        '
        Me.TBRool.Name = "TBRool"
        Me.TBRool.Text = "正在打开.."
        Me.TBRool.Visible = False
        '
        'btnNew
        '
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Text = "新标签"
        '
        'btnCloseTab
        '
        Me.btnCloseTab.Name = "btnCloseTab"
        Me.btnCloseTab.Text = "关闭标签"
        '
        'btnSearch
        '
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Text = "谷歌VS百度"
        '
        'btnMusic
        '
        Me.btnMusic.Name = "btnMusic"
        Me.btnMusic.Text = "音乐"
        '
        'btnCapture
        '
        Me.btnCapture.Name = "btnCapture"
        Me.btnCapture.Text = "截图设置"
        '
        'btnFind
        '
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Text = "查找"
        '
        'btnReg
        '
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Text = "免费注册"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.lblSec, Me.pBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 678)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 3
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSec
        '
        Me.lblSec.Name = "lblSec"
        '
        'pBar
        '
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(100, 16)
        Me.pBar.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.MusicListen1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(719, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(281, 653)
        Me.Panel1.TabIndex = 2
        '
        'MusicListen1
        '
        Me.MusicListen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MusicListen1.Location = New System.Drawing.Point(0, 0)
        Me.MusicListen1.Name = "MusicListen1"
        Me.MusicListen1.Size = New System.Drawing.Size(281, 653)
        Me.MusicListen1.TabIndex = 0
        '
        'tc1
        '
        Me.tc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc1.Location = New System.Drawing.Point(0, 25)
        Me.tc1.Name = "tc1"
        Me.tc1.Size = New System.Drawing.Size(719, 653)
        Me.tc1.TabIndex = 1
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.tc1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmMain"
        Me.Text = "天涯电梯直达浏览器"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents cboURL As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnGo As System.Windows.Forms.ToolStripButton
    Friend WithEvents TBRool As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCloseTab As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMusic As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCapture As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnReg As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSec As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MusicListen1 As RALTAREN.MusicListen
    Friend WithEvents tc1 As FormTabs.TabControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
