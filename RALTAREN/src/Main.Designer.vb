<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.Cap_Now_btn = New System.Windows.Forms.Button()
        Me.Hotkey_tip = New System.Windows.Forms.Label()
        Me.Tabctrl = New System.Windows.Forms.TabControl()
        Me.Destination_tab = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Prefix_fn_txt = New System.Windows.Forms.TextBox()
        Me.Dir_path_btn = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Dir_path_txt = New System.Windows.Forms.TextBox()
        Me.Hotkey_tab = New System.Windows.Forms.TabPage()
        Me.hotVkey_lst = New System.Windows.Forms.ComboBox()
        Me.Alt_chk = New System.Windows.Forms.CheckBox()
        Me.Shift_chk = New System.Windows.Forms.CheckBox()
        Me.Ctrl_chk = New System.Windows.Forms.CheckBox()
        Me.Format_tab = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Subfix_fn_lst = New System.Windows.Forms.ComboBox()
        Me.Area_tab = New System.Windows.Forms.TabPage()
        Me.Area_rad_3 = New System.Windows.Forms.RadioButton()
        Me.Area_rad_2 = New System.Windows.Forms.RadioButton()
        Me.Area_rad_1 = New System.Windows.Forms.RadioButton()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Save_btn = New System.Windows.Forms.Button()
        Me.Cancel_btn = New System.Windows.Forms.Button()
        Me.Hide_btn = New System.Windows.Forms.Button()
        Me.Exit_btn = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Tabctrl.SuspendLayout()
        Me.Destination_tab.SuspendLayout()
        Me.Hotkey_tab.SuspendLayout()
        Me.Format_tab.SuspendLayout()
        Me.Area_tab.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cap_Now_btn
        '
        Me.Cap_Now_btn.Location = New System.Drawing.Point(213, 330)
        Me.Cap_Now_btn.Name = "Cap_Now_btn"
        Me.Cap_Now_btn.Size = New System.Drawing.Size(83, 21)
        Me.Cap_Now_btn.TabIndex = 1
        Me.Cap_Now_btn.Text = "capture NOW"
        Me.Cap_Now_btn.UseVisualStyleBackColor = True
        '
        'Hotkey_tip
        '
        Me.Hotkey_tip.AutoSize = True
        Me.Hotkey_tip.Location = New System.Drawing.Point(80, 35)
        Me.Hotkey_tip.Name = "Hotkey_tip"
        Me.Hotkey_tip.Size = New System.Drawing.Size(0, 12)
        Me.Hotkey_tip.TabIndex = 2
        '
        'Tabctrl
        '
        Me.Tabctrl.Controls.Add(Me.Destination_tab)
        Me.Tabctrl.Controls.Add(Me.Hotkey_tab)
        Me.Tabctrl.Controls.Add(Me.Format_tab)
        Me.Tabctrl.Controls.Add(Me.Area_tab)
        Me.Tabctrl.Location = New System.Drawing.Point(2, 1)
        Me.Tabctrl.Name = "Tabctrl"
        Me.Tabctrl.SelectedIndex = 0
        Me.Tabctrl.Size = New System.Drawing.Size(350, 235)
        Me.Tabctrl.TabIndex = 3
        '
        'Destination_tab
        '
        Me.Destination_tab.Controls.Add(Me.Label2)
        Me.Destination_tab.Controls.Add(Me.Prefix_fn_txt)
        Me.Destination_tab.Controls.Add(Me.Dir_path_btn)
        Me.Destination_tab.Controls.Add(Me.Label1)
        Me.Destination_tab.Controls.Add(Me.Dir_path_txt)
        Me.Destination_tab.Location = New System.Drawing.Point(4, 22)
        Me.Destination_tab.Name = "Destination_tab"
        Me.Destination_tab.Padding = New System.Windows.Forms.Padding(3)
        Me.Destination_tab.Size = New System.Drawing.Size(342, 209)
        Me.Destination_tab.TabIndex = 0
        Me.Destination_tab.Text = "文件"
        Me.Destination_tab.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "文件名前缀："
        '
        'Prefix_fn_txt
        '
        Me.Prefix_fn_txt.Location = New System.Drawing.Point(102, 122)
        Me.Prefix_fn_txt.Name = "Prefix_fn_txt"
        Me.Prefix_fn_txt.Size = New System.Drawing.Size(127, 21)
        Me.Prefix_fn_txt.TabIndex = 3
        Me.Prefix_fn_txt.WordWrap = False
        '
        'Dir_path_btn
        '
        Me.Dir_path_btn.Location = New System.Drawing.Point(291, 71)
        Me.Dir_path_btn.Name = "Dir_path_btn"
        Me.Dir_path_btn.Size = New System.Drawing.Size(30, 18)
        Me.Dir_path_btn.TabIndex = 2
        Me.Dir_path_btn.Text = "..."
        Me.Dir_path_btn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "截图图片文件保存目录："
        '
        'Dir_path_txt
        '
        Me.Dir_path_txt.Location = New System.Drawing.Point(21, 71)
        Me.Dir_path_txt.Name = "Dir_path_txt"
        Me.Dir_path_txt.ReadOnly = True
        Me.Dir_path_txt.Size = New System.Drawing.Size(264, 21)
        Me.Dir_path_txt.TabIndex = 0
        '
        'Hotkey_tab
        '
        Me.Hotkey_tab.Controls.Add(Me.hotVkey_lst)
        Me.Hotkey_tab.Controls.Add(Me.Alt_chk)
        Me.Hotkey_tab.Controls.Add(Me.Shift_chk)
        Me.Hotkey_tab.Controls.Add(Me.Ctrl_chk)
        Me.Hotkey_tab.Location = New System.Drawing.Point(4, 22)
        Me.Hotkey_tab.Name = "Hotkey_tab"
        Me.Hotkey_tab.Padding = New System.Windows.Forms.Padding(3)
        Me.Hotkey_tab.Size = New System.Drawing.Size(342, 209)
        Me.Hotkey_tab.TabIndex = 1
        Me.Hotkey_tab.Text = "热键设置"
        Me.Hotkey_tab.UseVisualStyleBackColor = True
        '
        'hotVkey_lst
        '
        Me.hotVkey_lst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hotVkey_lst.FormattingEnabled = True
        Me.hotVkey_lst.Items.AddRange(New Object() {"G", "O", "T"})
        Me.hotVkey_lst.Location = New System.Drawing.Point(64, 102)
        Me.hotVkey_lst.Name = "hotVkey_lst"
        Me.hotVkey_lst.Size = New System.Drawing.Size(115, 20)
        Me.hotVkey_lst.TabIndex = 0
        '
        'Alt_chk
        '
        Me.Alt_chk.AutoSize = True
        Me.Alt_chk.Location = New System.Drawing.Point(64, 72)
        Me.Alt_chk.Name = "Alt_chk"
        Me.Alt_chk.Size = New System.Drawing.Size(42, 16)
        Me.Alt_chk.TabIndex = 1
        Me.Alt_chk.Text = "Alt"
        Me.Alt_chk.UseVisualStyleBackColor = True
        '
        'Shift_chk
        '
        Me.Shift_chk.AutoSize = True
        Me.Shift_chk.Location = New System.Drawing.Point(187, 72)
        Me.Shift_chk.Name = "Shift_chk"
        Me.Shift_chk.Size = New System.Drawing.Size(54, 16)
        Me.Shift_chk.TabIndex = 3
        Me.Shift_chk.Text = "Shift"
        Me.Shift_chk.UseVisualStyleBackColor = True
        '
        'Ctrl_chk
        '
        Me.Ctrl_chk.AutoSize = True
        Me.Ctrl_chk.Location = New System.Drawing.Point(125, 72)
        Me.Ctrl_chk.Name = "Ctrl_chk"
        Me.Ctrl_chk.Size = New System.Drawing.Size(48, 16)
        Me.Ctrl_chk.TabIndex = 2
        Me.Ctrl_chk.Text = "Ctrl"
        Me.Ctrl_chk.UseVisualStyleBackColor = True
        '
        'Format_tab
        '
        Me.Format_tab.Controls.Add(Me.Label5)
        Me.Format_tab.Controls.Add(Me.Subfix_fn_lst)
        Me.Format_tab.Location = New System.Drawing.Point(4, 22)
        Me.Format_tab.Name = "Format_tab"
        Me.Format_tab.Size = New System.Drawing.Size(342, 209)
        Me.Format_tab.TabIndex = 2
        Me.Format_tab.Text = "文件格式"
        Me.Format_tab.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "图片格式："
        '
        'Subfix_fn_lst
        '
        Me.Subfix_fn_lst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Subfix_fn_lst.FormattingEnabled = True
        Me.Subfix_fn_lst.Items.AddRange(New Object() {"JPEG Image (*.jpg)", "Windows Bitmap (*.bmp)", "GIF Image (*.gif)", "PNG Image (*.png)", "TIFF Image (*.tif)"})
        Me.Subfix_fn_lst.Location = New System.Drawing.Point(106, 46)
        Me.Subfix_fn_lst.Name = "Subfix_fn_lst"
        Me.Subfix_fn_lst.Size = New System.Drawing.Size(167, 20)
        Me.Subfix_fn_lst.TabIndex = 1
        '
        'Area_tab
        '
        Me.Area_tab.Controls.Add(Me.Area_rad_3)
        Me.Area_tab.Controls.Add(Me.Area_rad_2)
        Me.Area_tab.Controls.Add(Me.Area_rad_1)
        Me.Area_tab.Location = New System.Drawing.Point(4, 22)
        Me.Area_tab.Name = "Area_tab"
        Me.Area_tab.Size = New System.Drawing.Size(342, 209)
        Me.Area_tab.TabIndex = 3
        Me.Area_tab.Text = "截图范围"
        Me.Area_tab.UseVisualStyleBackColor = True
        '
        'Area_rad_3
        '
        Me.Area_rad_3.AutoSize = True
        Me.Area_rad_3.Location = New System.Drawing.Point(57, 61)
        Me.Area_rad_3.Name = "Area_rad_3"
        Me.Area_rad_3.Size = New System.Drawing.Size(95, 16)
        Me.Area_rad_3.TabIndex = 3
        Me.Area_rad_3.TabStop = True
        Me.Area_rad_3.Text = "鼠标选取区域"
        Me.Area_rad_3.UseVisualStyleBackColor = True
        '
        'Area_rad_2
        '
        Me.Area_rad_2.AutoSize = True
        Me.Area_rad_2.Location = New System.Drawing.Point(57, 40)
        Me.Area_rad_2.Name = "Area_rad_2"
        Me.Area_rad_2.Size = New System.Drawing.Size(59, 16)
        Me.Area_rad_2.TabIndex = 2
        Me.Area_rad_2.TabStop = True
        Me.Area_rad_2.Text = "全屏幕"
        Me.Area_rad_2.UseVisualStyleBackColor = True
        '
        'Area_rad_1
        '
        Me.Area_rad_1.AutoSize = True
        Me.Area_rad_1.Location = New System.Drawing.Point(57, 18)
        Me.Area_rad_1.Name = "Area_rad_1"
        Me.Area_rad_1.Size = New System.Drawing.Size(71, 16)
        Me.Area_rad_1.TabIndex = 0
        Me.Area_rad_1.TabStop = True
        Me.Area_rad_1.Text = "当前窗口"
        Me.Area_rad_1.UseVisualStyleBackColor = True
        '
        'Save_btn
        '
        Me.Save_btn.Enabled = False
        Me.Save_btn.Location = New System.Drawing.Point(205, 242)
        Me.Save_btn.Name = "Save_btn"
        Me.Save_btn.Size = New System.Drawing.Size(54, 20)
        Me.Save_btn.TabIndex = 4
        Me.Save_btn.Text = "保存"
        Me.Save_btn.UseVisualStyleBackColor = True
        '
        'Cancel_btn
        '
        Me.Cancel_btn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_btn.Location = New System.Drawing.Point(282, 242)
        Me.Cancel_btn.Name = "Cancel_btn"
        Me.Cancel_btn.Size = New System.Drawing.Size(54, 20)
        Me.Cancel_btn.TabIndex = 5
        Me.Cancel_btn.Text = "取消"
        Me.Cancel_btn.UseVisualStyleBackColor = True
        '
        'Hide_btn
        '
        Me.Hide_btn.Location = New System.Drawing.Point(85, 330)
        Me.Hide_btn.Name = "Hide_btn"
        Me.Hide_btn.Size = New System.Drawing.Size(53, 19)
        Me.Hide_btn.TabIndex = 6
        Me.Hide_btn.Text = "Hide"
        Me.Hide_btn.UseVisualStyleBackColor = True
        '
        'Exit_btn
        '
        Me.Exit_btn.Location = New System.Drawing.Point(154, 330)
        Me.Exit_btn.Name = "Exit_btn"
        Me.Exit_btn.Size = New System.Drawing.Size(53, 19)
        Me.Exit_btn.TabIndex = 7
        Me.Exit_btn.Text = "Exit"
        Me.Exit_btn.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_btn
        Me.ClientSize = New System.Drawing.Size(350, 370)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cap_Now_btn)
        Me.Controls.Add(Me.Exit_btn)
        Me.Controls.Add(Me.Hide_btn)
        Me.Controls.Add(Me.Cancel_btn)
        Me.Controls.Add(Me.Save_btn)
        Me.Controls.Add(Me.Tabctrl)
        Me.Controls.Add(Me.Hotkey_tip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "截图设置"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.Tabctrl.ResumeLayout(False)
        Me.Destination_tab.ResumeLayout(False)
        Me.Destination_tab.PerformLayout()
        Me.Hotkey_tab.ResumeLayout(False)
        Me.Hotkey_tab.PerformLayout()
        Me.Format_tab.ResumeLayout(False)
        Me.Format_tab.PerformLayout()
        Me.Area_tab.ResumeLayout(False)
        Me.Area_tab.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cap_Now_btn As System.Windows.Forms.Button
    Friend WithEvents Hotkey_tip As System.Windows.Forms.Label
    Friend WithEvents Tabctrl As System.Windows.Forms.TabControl
    Friend WithEvents Destination_tab As System.Windows.Forms.TabPage
    Friend WithEvents Hotkey_tab As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Dir_path_txt As System.Windows.Forms.TextBox
    Friend WithEvents Dir_path_btn As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Prefix_fn_txt As System.Windows.Forms.TextBox
    Friend WithEvents Save_btn As System.Windows.Forms.Button
    Friend WithEvents Cancel_btn As System.Windows.Forms.Button
    Friend WithEvents Shift_chk As System.Windows.Forms.CheckBox
    Friend WithEvents Ctrl_chk As System.Windows.Forms.CheckBox
    Friend WithEvents Alt_chk As System.Windows.Forms.CheckBox
    Friend WithEvents hotVkey_lst As System.Windows.Forms.ComboBox
    Friend WithEvents Hide_btn As System.Windows.Forms.Button
    Friend WithEvents Exit_btn As System.Windows.Forms.Button
    Friend WithEvents Format_tab As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Subfix_fn_lst As System.Windows.Forms.ComboBox
    Friend WithEvents Area_tab As System.Windows.Forms.TabPage
    Friend WithEvents Area_rad_3 As System.Windows.Forms.RadioButton
    Friend WithEvents Area_rad_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Area_rad_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
