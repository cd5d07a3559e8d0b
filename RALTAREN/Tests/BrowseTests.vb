Imports RALTAREN

''' <summary>
''' Browsing in tabs, searching from dropped text, the two-engine search panel and forum
''' threads made into e-books, run from the program's start against the web stand-in.
''' </summary>
Public Class BrowseTests
    ''' <summary>
    ''' Thread pages are this prefix plus a number and ".shtml", and the tests compare full
    ''' addresses built from it.
    ''' </summary>
    Private Const Forum As String = "http://www.tianya.cn/publicforum/content/free/1/"
    ''' <summary>
    ''' xUnit builds a new object for each Fact, so each test gets its main form from this call when
    ''' it is constructed.
    ''' </summary>
    Private ReadOnly Main As frmMain = UiThread.StartProgram()

    Private Function Web() As frmWeb
        ' Read on the UI thread at each call, so it follows whichever tab is selected at that
        ' moment and must not be cached across navigations.
        Return UiThread.Eval(Function() CType(Main.tc1.SelectedForm, frmWeb))
    End Function

    ''' <summary>Types the address into cboURL and presses the go button.</summary>
    Private Sub Go(ByVal address As String)
        UiThread.Run(Sub()
                         Main.cboURL.Text = address
                         Main.btnGo.PerformClick()
                     End Sub)
    End Sub

    <Fact>
    Public Sub TypedAddress_LoadsInTheTab_WithTitleStatusProgressSecurityAndIcon()
        Dim progressShown As Boolean
        ' The progress bar is hidden again by the end of the load, so its visibility is recorded
        ' while progress events fire and checked only at the end.
        UiThread.Run(Sub() AddHandler Web.WB.ProgressChange, Sub() progressShown = Main.pBar.Visible AndAlso Main.TBRool.Visible)
        ' The address is typed without a scheme; the test expects cboURL to show the completed
        ' address afterwards.
        Go("www.tianya.cn/publicforum/content/free/1/1001.shtml")
        UiThread.Run(Sub()
                         Assert.Equal(Forum & "1001.shtml", Main.cboURL.Text)
                         Assert.Equal("周末去西湖走走", Web.Text)
                         Assert.Equal("周末去西湖走走 - 天涯电梯直达浏览器", Main.Text)
                         Assert.Equal("完成", Main.lblStatus.Text)
                         Assert.Equal("无加密", Main.lblSec.Text)
                         Assert.False(Main.pBar.Visible)
                         Assert.NotNull(Main.tc1.TabPages(Web).Icon)
                         Assert.True(Web.InfoBar1.Visible)
                     End Sub)
        Assert.True(progressShown)
    End Sub

    <Fact>
    Public Sub BackAndForward_MoveThroughTheTabsHistory()
        ' Two loads in the same tab give it a history, which is what enables Back and then
        ' Forward.
        Go(Forum & "1001.shtml")
        Go(Forum & "2002.shtml")
        UiThread.Run(Sub()
                         Assert.True(Main.btnBack.Enabled)
                         Main.btnBack.PerformClick()
                         Assert.Equal(Forum & "1001.shtml", Main.cboURL.Text)
                         Assert.True(Main.btnForward.Enabled)
                         Main.btnForward.PerformClick()
                         Assert.Equal(Forum & "2002.shtml", Main.cboURL.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SwitchingTabs_RestoresEachTabsAddressAndStatus()
        Go(Forum & "1001.shtml")
        Dim first As frmWeb = Web()
        ' The new tab becomes the selected one, so the next Go loads there and leaves the first
        ' tab alone.
        UiThread.Run(Sub() Main.btnNew.PerformClick())
        Go("http://www.example.cn/")
        UiThread.Run(Sub()
                         Assert.Equal(2, Main.tc1.TabPages.Count)
                         ' The first tab's mBooNow is False once another tab is selected.
                         Assert.False(first.mBooNow)
                         Main.tc1.TabPages(first).Select()
                         Assert.Equal(Forum & "1001.shtml", Main.cboURL.Text)
                         Assert.Equal("完成", Main.lblStatus.Text)
                         ' Closing the selected first tab leaves the second one selected, so
                         ' cboURL switches to that tab's address.
                         Main.tc1.TabPages(first).Close()
                         Assert.Equal("http://www.example.cn/", Main.cboURL.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub APagesNewWindow_OpensAsATab()
        ' The page opens a new window, which the program is expected to turn into a second tab
        ' showing the thread.
        Go("http://www.tianya.cn/popup.html")
        UiThread.Run(Sub()
                         Assert.Equal(2, Main.tc1.TabPages.Count)
                         Assert.Equal(Forum & "1001.shtml", Web.WB.LocationUrl)
                     End Sub)
    End Sub

    ''' <summary>Drops the text on the selected tab's page, as a drag from another window does.</summary>
    Private Sub Drop(ByVal text As String)
        Dim wb As Control = Web().WB
        ' OnDragDrop is protected, so it is called through reflection; the event args carry the
        ' text as Text data, key state 0, point (10,10) and Copy as both allowed and chosen
        ' effect.
        Dim onDragDrop = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        onDragDrop.Invoke(wb, {New DragEventArgs(New DataObject(DataFormats.Text, text), 0, 10, 10, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    ''' <summary>Clicks an entry of the page's search menu.</summary>
    Private Shared Sub Choose(ByVal page As frmWeb, ByVal item As ToolStripItem)
        ' Raising the protected OnItemClicked on CMSearch runs its ItemClicked handling just as a
        ' real click on that entry would.
        Dim onItemClicked = GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        onItemClicked.Invoke(page.CMSearch, {New ToolStripItemClickedEventArgs(item)})
    End Sub

    <Fact>
    Public Sub DroppedWords_OpenTheSearchMenu_WhoseEntriesSearchForThem()
        UiThread.Run(Sub()
                         Dim page As frmWeb = Web()
                         Drop("Hangzhou")
                         Assert.Equal("(关键词:)Hangzhou", page.KeywordToolStripMenuItem.Text)
                         ' A single-engine entry opens its results in a new tab, which makes two
                         ' tabs.
                         Choose(page, page.BaiduToolStripMenuItem)
                         Assert.Equal(2, Main.tc1.TabPages.Count)
                         Assert.Equal("http://www.baidu.com/s?wd=Hangzhou", Web.WB.LocationUrl)

                         ' The all-engines entry adds four tabs, so together with the original tab
                         ' and the one just opened there are six.
                         Choose(page, page.AllToolStripMenuItem)
                         Dim addresses = Main.tc1.TabPages.Cast(Of FormTabs.TabPage).Select(Function(t) CType(t.Form, frmWeb).WB.LocationUrl).ToList
                         Assert.Equal(6, addresses.Count)
                         Assert.Contains("http://mp3.baidu.com/m?f=ms&rn=&tn=baidump3&ct=134217728&word=Hangzhou&lm=-1", addresses)
                         Assert.Contains(addresses, Function(a) a.StartsWith("http://search.tianya.cn/") AndAlso a.Contains("Hangzhou"))

                         ' The original page is selected again before the Vs entry, which opens
                         ' its Search1 panel with the dropped word filled in.
                         Main.tc1.TabPages(page).Select()
                         Choose(page, page.VsToolStripMenuItem)
                         Assert.True(page.Search1.Visible)
                         Assert.Equal("Hangzhou", page.Search1.TextBoxKey.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub DroppedAddress_OpensInANewTab()
        ' Text that reads as an address opens a new tab rather than the search menu.
        UiThread.Run(Sub() Drop("www.tianya.cn/publicforum/content/free/1/1001.shtml"))
        Assert.Equal(2, UiThread.Eval(Function() Main.tc1.TabPages.Count))
        Assert.Equal("周末去西湖走走", Web.Text)
    End Sub

    <Fact>
    Public Sub SearchPanel_ShowsBothEnginesOnThePageMadeFromSearchHtm_AndKeepsTheCount()
        ' The page is captured before the search so that later checks still reach it after another
        ' tab is opened.
        Dim page As frmWeb = Web()
        UiThread.Run(Sub()
                         Main.btnSearch.PerformClick()
                         Assert.True(page.Search1.Visible)
                         page.Search1.RadioButton3.Checked = True
                         page.Search1.TextBoxKey.Text = "Hangzhou"
                         ' The click handler is called directly with no sender or args, as the
                         ' button would call it.
                         page.Search1.Button1_Click(Nothing, Nothing)
                     End Sub)
        ' The results page is written to a file whose path contains TYTemp; once the browser shows
        ' it, its HTML is read from the file's local path.
        Assert.True(UiThread.WaitFor(Function() page.WB.LocationUrl.Contains("TYTemp")))
        Dim html As String = IO.File.ReadAllText(New Uri(page.WB.LocationUrl).LocalPath)
        Assert.Equal("Hangzhou - Google VS 百度", UiThread.Eval(Function() page.WB.GetTitle(True)))
        Assert.Contains("<div><ol>", html)
        Assert.Contains("<table border=", html)
        ' No placeholder marker may be left in the generated HTML, so both engines' results must
        ' have been filled in.
        Assert.DoesNotContain("$Google$", html)
        Assert.Equal("20", RALTAREN.My.MySettings.Default.SearchCount)
        UiThread.Run(Sub()
                         Main.btnNew.PerformClick()
                         Main.btnSearch.PerformClick()
                         ' The engine choice made on the first tab's panel carries over to the
                         ' panel of a new tab.
                         Assert.True(Web.Search1.RadioButton3.Checked)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SearchCount_IsReadBackAfterAnExit_WhenTheRunDidNotSetIt()
        ' frmMain.Main saves the settings at exit; the next start reads them anew.
        Dim atExit As New RALTAREN.My.MySettings
        ' Whatever values are current are saved and then read through a fresh settings object,
        ' which loads them from storage again.
        Dim sCount As String = atExit.SearchCount
        Dim sFolder As String = atExit.MusicFolder
        atExit.Save()
        Dim nextStart As New RALTAREN.My.MySettings
        Assert.Equal(sCount, nextStart.SearchCount)
        Assert.Equal(sFolder, nextStart.MusicFolder)
    End Sub

    ''' <summary>Makes the e-book of the thread from its InfoBar and returns the InfoBar when done.</summary>
    Private Function MakeEBook(ByVal address As String, ByVal authorOnly As Boolean) As InfoBar
        ' Both links must be enabled before a click; authorOnly selects LinkLabel2's handler,
        ' otherwise LinkLabel3's, and either way the wait ends when LinkLabel3 shows its finished
        ' caption.
        Go(address)
        Dim bar As InfoBar = Web().InfoBar1
        UiThread.Run(Sub()
                         Assert.True(bar.LinkLabel2.Enabled AndAlso bar.LinkLabel3.Enabled)
                         If authorOnly Then bar.LinkLabel2_LinkClicked(Nothing, Nothing) Else bar.LinkLabel3_LinkClicked(Nothing, Nothing)
                     End Sub)
        Assert.True(UiThread.WaitFor(Function() bar.LinkLabel3.Text = "打开电子书( 完整版 )"))
        Return bar
    End Function

    <Fact>
    Public Sub EBook_OfAThreePageThread_HasEveryPage_TheAuthorApart_AndIsShown()
        Dim bar As InfoBar = MakeEBook(Forum & "2002.shtml", False)
        ' Books go into the Txt folder under the startup path, named after the thread title; the
        ' author-only book adds "lz" before the extension, and FileInfo normalises the Tag paths
        ' for comparison.
        Dim txt As String = IO.Path.Combine(Application.StartupPath, "Txt", "骑行318国道日记（连载）")
        Assert.Equal(txt & ".txt", New IO.FileInfo(bar.LinkLabel3.Tag.ToString).FullName)
        Assert.Equal(txt & "lz.txt", New IO.FileInfo(bar.LinkLabel2.Tag.ToString).FullName)
        Dim all As String = IO.File.ReadAllText(txt & ".txt"), lz As String = IO.File.ReadAllText(txt & "lz.txt")
        ' The four day headings are spread over the thread's three pages, so finding them all
        ' shows that every page was fetched.
        For Each day As String In {"第一天", "第二天", "第三天", "第四天"}
            Assert.Contains(day, lz)
        Next
        Assert.Contains("支持楼主", all)
        ' The reply phrase is in the full book but not the author-only one, so other posters'
        ' posts are left out of it.
        Assert.DoesNotContain("支持楼主", lz)
        ' When it is done the tab shows the book, titled with the thread title and a suffix.
        Assert.Equal("骑行318国道日记（连载） （电梯版）", UiThread.Eval(Function() Web.WB.GetTitle(True)))
    End Sub

    <Fact>
    Public Sub EBook_OfAOnePageThread_AuthorOnlyLink_MakesTheBook()
        Dim bar As InfoBar = MakeEBook(Forum & "1001.shtml", True)
        Assert.Contains("湖边的柳树已经很绿了", IO.File.ReadAllText(bar.LinkLabel2.Tag.ToString))
        Assert.Equal("打开电子书( 楼主版 )", UiThread.Eval(Function() bar.LinkLabel2.Text))
    End Sub

    <Fact>
    Public Sub EBook_OfEachThreadInTheSameTab_AfterAFailedOne_HasItsOwnPosts_AndTheBarStaysOnTheBook()
        ' The stand-in has no thread 404: its fetch fails and no book is made.
        Go(Forum & "404.shtml")
        Dim failed As InfoBar = Web().InfoBar1
        UiThread.Run(Sub() failed.LinkLabel3_LinkClicked(Nothing, Nothing))
        ' The InfoBar's private BackgroundWorker is read through reflection, and the test waits
        ' for it to stop so that the failed run cannot overlap the next book.
        Dim worker = CType(GetType(InfoBar).GetField("m_AsyncWorker1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(failed), ComponentModel.BackgroundWorker)
        Assert.True(UiThread.WaitFor(Function() Not worker.IsBusy))
        MakeEBook(Forum & "1001.shtml", True)
        Dim bar As InfoBar = MakeEBook(Forum & "2002.shtml", True)
        Dim lz As String = IO.File.ReadAllText(bar.LinkLabel2.Tag.ToString)
        Assert.Contains("第四天", lz)
        ' The second book in the same tab must hold only its own thread's posts, with nothing from
        ' the book made before it.
        Assert.DoesNotContain("湖边的柳树已经很绿了", lz)
        ' Loading the current address again must leave the bar visible and still showing the
        ' finished caption.
        Go(UiThread.Eval(Function() Web.WB.LocationUrl))
        Assert.True(UiThread.Eval(Function() bar.Visible AndAlso bar.LinkLabel3.Text = "打开电子书( 完整版 )"))
    End Sub

    <Fact>
    Public Sub EBook_StartsByItself_WhenAutoOpenIsOn()
        ' AutoLZ is a shared setting, so the Finally block turns it off again and later tests
        ' don't make books by themselves.
        RALTAREN.My.MySettings.Default.AutoLZ = True
        Try
            Go(Forum & "1001.shtml")
            Dim bar As InfoBar = Web().InfoBar1
            Assert.True(UiThread.WaitFor(Function() bar.LinkLabel3.Text = "打开电子书( 完整版 )"))
        Finally
            RALTAREN.My.MySettings.Default.AutoLZ = False
        End Try
    End Sub
End Class
