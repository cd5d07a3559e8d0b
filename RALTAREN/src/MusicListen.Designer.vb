<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MusicListen
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MusicListen))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.PanelPlay = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.PanelLrc = New System.Windows.Forms.Panel
        Me.l9 = New System.Windows.Forms.Label
        Me.l8 = New System.Windows.Forms.Label
        Me.l7 = New System.Windows.Forms.Label
        Me.l6 = New System.Windows.Forms.Label
        Me.l5 = New System.Windows.Forms.Label
        Me.l4 = New System.Windows.Forms.Label
        Me.l3 = New System.Windows.Forms.Label
        Me.l2 = New System.Windows.Forms.Label
        Me.l1 = New System.Windows.Forms.Label
        Me.MP = New AxWMPLib.AxWindowsMediaPlayer
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.progress = New System.Windows.Forms.ProgressBar
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.DVList = New System.Windows.Forms.DataGridView
        Me.ListCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ListName = New System.Windows.Forms.DataGridViewLinkColumn
        Me.ListTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ListStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ListLocal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ListRemote = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ListFormat = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ListLrc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ListID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.downloader = New Downloader.Core.Downloader
        Me.myerror = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PanelPlay.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PanelLrc.SuspendLayout()
        CType(Me.MP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.DVList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myerror, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelPlay
        '
        Me.PanelPlay.BackColor = System.Drawing.Color.Transparent
        Me.PanelPlay.Controls.Add(Me.Panel5)
        Me.PanelPlay.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelPlay.Location = New System.Drawing.Point(0, 0)
        Me.PanelPlay.Name = "PanelPlay"
        Me.PanelPlay.Size = New System.Drawing.Size(281, 225)
        Me.PanelPlay.TabIndex = 9
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.Controls.Add(Me.PanelLrc)
        Me.Panel5.Controls.Add(Me.MP)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Location = New System.Drawing.Point(5, 4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(270, 217)
        Me.Panel5.TabIndex = 8
        '
        'PanelLrc
        '
        Me.PanelLrc.BackColor = System.Drawing.Color.Transparent
        Me.PanelLrc.BackgroundImage = CType(resources.GetObject("PanelLrc.BackgroundImage"), System.Drawing.Image)
        Me.PanelLrc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelLrc.Controls.Add(Me.l9)
        Me.PanelLrc.Controls.Add(Me.l8)
        Me.PanelLrc.Controls.Add(Me.l7)
        Me.PanelLrc.Controls.Add(Me.l6)
        Me.PanelLrc.Controls.Add(Me.l5)
        Me.PanelLrc.Controls.Add(Me.l4)
        Me.PanelLrc.Controls.Add(Me.l3)
        Me.PanelLrc.Controls.Add(Me.l2)
        Me.PanelLrc.Controls.Add(Me.l1)
        Me.PanelLrc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLrc.Location = New System.Drawing.Point(0, 79)
        Me.PanelLrc.Name = "PanelLrc"
        Me.PanelLrc.Size = New System.Drawing.Size(270, 138)
        Me.PanelLrc.TabIndex = 9
        '
        'l9
        '
        Me.l9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l9.BackColor = System.Drawing.Color.Transparent
        Me.l9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.l9.Location = New System.Drawing.Point(3, 125)
        Me.l9.Name = "l9"
        Me.l9.Size = New System.Drawing.Size(264, 15)
        Me.l9.TabIndex = 8
        Me.l9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l8
        '
        Me.l8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l8.BackColor = System.Drawing.Color.Transparent
        Me.l8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.l8.Location = New System.Drawing.Point(3, 110)
        Me.l8.Name = "l8"
        Me.l8.Size = New System.Drawing.Size(264, 15)
        Me.l8.TabIndex = 7
        Me.l8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l7
        '
        Me.l7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l7.BackColor = System.Drawing.Color.Transparent
        Me.l7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.l7.Location = New System.Drawing.Point(3, 95)
        Me.l7.Name = "l7"
        Me.l7.Size = New System.Drawing.Size(264, 15)
        Me.l7.TabIndex = 6
        Me.l7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l6
        '
        Me.l6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l6.BackColor = System.Drawing.Color.Transparent
        Me.l6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.l6.Location = New System.Drawing.Point(3, 80)
        Me.l6.Name = "l6"
        Me.l6.Size = New System.Drawing.Size(264, 15)
        Me.l6.TabIndex = 5
        Me.l6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l5
        '
        Me.l5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l5.BackColor = System.Drawing.Color.Transparent
        Me.l5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.l5.Location = New System.Drawing.Point(3, 65)
        Me.l5.Name = "l5"
        Me.l5.Size = New System.Drawing.Size(264, 15)
        Me.l5.TabIndex = 4
        Me.l5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l4
        '
        Me.l4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l4.BackColor = System.Drawing.Color.Transparent
        Me.l4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.l4.ForeColor = System.Drawing.Color.DarkOrange
        Me.l4.Location = New System.Drawing.Point(3, 50)
        Me.l4.Name = "l4"
        Me.l4.Size = New System.Drawing.Size(264, 17)
        Me.l4.TabIndex = 3
        Me.l4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l3
        '
        Me.l3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l3.BackColor = System.Drawing.Color.Transparent
        Me.l3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.l3.Location = New System.Drawing.Point(3, 35)
        Me.l3.Name = "l3"
        Me.l3.Size = New System.Drawing.Size(264, 15)
        Me.l3.TabIndex = 2
        Me.l3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l2
        '
        Me.l2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l2.BackColor = System.Drawing.Color.Transparent
        Me.l2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.l2.Location = New System.Drawing.Point(3, 20)
        Me.l2.Name = "l2"
        Me.l2.Size = New System.Drawing.Size(264, 15)
        Me.l2.TabIndex = 1
        Me.l2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l1
        '
        Me.l1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l1.BackColor = System.Drawing.Color.Transparent
        Me.l1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.l1.Location = New System.Drawing.Point(3, 5)
        Me.l1.Name = "l1"
        Me.l1.Size = New System.Drawing.Size(264, 15)
        Me.l1.TabIndex = 0
        Me.l1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MP
        '
        Me.MP.Dock = System.Windows.Forms.DockStyle.Top
        Me.MP.Enabled = True
        Me.MP.Location = New System.Drawing.Point(0, 14)
        Me.MP.Name = "MP"
        Me.MP.OcxState = CType(resources.GetObject("MP.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MP.Size = New System.Drawing.Size(270, 65)
        Me.MP.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Teal
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(270, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "音乐直达搜索"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.LinkLabel2)
        Me.Panel7.Controls.Add(Me.RadioButton2)
        Me.Panel7.Controls.Add(Me.RadioButton1)
        Me.Panel7.Controls.Add(Me.LinkLabel3)
        Me.Panel7.Controls.Add(Me.LinkLabel1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel7.Location = New System.Drawing.Point(0, 482)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(281, 24)
        Me.Panel7.TabIndex = 10
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("新宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkLabel2.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.LinkLabel2.Location = New System.Drawing.Point(130, 6)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(53, 12)
        Me.LinkLabel2.TabIndex = 7
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "下载目录"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("新宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButton2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.RadioButton2.Location = New System.Drawing.Point(50, 5)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton2.TabIndex = 6
        Me.RadioButton2.Text = "随机"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("新宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.RadioButton1.Location = New System.Drawing.Point(4, 5)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton1.TabIndex = 5
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "顺序"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Font = New System.Drawing.Font("新宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkLabel3.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.LinkLabel3.Location = New System.Drawing.Point(98, 6)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(29, 12)
        Me.LinkLabel3.TabIndex = 3
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "删除"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("新宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Red
        Me.LinkLabel1.Location = New System.Drawing.Point(10, 7)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(29, 12)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "播放"
        Me.LinkLabel1.Visible = False
        '
        'progress
        '
        Me.progress.Location = New System.Drawing.Point(77, 187)
        Me.progress.Name = "progress"
        Me.progress.Size = New System.Drawing.Size(127, 10)
        Me.progress.TabIndex = 27
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Panel6)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 225)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(281, 257)
        Me.Panel9.TabIndex = 19
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.Controls.Add(Me.DVList)
        Me.Panel6.Controls.Add(Me.progress)
        Me.Panel6.Location = New System.Drawing.Point(5, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(270, 254)
        Me.Panel6.TabIndex = 0
        '
        'DVList
        '
        Me.DVList.AllowUserToAddRows = False
        Me.DVList.AllowUserToResizeColumns = False
        Me.DVList.AllowUserToResizeRows = False
        Me.DVList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DVList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DVList.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        Me.DVList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("微软雅黑", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(146, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DVList.ColumnHeadersHeight = 21
        Me.DVList.ColumnHeadersVisible = False
        Me.DVList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ListCheck, Me.ListName, Me.ListTime, Me.ListStatus, Me.ListLocal, Me.ListRemote, Me.ListFormat, Me.ListLrc, Me.ListID})
        Me.DVList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DVList.EnableHeadersVisualStyles = False
        Me.DVList.GridColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.DVList.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DVList.Location = New System.Drawing.Point(0, 0)
        Me.DVList.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DVList.MultiSelect = False
        Me.DVList.Name = "DVList"
        Me.DVList.ReadOnly = True
        Me.DVList.RowHeadersVisible = False
        DataGridViewCellStyle2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVList.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DVList.RowTemplate.Height = 23
        Me.DVList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DVList.Size = New System.Drawing.Size(270, 254)
        Me.DVList.StandardTab = True
        Me.DVList.TabIndex = 18
        '
        'ListCheck
        '
        Me.ListCheck.HeaderText = ""
        Me.ListCheck.Name = "ListCheck"
        Me.ListCheck.ReadOnly = True
        '
        'ListName
        '
        Me.ListName.HeaderText = "名称"
        Me.ListName.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.ListName.Name = "ListName"
        Me.ListName.ReadOnly = True
        Me.ListName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ListName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ListTime
        '
        Me.ListTime.HeaderText = "时间"
        Me.ListTime.Name = "ListTime"
        Me.ListTime.ReadOnly = True
        Me.ListTime.Visible = False
        '
        'ListStatus
        '
        Me.ListStatus.HeaderText = "状态"
        Me.ListStatus.Name = "ListStatus"
        Me.ListStatus.ReadOnly = True
        Me.ListStatus.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'ListLocal
        '
        Me.ListLocal.HeaderText = "本地"
        Me.ListLocal.Name = "ListLocal"
        Me.ListLocal.ReadOnly = True
        Me.ListLocal.Visible = False
        '
        'ListRemote
        '
        Me.ListRemote.HeaderText = "远程"
        Me.ListRemote.Name = "ListRemote"
        Me.ListRemote.ReadOnly = True
        Me.ListRemote.Visible = False
        '
        'ListFormat
        '
        Me.ListFormat.HeaderText = "格式"
        Me.ListFormat.Name = "ListFormat"
        Me.ListFormat.ReadOnly = True
        Me.ListFormat.Visible = False
        '
        'ListLrc
        '
        Me.ListLrc.HeaderText = "歌词"
        Me.ListLrc.Name = "ListLrc"
        Me.ListLrc.ReadOnly = True
        Me.ListLrc.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ListLrc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ListLrc.Visible = False
        '
        'ListID
        '
        Me.ListID.HeaderText = "ListID"
        Me.ListID.Name = "ListID"
        Me.ListID.ReadOnly = True
        Me.ListID.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 333
        '
        'downloader
        '
        Me.downloader.DownloadPath = Nothing
        Me.downloader.FileURL = Nothing
        Me.downloader.LoginPassword = Nothing
        Me.downloader.LoginUsername = Nothing
        Me.downloader.ProxyURL = Nothing
        '
        'myerror
        '
        Me.myerror.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.myerror.ContainerControl = Me
        '
        'MusicListen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.PanelPlay)
        Me.Name = "MusicListen"
        Me.Size = New System.Drawing.Size(281, 506)
        Me.PanelPlay.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.PanelLrc.ResumeLayout(False)
        CType(Me.MP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        CType(Me.DVList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myerror, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelPlay As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents PanelLrc As System.Windows.Forms.Panel
    Friend WithEvents l9 As System.Windows.Forms.Label
    Friend WithEvents l8 As System.Windows.Forms.Label
    Friend WithEvents l7 As System.Windows.Forms.Label
    Friend WithEvents l6 As System.Windows.Forms.Label
    Friend WithEvents l5 As System.Windows.Forms.Label
    Friend WithEvents l4 As System.Windows.Forms.Label
    Friend WithEvents l3 As System.Windows.Forms.Label
    Friend WithEvents l2 As System.Windows.Forms.Label
    Friend WithEvents l1 As System.Windows.Forms.Label
    Public WithEvents MP As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents DVList As System.Windows.Forms.DataGridView
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents downloader As Downloader.Core.Downloader
    Private WithEvents myerror As System.Windows.Forms.ErrorProvider
    Private WithEvents progress As System.Windows.Forms.ProgressBar
    Friend WithEvents ListCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ListName As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents ListTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListLocal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListRemote As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListFormat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListLrc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel

End Class
