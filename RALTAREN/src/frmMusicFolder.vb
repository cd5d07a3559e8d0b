''' <summary>
''' Lets the user pick a music folder through a folder browser, then stores it in the MusicFolder
''' setting with a trailing backslash or opens it in the shell.
''' </summary>
Public Class frmMusicFolder
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FolderBrowserDialog1.Description = "请选择您要监测的文件夹,选择好后按[确定],如果放弃请按[取消]..."
        FolderBrowserDialog1.ShowNewFolderButton = True
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            TextBoxLocal.Text = FolderBrowserDialog1.SelectedPath

        End If
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' Guarantees the saved path ends with a backslash, so later code can append file names
        ' directly.
        If Not Microsoft.VisualBasic.Right(TextBoxLocal.Text.Trim, 1) = "\" Then
            TextBoxLocal.Text &= "\"
        End If
        My.Settings.MusicFolder = TextBoxLocal.Text.Trim
        Me.Close()

    End Sub

    Private Sub frmMusicFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts the text box from the currently saved setting.
        TextBoxLocal.Text = My.Settings.MusicFolder
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            If Not Microsoft.VisualBasic.Right(TextBoxLocal.Text.Trim, 1) = "\" Then
                TextBoxLocal.Text &= "\"
            End If
            Dim PathName As String = TextBoxLocal.Text.Trim
            Dim Path As String

            ' The trailing backslash makes GetDirectoryName return the folder itself, e.g.
            ' "C:\Music\" gives "C:\Music".
            Path = IO.Path.GetDirectoryName(PathName)
            ' Starting a folder path opens it in the shell's file browser; any failure is silently
            ' swallowed by the empty Catch.
            System.Diagnostics.Process.Start(Path)
        Catch ex As Exception
        End Try
    End Sub
End Class
