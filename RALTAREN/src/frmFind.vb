''' <summary>
''' The find-in-page window. It holds the six inputs of a FindInPage handler and calls the one the
''' main window hands it.
''' </summary>
Public Class frmFind
    Public FindHandler As FindInPage

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If FindHandler Is Nothing OrElse txtFind.Text = "" Then Exit Sub
        FindHandler(txtFind.Text, chkWholeWord.Checked, chkMatchCase.Checked, radDown.Checked, chkHighlightAll.Checked, cboColor.Text)
    End Sub

    Private Sub txtFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            btnFind_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' modBas holds a single instance, so closing only hides it.
    ''' </summary>
    Private Sub frmFind_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class
