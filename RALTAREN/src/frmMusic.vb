''' <summary>
''' The music search tab: lists the songs the music site finds for TextBoxMusic, and adds a chosen
''' song to the play list.
''' </summary>
Public Class frmMusic

    ''' <summary>
    ''' The music site's lyric address for a song, {0} being the song's name.
    ''' </summary>
    Public Const LrcAddress As String = "http://mp3.baidu.com/lrc?song={0}"

    ''' <summary>
    ''' Searches the music site at the address of frmWeb's music menu entry.
    ''' </summary>
    Public Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        lvMusic.Items.Clear()
        If TextBoxMusic.Text.Trim = "" Then Exit Sub
        Dim strSearch As String
        Using fWeb As New frmWeb
            strSearch = fWeb.BaidumusicToolStripMenuItem.Tag.ToString.Replace("{searchTerms}", Uri.EscapeDataString(TextBoxMusic.Text.Trim))
        End Using
        Dim strSongs As String = New ConetntDoWith.WebContent().getMusicList(GetSource(strSearch))
        For Each strSong As String In strSongs.Split(G_SPLIT_CHAR)
            If strSong.IndexOf("|") > -1 Then
                lvMusic.Items.Add(strSong.Split("|"c)(0)).Tag = strSong
            End If
        Next
    End Sub

    Private Sub TextBoxMusic_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxMusic.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Button2_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub lvMusic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMusic.DoubleClick
        If lvMusic.SelectedItems.Count > 0 Then AddToPlayList(lvMusic.SelectedItems(0).Tag.ToString)
    End Sub

    ''' <summary>
    ''' Adds songs given as "name|address▓" (as WebContent.getMusicList returns them) to TMUSIC, then
    ''' reloads the play list and plays its newest row. AppDB makes each song's key.
    ''' </summary>
    Public Shared Sub AddToPlayList(ByVal strSongs As String)
        For Each strSong As String In strSongs.Split(G_SPLIT_CHAR)
            If strSong.IndexOf("|") > -1 Then
                Dim aSong() As String = strSong.Split("|"c)
                TMUSIC_Add(sysParams, "", aSong(0), "", String.Format(LrcAddress, Uri.EscapeDataString(aSong(0))), "", "", _
                           IO.Path.GetExtension(aSong(1)).TrimStart("."c), "", aSong(1), "", "", Format(Now, "yyyy-MM-dd HH:mm:ss.fff"))
            End If
        Next
        AppManager.MainForm.MusicListen1.getMusicList("")
        AppManager.MainForm.MusicListen1.PlayListStart()
    End Sub
End Class
