<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWeb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWeb))
        Me.CMSearch = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BaiduToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GoogleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.PageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.天涯站内ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.MusicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BaidumusicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.KeywordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WB = New csExWB.cEXWB
        Me.Search1 = New RALTAREN.Search
        Me.InfoBar1 = New RALTAREN.InfoBar
        Me.VsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CMSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMSearch
        '
        Me.CMSearch.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VsToolStripMenuItem, Me.AllToolStripMenuItem, Me.ToolStripSeparator1, Me.BaiduToolStripMenuItem, Me.GoogleToolStripMenuItem, Me.ToolStripSeparator4, Me.PageToolStripMenuItem, Me.天涯站内ToolStripMenuItem, Me.ToolStripSeparator2, Me.MusicToolStripMenuItem, Me.BaidumusicToolStripMenuItem, Me.ToolStripSeparator3, Me.KeywordToolStripMenuItem})
        Me.CMSearch.Name = "CMSearch"
        Me.CMSearch.Size = New System.Drawing.Size(164, 226)
        '
        'BaiduToolStripMenuItem
        '
        Me.BaiduToolStripMenuItem.Name = "BaiduToolStripMenuItem"
        Me.BaiduToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.BaiduToolStripMenuItem.Tag = "http://www.baidu.com/s?wd={searchTerms}"
        Me.BaiduToolStripMenuItem.Text = "百度搜索"
        '
        'GoogleToolStripMenuItem
        '
        Me.GoogleToolStripMenuItem.Name = "GoogleToolStripMenuItem"
        Me.GoogleToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.GoogleToolStripMenuItem.Tag = "http://www.google.com/search?q={searchTerms}&rls=com.microsoft:{language}&ie={inp" & _
            "utEncoding}&oe={outputEncoding}&startIndex={startIndex?}&startPage={startPage}"
        Me.GoogleToolStripMenuItem.Text = "Google搜索"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(160, 6)
        '
        'PageToolStripMenuItem
        '
        Me.PageToolStripMenuItem.Name = "PageToolStripMenuItem"
        Me.PageToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.PageToolStripMenuItem.Tag = "page"
        Me.PageToolStripMenuItem.Text = "本页面搜索"
        '
        '天涯站内ToolStripMenuItem
        '
        Me.天涯站内ToolStripMenuItem.Name = "天涯站内ToolStripMenuItem"
        Me.天涯站内ToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.天涯站内ToolStripMenuItem.Tag = resources.GetString("天涯站内ToolStripMenuItem.Tag")
        Me.天涯站内ToolStripMenuItem.Text = "天涯站内搜索"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(160, 6)
        '
        'MusicToolStripMenuItem
        '
        Me.MusicToolStripMenuItem.Name = "MusicToolStripMenuItem"
        Me.MusicToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.MusicToolStripMenuItem.Tag = "music"
        Me.MusicToolStripMenuItem.Text = "音乐直达搜索"
        '
        'BaidumusicToolStripMenuItem
        '
        Me.BaidumusicToolStripMenuItem.Name = "BaidumusicToolStripMenuItem"
        Me.BaidumusicToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.BaidumusicToolStripMenuItem.Tag = "http://mp3.baidu.com/m?f=ms&rn=&tn=baidump3&ct=134217728&word={searchTerms}&lm=-1" & _
            ""
        Me.BaidumusicToolStripMenuItem.Text = "百度音乐搜索"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(160, 6)
        '
        'KeywordToolStripMenuItem
        '
        Me.KeywordToolStripMenuItem.Enabled = False
        Me.KeywordToolStripMenuItem.Image = CType(resources.GetObject("KeywordToolStripMenuItem.Image"), System.Drawing.Image)
        Me.KeywordToolStripMenuItem.Name = "KeywordToolStripMenuItem"
        Me.KeywordToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.KeywordToolStripMenuItem.Text = "keyword"
        '
        'WB
        '
        Me.WB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WB.Location = New System.Drawing.Point(0, 99)
        Me.WB.LocationUrl = "about:blank"
        Me.WB.Name = "WB"
        Me.WB.OffLine = False
        Me.WB.RegisterAsBrowser = False
        Me.WB.RegisterAsDropTarget = False
        Me.WB.RegisterForInternalDragDrop = True
        Me.WB.SendSourceOnDocumentCompleteWBEx = False
        Me.WB.Silent = False
        Me.WB.Size = New System.Drawing.Size(682, 304)
        Me.WB.TabIndex = 6
        Me.WB.Text = "cEXWB1"
        Me.WB.TextSize = IfacesEnumsStructsClasses.TextSizeWB.Medium
        Me.WB.UseWaitCursor = True
        Me.WB.WBDOCDOWNLOADCTLFLAG = 112
        Me.WB.WBDOCHOSTUIDBLCLK = IfacesEnumsStructsClasses.DOCHOSTUIDBLCLK.DOCHOSTUIDBLCLK_DEFAULT
        Me.WB.WBDOCHOSTUIFLAG = 262276
        '
        'Search1
        '
        Me.Search1.BackColor = System.Drawing.Color.White
        Me.Search1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Search1.Location = New System.Drawing.Point(0, 19)
        Me.Search1.Name = "Search1"
        Me.Search1.Size = New System.Drawing.Size(682, 80)
        Me.Search1.TabIndex = 1
        Me.Search1.Visible = False
        '
        'InfoBar1
        '
        Me.InfoBar1.BackColor = System.Drawing.SystemColors.Info
        Me.InfoBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.InfoBar1.Link1Tag = ""
        Me.InfoBar1.Link1Text = "只看作者"
        Me.InfoBar1.Link1Visual = False
        Me.InfoBar1.Link2Tag = ""
        Me.InfoBar1.Link2Text = "只看作者"
        Me.InfoBar1.Link2Visual = False
        Me.InfoBar1.Link3Tag = ""
        Me.InfoBar1.Link3Text = "只看作者"
        Me.InfoBar1.Link3Visual = False
        Me.InfoBar1.Location = New System.Drawing.Point(0, 0)
        Me.InfoBar1.Name = "InfoBar1"
        Me.InfoBar1.PlaySound = False
        Me.InfoBar1.Size = New System.Drawing.Size(682, 19)
        Me.InfoBar1.TabIndex = 0
        Me.InfoBar1.Visible = False
        '
        'VsToolStripMenuItem
        '
        Me.VsToolStripMenuItem.Name = "VsToolStripMenuItem"
        Me.VsToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.VsToolStripMenuItem.Tag = "vs"
        Me.VsToolStripMenuItem.Text = "谷歌VS百度搜索"
        '
        'AllToolStripMenuItem
        '
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        Me.AllToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AllToolStripMenuItem.Tag = "all"
        Me.AllToolStripMenuItem.Text = "全部搜索引擎"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(160, 6)
        '
        'frmWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 403)
        Me.Controls.Add(Me.WB)
        Me.Controls.Add(Me.Search1)
        Me.Controls.Add(Me.InfoBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWeb"
        Me.Text = "正在打开..."
        Me.CMSearch.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InfoBar1 As RALTAREN.InfoBar
    Friend WithEvents CMSearch As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BaiduToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoogleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 天涯站内ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MusicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaidumusicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KeywordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Search1 As RALTAREN.Search
    Friend WithEvents WB As csExWB.cEXWB
    Friend WithEvents VsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
End Class
