Imports RALTAREN
Imports WMPLib

''' <summary>
''' The play list in the main window's music panel, lyrics, downloads and the music search
''' tab, from the program's start against the songs of the web stand-in.
''' </summary>
Public Class MusicTests
    ''' <summary>
    ''' Main is assigned only in the constructor, after the music settings below are in place.
    ''' </summary>
    Private ReadOnly Main As frmMain
    ''' <summary>
    ''' The folder name is unique to each test object. It has no trailing separator, so one is added
    ''' when it is stored as MusicFolder.
    ''' </summary>
    Private ReadOnly mFolder As String = IO.Path.Combine(IO.Path.GetTempPath, "MusicTests" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Dim cache As String = IO.Path.Combine(Application.StartupPath, "Music")
        ' The Music folder in the startup folder, where the lyric files go, is cleared so that the
        ' lyric count check sees only this test's file.
        If IO.Directory.Exists(cache) Then IO.Directory.Delete(cache, True)
        RALTAREN.My.MySettings.Default.MusicFolder = mFolder & "\"
        ' Rand starts False, so a song that ends is followed by the next row until a test switches
        ' to random.
        RALTAREN.My.MySettings.Default.Rand = False
        Main = UiThread.StartProgram()
    End Sub

    Private ReadOnly Property List() As MusicListen
        Get
            Return Main.MusicListen1
        End Get
    End Property

    ''' <summary>Clicks a label or link of the program as the mouse would.</summary>
    Private Shared Sub Click(ByVal c As Control)
        ' OnLinkClicked and OnClick are protected, so they are called through reflection. A
        ' LinkLabel is clicked through its first link, which raises LinkClicked; other controls
        ' get Click.
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        If TypeOf c Is LinkLabel Then
            GetType(LinkLabel).GetMethod("OnLinkClicked", flags).Invoke(c, {New LinkLabelLinkClickedEventArgs(CType(c, LinkLabel).Links(0))})
        Else
            GetType(Control).GetMethod("OnClick", flags).Invoke(c, {EventArgs.Empty})
        End If
    End Sub

    Private Function MusicTabs() As List(Of frmMusic)
        ' TryCast gives Nothing for tabs whose form is not a frmMusic, such as web pages, and
        ' Where drops them.
        Return UiThread.Eval(Function() Main.tc1.TabPages.Cast(Of FormTabs.TabPage).Select(Function(t) TryCast(t.Form, frmMusic)).Where(Function(f) f IsNot Nothing).ToList)
    End Function

    ''' <summary>
    ''' 音乐直达搜索, a search, and a double-click on the song named; then waits until its address and
    ''' lyric have been fetched, as a user is slower than the worker, which drops what comes meanwhile.
    ''' </summary>
    Private Sub AddSong(ByVal word As String, ByVal song As String)
        UiThread.Run(Sub()
                         Click(List.Label2)
                         ' The test expects clicking Label2 to leave the music search tab
                         ' selected.
                         Dim search As frmMusic = CType(Main.tc1.SelectedForm, frmMusic)
                         search.TextBoxMusic.Text = word
                         search.Button2_Click(Nothing, Nothing)
                         ' Single throws when the result list has no row, or several rows, with
                         ' that text.
                         search.lvMusic.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = song).Selected = True
                         GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(search.lvMusic, {EventArgs.Empty})
                     End Sub)
        ' m_AsyncWorker is private and read once through reflection; IsBusy is then checked on the
        ' UI thread by WaitFor, for up to 30 s.
        Dim worker = CType(GetType(MusicListen).GetField("m_AsyncWorker", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(List), ComponentModel.BackgroundWorker)
        Assert.True(UiThread.WaitFor(Function() Not worker.IsBusy))
    End Sub

    Private Function Cell(ByVal row As Integer, ByVal column As String) As String
        ' Each added song goes on top, so row 0 is the newest.
        Return UiThread.Eval(Function() CStr(List.DVList.Rows(row).Cells(column).Value))
    End Function

    Private Function Playing() As Boolean
        Return UiThread.Eval(Function() List.MP.playState = WMPPlayState.wmppsPlaying)
    End Function

    Private Shared Function Table() As DataTable
        ' The table is read newest first by MDate, so its first row matches the grid's top row.
        ' The query runs outside the UI thread.
        Return DBBase.AppDB.getDataSet(modBas.sysParams, "select * from TMUSIC order by MDate desc").Tables(0)
    End Function

    <Fact>
    Public Sub ChosenSong_IsAddedOnTop_Plays_AndItsLyricFollowsThePosition()
        AddSong("laoge", "春风里的笑")
        Assert.Equal("春风里的笑", Cell(0, "ListName"))
        Assert.Equal("http://mp3.baidu.com/song/2.mp3", Cell(0, "ListRemote"))
        Assert.True(UiThread.WaitFor(AddressOf Playing))
        ' The lyric folder must end up holding exactly one .lrc file, the lyric of this song.
        Assert.True(UiThread.WaitFor(Function() IO.Directory.Exists(IO.Path.Combine(Application.StartupPath, "Music", "Lrc")) AndAlso IO.Directory.GetFiles(IO.Path.Combine(Application.StartupPath, "Music", "Lrc"), "*.lrc").Length = 1))
        ' l5 holds the next line to be sung and l4 the one before it; the lines are 2 s apart.
        Assert.True(UiThread.WaitFor(Function() List.l5.Text = "风从山那边吹来"))
        Assert.True(UiThread.WaitFor(Function() List.l4.Text = "风从山那边吹来" AndAlso List.l5.Text = "带着一点花香"))
        UiThread.Run(Sub() Main.btnMusic.PerformClick())
        ' After btnMusic the expected status is the song name followed by three lyric lines joined
        ' by "  |  ".
        Assert.True(UiThread.WaitFor(Function() Main.lblStatus.Text = "正在播放:春风里的笑   你站在小桥旁  |  笑着向我挥手  |  河水慢慢地流"))
    End Sub

    <Fact>
    Public Sub SongWithoutLyric_SaysSo()
        AddSong("laoge", "山间小调")
        Assert.True(UiThread.WaitFor(Function() List.l5.Text = "没有找到歌词,可以尝试重新搜索音乐!"))
        Assert.True(UiThread.WaitFor(AddressOf Playing))
    End Sub

    <Fact>
    Public Sub SongNeverDownloaded_PlaysFromItsAddress_ThenDownloadsIntoTheMusicFolder()
        Dim shown As New List(Of String)
        UiThread.Run(Sub()
                         Dim downloader = CType(GetType(MusicListen).GetField("_downloader", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(List), Downloader.Core.Downloader)
                         ' The handler records the status cell at each progress report, so the
                         ' test can check that "100.00%" was shown before the final status.
                         AddHandler downloader.DownloadProgressChanged, Sub() shown.Add(Cell(0, "ListStatus"))
                     End Sub)
        AddSong("minyao", "操场上的风")
        Dim local As String = IO.Path.Combine(mFolder, "操场上的风.mp3")
        Assert.True(UiThread.WaitFor(Function() CStr(List.DVList.Rows(0).Cells("ListStatus").Value) = "下载完成"))
        ' The player keeps playing the remote address that the song was started from, even after
        ' the download finishes.
        Assert.Equal("http://mp3.baidu.com/file/4.mp3", UiThread.Eval(Function() List.MP.URL))
        Assert.Contains("100.00%", shown)
        Assert.True(IO.File.Exists(local))
        ' FullName normalizes the stored path so it compares equal to the expected file in the
        ' music folder.
        Assert.Equal(local, New IO.FileInfo(Cell(0, "ListLocal")).FullName)
        Assert.Equal(Cell(0, "ListLocal"), Table.Rows(0)("MLocal").ToString)
        UiThread.Run(Sub()
                         List.DVList.CurrentCell = List.DVList.Rows(0).Cells(1)
                         ' Pressing play on the selected row now uses the downloaded local file.
                         Click(List.LinkLabel1)
                         Assert.Equal(Cell(0, "ListLocal"), List.MP.URL)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SongThatEnds_IsFollowedByTheNextRow_OrByAnyRowWhenRandom()
        AddSong("laoge", "湖边的月光")
        ' Each song is added on top, so 山间小调 ends up at row 0 and 湖边的月光 at row 1.
        AddSong("laoge", "山间小调")
        ' 山间小调 is served 3 s long; when it ends by itself the next row plays.
        Assert.True(UiThread.WaitFor(Function() List.MP.URL = "http://mp3.baidu.com/file/3.wma"))
        ' When the top row ends, row 1 plays from its downloaded .mp3.
        Assert.True(UiThread.WaitFor(Function() List.DVList.CurrentCell.RowIndex = 1 AndAlso List.MP.URL.EndsWith("湖边的月光.mp3") AndAlso List.MP.playState = WMPPlayState.wmppsPlaying))
        UiThread.Run(Sub()
                         ' RadioButton2 switches to random, and the test expects this to store
                         ' Rand in the settings right away.
                         List.RadioButton2.Checked = True
                         List.DVList.CurrentCell = List.DVList.Rows(0).Cells(1)
                         Click(List.LinkLabel1)
                     End Sub)
        Assert.True(RALTAREN.My.MySettings.Default.Rand)
        ' Random: 山间小调 plays again until the last row is drawn.
        Assert.True(UiThread.WaitFor(Function() List.MP.URL.EndsWith(".wma")))
        ' Random may choose the .wma again, so this wait allows up to 60 s for the other row to be
        ' drawn.
        Assert.True(UiThread.WaitFor(Function() List.MP.URL.EndsWith("湖边的月光.mp3"), 60))
        ' In order again, a song added on top is followed by the row under it.
        UiThread.Run(Sub() List.RadioButton1.Checked = True)
        AddSong("laoge", "山间小调")
        Assert.True(UiThread.WaitFor(Function() List.DVList.CurrentCell.RowIndex = 0 AndAlso List.MP.URL.EndsWith(".wma")))
        ' Once the top row ends, the current row must move only to row 1, the row directly below
        ' it.
        Assert.True(UiThread.WaitFor(Function() List.DVList.CurrentCell.RowIndex <> 0))
        Assert.Equal(1, UiThread.Eval(Function() List.DVList.CurrentCell.RowIndex))
    End Sub

    ''' <summary>Chooses the rows as clicks with Ctrl held do; the last one becomes the current row.</summary>
    Private Sub Choose(ByVal ParamArray rows() As Integer)
        ' The current cell is set first; the selection is then cleared and rebuilt, so only the
        ' chosen rows stay selected.
        List.DVList.CurrentCell = List.DVList.Rows(rows.Last).Cells(1)
        List.DVList.ClearSelection()
        For Each r As Integer In rows
            List.DVList.Rows(r).Selected = True
        Next
    End Sub

    Private Function Names() As String()
        Return UiThread.Eval(Function() List.DVList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("ListName").Value)).ToArray)
    End Function

    <Fact>
    Public Sub PlayLink_PlaysTheSelectedRow_AndDeleteRemovesOnlyTheChosenRowsAfterTheQuestion()
        AddSong("laoge", "湖边的月光")
        AddSong("laoge", "春风里的笑")
        AddSong("minyao", "操场上的风")
        ' With each song added on top, the grid from the top reads 山间小调, 操场上的风, 春风里的笑, 湖边的月光, so
        ' row 3 is 湖边的月光.
        AddSong("laoge", "山间小调")
        UiThread.Run(Sub()
                         List.DVList.CurrentCell = List.DVList.Rows(3).Cells(1)
                         Click(List.LinkLabel1)
                         Assert.Equal(3, List.DVList.CurrentCell.RowIndex)
                     End Sub)
        Assert.True(UiThread.WaitFor(Function() List.MP.URL.EndsWith("湖边的月光.mp3")))

        ' When the deletion question is answered No, the table keeps all 4 rows.
        UiThread.DialogAnswer = DialogResult.No
        UiThread.Run(Sub() Click(List.LinkLabel3))
        Assert.Equal(4, Table.Rows.Count)
        UiThread.DialogAnswer = DialogResult.Yes
        UiThread.Run(Sub()
                         ' Deleting row 3 removes 湖边的月光. Rows 0 and 2 are then 山间小调 and 春风里的笑,
                         ' which leaves only 操场上的风.
                         Choose(3)
                         Click(List.LinkLabel3)
                     End Sub)
        Assert.Equal({"山间小调", "操场上的风", "春风里的笑"}, Names)
        UiThread.Run(Sub()
                         Choose(0, 2)
                         Click(List.LinkLabel3)
                     End Sub)
        Assert.Equal({"操场上的风"}, Names)
        Assert.Equal("操场上的风", Assert.Single(Table.Rows.Cast(Of DataRow))("MName").ToString)
        ' The last message box is the deletion question itself.
        Assert.Equal("您确定要删除所选的音乐吗？", UiThread.Messages.Last)
    End Sub

    <Fact>
    Public Sub MusicFolder_IsSavedEndingWithABackslash()
        ' The folder form is filled in and confirmed. Finally clears OnDialog afterwards, so modal
        ' forms in later tests are cancelled again.
        UiThread.OnDialog = Sub(f)
                                Dim folder As frmMusicFolder = CType(f, frmMusicFolder)
                                folder.TextBoxLocal.Text = "/tmp/songs"
                                folder.OK.PerformClick()
                            End Sub
        Try
            UiThread.Run(Sub() Click(List.LinkLabel2))
        Finally
            UiThread.OnDialog = Nothing
        End Try
        ' The test expects a backslash to be added even to a path written with forward slashes.
        Assert.Equal("/tmp/songs\", RALTAREN.My.MySettings.Default.MusicFolder)
    End Sub

    <Fact>
    Public Sub SearchLinks_ReuseAnOpenMusicTab_OrOpenOne()
        UiThread.Run(Sub()
                         ' l7 searches for the text in l4 and l8 for the text in l5. Both are
                         ' expected to reuse one music tab and replace its search text.
                         List.l4.Text = "春风里的笑"
                         List.l5.Text = "林小雨"
                         Click(List.l7)
                     End Sub)
        Assert.Single(MusicTabs)
        Assert.Equal("春风里的笑", MusicTabs(0).TextBoxMusic.Text)
        UiThread.Run(Sub() Click(List.l8))
        Assert.Single(MusicTabs)
        Assert.Equal("林小雨", MusicTabs(0).TextBoxMusic.Text)
        UiThread.Run(Sub()
                         ' With another tab selected, Label2 must bring back the open music tab
                         ' rather than opening a second one.
                         Main.tc1.TabPages.Cast(Of FormTabs.TabPage).First.Select()
                         Click(List.Label2)
                         Assert.IsType(Of frmMusic)(Main.tc1.SelectedForm)
                     End Sub)
        Assert.Single(MusicTabs)
    End Sub

    <Fact>
    Public Sub AllSongsOfAMusicResultPage_AreAddedFromTheInfoBar()
        UiThread.Run(Sub()
                         Dim page As frmWeb = CType(Main.tc1.SelectedForm, frmWeb)
                         ' The music search address comes from the menu item's Tag, with
                         ' {searchTerms} replaced by the word.
                         page.SetURL(page.BaidumusicToolStripMenuItem.Tag.ToString.Replace("{searchTerms}", "laoge"))
                         Assert.Equal("下载当前所有音乐", page.InfoBar1.Link3Text)
                         page.InfoBar1.LinkLabel3_LinkClicked(Nothing, Nothing)
                     End Sub)
        ' Both lists are sorted before comparing, because the table's MDate order does not have to
        ' follow the order of the result page.
        Assert.Equal({"湖边的月光", "春风里的笑", "山间小调"}.OrderBy(Function(n) n), Table.Rows.Cast(Of DataRow).Select(Function(r) r("MName").ToString).OrderBy(Function(n) n))
        Assert.Equal(3, UiThread.Eval(Function() List.DVList.Rows.Count))
    End Sub
End Class
