<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFind
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.chkWholeWord = New System.Windows.Forms.CheckBox()
        Me.chkMatchCase = New System.Windows.Forms.CheckBox()
        Me.chkHighlightAll = New System.Windows.Forms.CheckBox()
        Me.cboColor = New System.Windows.Forms.ComboBox()
        Me.radUp = New System.Windows.Forms.RadioButton()
        Me.radDown = New System.Windows.Forms.RadioButton()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "查找内容："
        '
        'txtFind
        '
        Me.txtFind.Location = New System.Drawing.Point(80, 12)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(200, 21)
        Me.txtFind.TabIndex = 0
        '
        'chkWholeWord
        '
        Me.chkWholeWord.AutoSize = True
        Me.chkWholeWord.Location = New System.Drawing.Point(12, 45)
        Me.chkWholeWord.Name = "chkWholeWord"
        Me.chkWholeWord.TabIndex = 1
        Me.chkWholeWord.Text = "全字匹配"
        '
        'chkMatchCase
        '
        Me.chkMatchCase.AutoSize = True
        Me.chkMatchCase.Location = New System.Drawing.Point(12, 70)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.TabIndex = 2
        Me.chkMatchCase.Text = "区分大小写"
        '
        'chkHighlightAll
        '
        Me.chkHighlightAll.AutoSize = True
        Me.chkHighlightAll.Location = New System.Drawing.Point(12, 95)
        Me.chkHighlightAll.Name = "chkHighlightAll"
        Me.chkHighlightAll.TabIndex = 3
        Me.chkHighlightAll.Text = "全部突出显示"
        '
        'cboColor
        '
        Me.cboColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColor.Items.AddRange(New Object() {"Yellow", "Cyan", "Lime", "Pink"})
        Me.cboColor.Location = New System.Drawing.Point(120, 92)
        Me.cboColor.Name = "cboColor"
        Me.cboColor.Size = New System.Drawing.Size(80, 20)
        Me.cboColor.TabIndex = 4
        '
        'radUp
        '
        Me.radUp.Location = New System.Drawing.Point(140, 45)
        Me.radUp.Name = "radUp"
        Me.radUp.Size = New System.Drawing.Size(55, 17)
        Me.radUp.TabIndex = 5
        Me.radUp.Text = "向上"
        '
        'radDown
        '
        Me.radDown.Checked = True
        Me.radDown.Location = New System.Drawing.Point(200, 45)
        Me.radDown.Name = "radDown"
        Me.radDown.Size = New System.Drawing.Size(55, 17)
        Me.radDown.TabIndex = 6
        Me.radDown.TabStop = True
        Me.radDown.Text = "向下"
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(290, 10)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(90, 23)
        Me.btnFind.TabIndex = 7
        Me.btnFind.Text = "查找下一个"
        '
        'frmFind
        '
        Me.AcceptButton = Me.btnFind
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 125)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFind)
        Me.Controls.Add(Me.chkWholeWord)
        Me.Controls.Add(Me.chkMatchCase)
        Me.Controls.Add(Me.chkHighlightAll)
        Me.Controls.Add(Me.cboColor)
        Me.Controls.Add(Me.radUp)
        Me.Controls.Add(Me.radDown)
        Me.Controls.Add(Me.btnFind)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmFind"
        Me.ShowInTaskbar = False
        Me.Text = "查找"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents chkWholeWord As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents chkHighlightAll As System.Windows.Forms.CheckBox
    Friend WithEvents cboColor As System.Windows.Forms.ComboBox
    Friend WithEvents radUp As System.Windows.Forms.RadioButton
    Friend WithEvents radDown As System.Windows.Forms.RadioButton
    Friend WithEvents btnFind As System.Windows.Forms.Button
End Class
