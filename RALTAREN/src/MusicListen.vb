' Keeps a song list in DVList, filled from the TMUSIC table. It sets a chosen row's address as
' MP.URL and starts play, and shows lyrics in l1 to l9 as the play position moves. When a row has
' no usable local address, a BackgroundWorker resolves it: the URL travels in DVList.Tag and mType
' picks the branch in both dowithXmlMusic and bwAsync_RunWorkerCompleted. The completion handler
' then plays the address, saves it to TMUSIC or caches a lyrics file. getLrcDataTable parses
' lyrics into a DataTable kept in PanelLrc.Tag, which showLrc reads on each Timer1 tick during
' play. Remote songs are also saved into My.Settings.MusicFolder through downloader, whose
' completion writes the local path back to the row and to TMUSIC.
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports WMPLib
Imports csExWB.ExWBEve
Imports csExWB.CoClass_ExMsHTMLClass
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml
Imports System.Net.Cache
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Microsoft

Public Class MusicListen
    Private _iStartMode As Integer

    ''' <summary>
    ''' Stays False until MusicListen_Load has finished grid setup, so setDVListWidth ignores any
    ''' Resize raised before then.
    ''' </summary>
    Dim mBooSize As Boolean = False
    ''' <summary>
    ''' Row whose song was last requested. dowithXmlMusic, the completion handler and
    ''' startDownloadFile's callers read it, so it must be set before startRunBG is called.
    ''' </summary>
    Dim mIntRow As Integer = 0
    ''' <summary>
    ''' Selects the branch taken by dowithXmlMusic and bwAsync_RunWorkerCompleted: "" caches a page,
    ''' "download" resolves song addresses and "downloadlrc" fetches lyrics. Both read the value at
    ''' the moment they run, not at the moment the worker was started.
    ''' </summary>
    Dim mType As String = ""
    ''' <summary>
    ''' Starts as the row's ListLrc value. Once lyrics are fetched it is replaced by the path of the
    ''' cached .lrc file.
    ''' </summary>
    Dim mLrc As String = ""
    ''' <summary>
    ''' List position that Timer1_Tick moves on from when playback stops. It is set by the
    ''' double-click and PlayListStart paths and by the timer itself.
    ''' </summary>
    Dim mIntPlay As Integer = 0
    Dim mQuery As String = ""
    Dim mMusicUrl As String = ""
    ''' <summary>
    ''' Configured once in iniBackGround. startRunBG never starts it while a run is still in
    ''' progress, so only one fetch is ever active.
    ''' </summary>
    Dim m_AsyncWorker As BackgroundWorker = New BackgroundWorker
    Private _IsPaused As Boolean = False
    Private [error] As ErrorProvider

    Private mstrTitle As String = ""

    Private mUpdateFile As String = ""
    Private fileContents As String = ""
    ''' <summary>
    ''' Row that download progress and the final local path are written to. It is fixed when a
    ''' download starts, so later row changes do not move it.
    ''' </summary>
    Dim mIntDownload As Integer = 0
    ''' <summary>
    ''' Full target path of the running download. UpdateStatus copies it into the row and into
    ''' TMUSIC on success.
    ''' </summary>
    Dim mDownloadFile As String = ""
    ''' <summary>
    ''' Sizes the name column to half the grid width and the singer-side column to width/3.5. For
    ''' example, a width of 700 gives 350 and 200, while column 0 is hidden.
    ''' </summary>
    Private Sub setDVListWidth()
        If mBooSize = False Then
            Exit Sub
        End If
        With DVList
            .Columns(0).Visible = False
            .Columns(1).Width = .Width / 2
            .Columns(3).Width = .Width / 3.5
        End With
    End Sub

    Private Sub DVList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles DVList.Resize
        setDVListWidth()
    End Sub


    ' ++ 设置DVList属性 ++
    Private Sub ini_ListGridView(ByVal myDVData As DataGridView)
        ' Rows are read-only, selected whole, and several can be selected at once. LinkLabel3
        ' deletes every selected row.
        myDVData.AllowUserToAddRows = False
        myDVData.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        myDVData.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        myDVData.CellBorderStyle = DataGridViewCellBorderStyle.None
        myDVData.BorderStyle = BorderStyle.None
        myDVData.RowHeadersVisible = False
        myDVData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        myDVData.AllowUserToOrderColumns = True
        myDVData.MultiSelect = True
        myDVData.BackgroundColor = Color.Lavender
        myDVData.ReadOnly = True
        myDVData.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(244, 251, 254)
        myDVData.DefaultCellStyle.SelectionBackColor = Color.FromArgb(132, 197, 255)
        myDVData.DefaultCellStyle.SelectionForeColor = Color.FromArgb(0, 84, 137)
        myDVData.DefaultCellStyle.ForeColor = Color.FromArgb(0, 140, 193)
    End Sub

    ''' <summary>
    ''' A click on column 0 flips the ListCheck value. A click on column 1 plays the row through the
    ''' double-click path and enables LinkLabel1. Any exception, such as a header click with
    ''' RowIndex -1, is swallowed.
    ''' </summary>
    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            Select Case e.ColumnIndex
                Case 0
                    DVList.Rows(e.RowIndex).Cells("ListCheck").Value = Not DVList.Rows(e.RowIndex).Cells("ListCheck").Value
                Case 1
                    DVList_CellDoubleClick(sender, e)
                    LinkLabel1.Enabled = True
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Plays the clicked row. It also sets mIntPlay so that Timer1_Tick continues from this row.
    ''' </summary>
    Private Sub DVList_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellDoubleClick
        Try
            mIntRow = e.RowIndex
            mIntPlay = mIntRow
            ' The ListStatus cell is passed as the singer, so l5 shows the status text.
            getMusicTitle(DVList.Rows(mIntRow).Cells("ListName").Value.ToString, DVList.Rows(mIntRow).Cells("ListStatus").Value.ToString)

            mstrTitle = "正在播放:" & DVList.Rows(mIntRow).Cells("ListName").Value.ToString

            mLrc = DVList.Rows(mIntRow).Cells("ListLrc").Value.ToString
            If DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString <> "" Then
                If DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.IndexOf("http://") = -1 Then
                    If IO.File.Exists(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString) Then
                        startPlay(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString)
                    Else
                        mType = "download"
                        ' A path that no longer exists is handed to the worker as if it were a
                        ' URL, with mType "download".
                        DVList.Tag = DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString
                        startRunBG()
                    End If
                Else

                    ' Only the first address before "▓" is used. It is played at once and also
                    ' queued for saving to disk.
                    startPlay(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.Split("▓")(0))
                    startDownloadFile(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.Split("▓")(0))
                End If
            Else
                mType = "download"
                DVList.Tag = DVList.Rows(mIntRow).Cells("ListRemote").Value.ToString
                startRunBG()
            End If

            ' Moves the current cell only after play has been started. startDownloadFile, called
            ' above, has therefore already read the previous current row.
            DVList.CurrentCell = DVList.Rows(mIntRow).Cells(1)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same routing as the double-click handler, but always for row 0. Any exception, including an
    ''' empty list, is swallowed.
    ''' </summary>
    Public Sub PlayListStart()
        Try
            mIntRow = 0
            mIntPlay = mIntRow

            getMusicTitle(DVList.Rows(mIntRow).Cells("ListName").Value.ToString, DVList.Rows(mIntRow).Cells("ListStatus").Value.ToString)

            mstrTitle = "正在播放:" & DVList.Rows(mIntRow).Cells("ListName").Value.ToString

            mLrc = DVList.Rows(mIntRow).Cells("ListLrc").Value.ToString
            If DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString <> "" Then
                If DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.IndexOf("http://") = -1 Then
                    If IO.File.Exists(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString) Then
                        ' Unlike the double-click path, an existing local file is also passed to
                        ' startDownloadFile here.
                        startPlay(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.Split("▓")(0))
                        startDownloadFile(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.Split("▓")(0))

                    Else
                        mType = "download"
                        DVList.Tag = DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString
                        startRunBG()
                    End If
                Else
                    startPlay(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.Split("▓")(0))
                    startDownloadFile(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.Split("▓")(0))

                End If
            Else
                mType = "download"
                DVList.Tag = DVList.Rows(mIntRow).Cells("ListRemote").Value.ToString
                startRunBG()
            End If

            DVList.CurrentCell = DVList.Rows(mIntRow).Cells(1)
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Order matters: the URL is set and play is started, then Timer1 begins polling playState, and
    ''' getMusicLrc may load lyrics or start a lyrics fetch that changes mType.
    ''' </summary>
    Private Sub startPlay(ByVal url As String)
        MP.URL = url
        MP.Ctlcontrols.play()
        Timer1.Enabled = True
        getMusicLrc(mLrc)
        Me.Text = mstrTitle
    End Sub

    ''' <summary>
    ''' Builds the cache file name from getUrlHashValue of the lyrics source. A cached .lrc file is
    ''' parsed at once; otherwise the worker fetches the source with mType "downloadlrc".
    ''' </summary>
    Private Sub getMusicLrc(ByVal Lrc As String)
        ' ++ 判断歌词是否存在 ++
        Dim strMusicHash As String
        Dim strFile As String
        strMusicHash = getUrlHashValue(Lrc)
        If System.IO.Directory.Exists(Application.StartupPath & "\Music\Lrc") = False Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Music\Lrc")
        End If
        strFile = Application.StartupPath & "\Music\Lrc\" & strMusicHash & ".lrc"
        If System.IO.File.Exists(strFile) Then
            getLrcDataTable(strFile)
        Else
            ' While the worker is busy, startRunBG starts nothing, and the lyrics for this song
            ' are not fetched.
            mType = "downloadlrc"
            DVList.Tag = Lrc
            startRunBG()
        End If
    End Sub

    ''' <summary>
    ''' Empties the lyric slots and shows the song in l4 and the singer in l5. l7 and l8 get link
    ''' texts whose click handlers search for l4 and l5.
    ''' </summary>
    Private Sub getMusicTitle(ByVal Name As String, ByVal Singer As String)
        l1.Text = ""
        l2.Text = ""
        l3.Text = ""
        l4.Text = Name
        l5.Text = Singer
        l6.Text = ""
        l7.Text = "重新搜索本歌"
        l8.Text = "搜索演唱者"
        l9.Text = ""
    End Sub

    ''' <summary>
    ''' Turns an LRC text into rows of sequential ID, lrctime and content, which showLrc looks up by
    ''' time and by ID. Lines with no readable timestamp get ID "-100".
    ''' </summary>
    Private Sub getLrcDataTable(ByVal strFile As String)
        ' Parsing never stops on an error; execution resumes at the statement after the one that
        ' failed.
        On Error Resume Next
        Dim myDatatable As New DataTable("lrc")
        Dim myID As New DataColumn("ID", Type.GetType("System.String"))
        ' Each timestamp is stored as a DateTime on today's date, with the minutes and seconds
        ' held in the hour and minute fields.
        Dim myTime As New DataColumn("lrctime", Type.GetType("System.DateTime"))
        Dim myContent As New DataColumn("content", Type.GetType("System.String"))
        Dim myRow As DataRow
        myDatatable.Columns.Add(myID)
        myDatatable.Columns.Add(myTime)
        myDatatable.Columns.Add(myContent)

        Dim strLrcText As String

        Dim strStartTime As String

        strLrcText = My.Computer.FileSystem.ReadAllText(strFile, System.Text.Encoding.Default)

        ' Today's date prefix. showLrc builds the same prefix, so both sides compare on the same
        ' day.
        strStartTime = Format(Now, "yyyy-MM-dd ")

        Dim iLrc As Integer = 0


        ' Pieces may carry a leading line feed, which the Replace(vbLf, "") calls below remove.
        For Each tmpStr As String In strLrcText.Split(vbCrLf)
            If tmpStr.Trim <> "" Then
                myRow = myDatatable.NewRow
                ' For "[01:23.45]Hello", removing "[" and splitting on "]" gives "01:23.45" and
                ' "Hello".
                Dim aryStr() As String = (tmpStr.Replace("[", "").Split("]"))

                ' "01:23.45" becomes "01:23:45". Its first 5 characters "01:23" plus ":00" give
                ' "yyyy-MM-dd 01:23:00", so 1 min 23 s is stored as 01:23.
                aryStr(0) = strStartTime & Strings.Left(aryStr(0).Replace(vbLf, "").Replace(".", ":"), 5) & ":00"
                ' A tag such as "[ti:Title]" gives "ti:Ti:00", which is not a date, and goes to
                ' the Else branch.
                If IsDate(aryStr(0)) Then
                    If aryStr(1).Replace(vbLf, "") <> "" Then

                        ' IDs count only timed lines with text, in file order, so showLrc can take
                        ' neighbours by adding or subtracting from an ID.
                        myRow("ID") = iLrc.ToString
                        myRow("lrctime") = CDate(aryStr(0))
                        myRow("content") = aryStr(1).Replace(vbLf, "")
                        myDatatable.Rows.Add(myRow)

                        iLrc += 1
                    End If
                Else
                    ' Untimed lines share ID "-100" and midnight as their time, so the "ID in"
                    ' lookup in showLrc never picks them.
                    myRow("ID") = "-100"
                    myRow("lrctime") = CDate(strStartTime & "00:00:00")
                    myRow("content") = aryStr(1).Replace(vbLf, "")
                    myDatatable.Rows.Add(myRow)
                End If
            End If
        Next

        ' showLrc reads the table from PanelLrc.Tag. Setting the Tag to Nothing disables lyric
        ' display.
        PanelLrc.Tag = myDatatable
    End Sub

    ''' <summary>
    ''' Fills nine slots with lyric lines so that the first line at or after the play position sits
    ''' in slot 4 (l5). Slots without a line stay empty.
    ''' </summary>
    Private Sub showLrc(ByVal strTime As String)
        ' ++ 显示歌词 ++
        On Error Resume Next
        If PanelLrc.Tag Is Nothing Then
            Exit Sub
        End If

        Dim iLrcCount As Integer
        Dim iLrc As Integer

        Dim iID As Integer
        Dim strID As String
        Dim strStartTime As String

        ' Same date prefix as getLrcDataTable, so the filter compares times on one day.
        strStartTime = Format(Now, "yyyy-MM-dd ")
        Dim myDatatable As DataTable = PanelLrc.Tag

        Dim aryLrc(8) As String

        iLrcCount = 0
        For i As Integer = 0 To 8
            aryLrc(i) = ""
        Next
        ' An empty position string is treated as the start of the song.
        If strTime.Trim = "" Then
            strTime = "00:00:00"
        End If
        ' "01:23" filters lrctime >= today 01:23. The first row in table order, which is file
        ' order, becomes the reference line.
        For Each myRows As DataRow In myDatatable.Select("lrctime >='" & strStartTime & strTime.Replace(".", ":") & "'")

            iID = myRows("ID").ToString
            ' A reference on an untimed "-100" row is treated as ID 0.
            If iID = -100 Then
                iID = 0
            End If

            ' For iID 10, strID is "'6','7',...,'14'", which selects up to four lines on each
            ' side.
            strID = ""
            For iRn As Integer = -4 To 4
                If iRn <> 4 Then
                    strID = strID & "'" & (iID + iRn).ToString & "',"
                Else
                    strID = strID & "'" & (iID + iRn).ToString & "'"
                End If
            Next
            ' iLrc is one less than the number of lines found. When none is found it is set to 1,
            ' and the loops below then leave slots 0 to 6 empty.
            iLrc = myDatatable.Select("ID in (" & strID & ")").Length - 1
            If iLrc = -1 Then
                iLrc = 1
            End If

            ' Clears the leading slots that the right-aligned fill below does not reach.
            For i As Integer = 0 To 9 - iLrc - 2
                aryLrc(i) = ""
            Next
            iLrcCount = 0
            For Each myLrcRows As DataRow In myDatatable.Select("ID in (" & strID & ")", "lrctime")
                ' With nine lines found (iID 10), slots 0 to 8 take IDs 6 to 14. For iID 2, IDs 0
                ' to 6 give iLrc 6, slots 0 and 1 are cleared and IDs fill slots 2 to 8, which
                ' puts ID 2 in slot 4.
                If iID > 8 Then  '当前指针大于8
                    aryLrc(iLrcCount) = myLrcRows("content").ToString
                Else
                    aryLrc(9 - iLrc - 1 + iLrcCount) = myLrcRows("content").ToString
                End If
                iLrcCount += 1
            Next

            ' Only the first matching row is used.
            Exit For
        Next

        l1.Text = aryLrc(0)
        l2.Text = aryLrc(1)
        l3.Text = aryLrc(2)
        l4.Text = aryLrc(3)
        l5.Text = aryLrc(4)
        l6.Text = aryLrc(5)
        l7.Text = aryLrc(6)
        l8.Text = aryLrc(7)
        l9.Text = aryLrc(8)
        ' While MainForm.Panel1 is hidden, the title and slots 3 to 5 are mirrored to the main
        ' status label.
        If AppManager.MainForm.Panel1.Visible = False Then
            AppManager.MainForm.lblStatus.Text = mstrTitle & "   " & aryLrc(3) & "  |  " & aryLrc(4) & "  |  " & aryLrc(5)
        End If
    End Sub

    ''' <summary>
    ''' Called from MusicListen_Load. Cancellation is enabled so startRunBG can call CancelAsync.
    ''' </summary>
    Private Sub iniBackGround()
        m_AsyncWorker.WorkerReportsProgress = True
        m_AsyncWorker.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorker.RunWorkerCompleted, AddressOf bwAsync_RunWorkerCompleted
        AddHandler m_AsyncWorker.DoWork, AddressOf bwAsync_DoWork
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Its URL input comes only from DVList.Tag, which must be set
    ''' before startRunBG.
    ''' </summary>
    Private Sub bwAsync_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' ++ 设置线程自运行函数 ++
        Try

            If Not DVList.Tag Is Nothing Then
                ' The returned string becomes e.Result for the completion handler. With a Tag of
                ' Nothing, the result stays Nothing.
                e.Result = dowithXmlMusic(DVList.Tag.ToString)
            End If

        Catch ex As Exception
            modFunction.ShowStandardError(ex, "bwAsync1_DoWork")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends, so it can update DVList and start play. Exceptions
    ''' inside it are swallowed.
    ''' </summary>
    Private Sub bwAsync_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then

            Else
                Dim strResult As String = e.Result.ToString
                Dim strSql As String

                ' Checked before mType. Only the "downloadlrc" branch of dowithXmlMusic returns
                ' "nolrc".
                If strResult = "nolrc" Then
                    PanelLrc.Tag = Nothing
                    getMusicTitle("", "没有找到歌词,可以尝试重新搜索音乐!")
                    Exit Sub
                End If

                Select Case mType
                    Case "download"
                        If strResult <> "" Then
                            Dim strUrls As String
                            strUrls = My.Computer.FileSystem.ReadAllText(strResult, System.Text.Encoding.Default)
                            DVList.Rows(mIntRow).Cells("ListLocal").Value = strUrls
                            strSql = "update TMUSIC set MLocal='" & Replace(strUrls, "'", "''") & "' where MID='" & Replace(Convert.ToString(DVList.Rows(mIntRow).Cells("ListID").Value), "'", "''") & "'"
                            DBBase.AppDB.ExecuteSql(modBas.sysParams, strSql)

                            ' Only the first address is played and saved to disk.
                            startPlay(strUrls.Split("▓")(0))
                            startDownloadFile(strUrls.Split("▓")(0))
                        End If
                    Case "downloadlrc"
                        If strResult <> "" Then

                            Dim myLrcFile As String
                            Dim strContent As String = ""
                            Dim strHash As String
                            '//解析XML URL
                            Dim doc As XmlDocument = New XmlDocument()
                            doc.XmlResolver = Nothing
                            doc.LoadXml(strResult)
                            ' Lyrics are searched for in the children of every "item" element.
                            Dim listNodes As XmlNodeList = doc.GetElementsByTagName("item")

                            For Each root As XmlNode In listNodes
                                For Each element As XmlNode In root.ChildNodes
                                    '可以直接操作节点对象，也可以取节点的各种属性
                                    Select Case element.Name
                                        ' Each "geci" found overwrites the last one, so the last
                                        ' one in the document is used.
                                        Case "geci"
                                            strContent = element.InnerText
                                    End Select
                                Next
                            Next
                            If strContent.Trim() <> "" Then
                                strHash = getUrlHashValue(mLrc)
                                If System.IO.Directory.Exists(Application.StartupPath & "\Music\Lrc") = False Then
                                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Music\Lrc")
                                End If
                                myLrcFile = Application.StartupPath & "\Music\Lrc\" & strHash & ".lrc"

                                ' A line break before every "[" puts each timestamp on its own
                                ' line, which is the layout getLrcDataTable splits on. The file
                                ' name uses the same hash of mLrc as getMusicLrc, so the next play
                                ' finds it in the cache.
                                My.Computer.FileSystem.WriteAllText(myLrcFile, strContent.Trim.Replace("[", vbCrLf & "["), False, System.Text.Encoding.Default)
                                ' mLrc now holds the file path, while the cache name was derived
                                ' from the earlier source value.
                                mLrc = myLrcFile
                                getLrcDataTable(myLrcFile)
                            End If
                        End If

                End Select
            End If
        Catch ex As Exception

        End Try

    End Sub

#Region "findMusic"
    ''' <summary>
    ''' Fetches url and returns a string that depends on mType. "" returns a cache file path.
    ''' "download" returns the path of a file of "▓"-joined song addresses, or "" when the page is
    ''' empty. "downloadlrc" returns the page itself, or "nolrc".
    ''' </summary>
    Public Function dowithXmlMusic(ByVal url As String) As String
        Dim strSource As String = ""
        Dim mValue As String = ""
        Dim strHash As String
        Dim strPath As String
        Dim strWebSource As String

        Try
            Select Case mType
                Case ""

                    strHash = getUrlHashValue(url)
                    If System.IO.Directory.Exists(Application.StartupPath & "\Music\tmp") = False Then
                        System.IO.Directory.CreateDirectory(Application.StartupPath & "\Music\tmp")
                    End If
                    strPath = Application.StartupPath & "\Music\tmp\" & strHash & ".xml"
                    ' A page already cached under the same hash is not fetched again.
                    If System.IO.File.Exists(strPath) = False Then

                        strSource = GetSource(url)

                        '如果是防采集页面
                        If strSource.IndexOf("需要对自动化大批量的查询进行验证") > -1 Then
                            ' A page containing the verification notice returns "False" followed
                            ' by url, not a path.
                            Return "False" & url
                        End If
                        If strSource.Trim <> "" Then
                            My.Computer.FileSystem.WriteAllText(strPath, strSource, False, System.Text.Encoding.Default)
                        End If
                    End If
                    ' The path is returned even when nothing was written because the page was
                    ' empty.
                    mValue = strPath

                Case "download"
                    strWebSource = GetSource(url)
                    '如果是防采集页面
                    If strWebSource.IndexOf("需要对自动化大批量的查询进行验证") > -1 Then
                        Return "False" & url
                    End If

                    If strWebSource.Trim <> "" Then
                        Dim doc As XmlDocument
                        Dim listNodes As XmlNodeList

                        ' Two page formats are read: XML with a downloadList element, or HTML
                        ' whose links are scanned.
                        If strWebSource.IndexOf("<downloadList>") > -1 Then
                            doc = New XmlDocument()
                            doc.XmlResolver = Nothing
                            doc.LoadXml(strWebSource)
                            listNodes = doc.GetElementsByTagName("downloadList")

                            mValue = ""
                            For Each root As XmlNode In listNodes
                                For Each element As XmlNode In root.ChildNodes
                                    '可以直接操作节点对象，也可以取节点的各种属性
                                    Select Case element.Name
                                        Case "urls"
                                            ' Both "urls" and "urlsource" values are added in
                                            ' document order, each followed by "▓".
                                            mValue &= element.InnerText & "▓"
                                        Case "urlsource"
                                            mValue &= element.InnerText & "▓"
                                    End Select
                                Next
                            Next
                        Else
                            ' Matches each opening anchor tag in the form <a href="...">.
                            Dim strReg As String = "<a href="".*?"">"
                            Dim matchCollection As MatchCollection = New System.Text.RegularExpressions.Regex(strReg, RegexOptions.IgnoreCase).Matches(strWebSource)

                            Dim iI As Integer = 0
                            Dim iCount As Integer = matchCollection.Count - 1
                            Dim strMatch As String

                            For iI = 0 To iCount
                                strMatch = matchCollection.Item(iI).Value()

                                If strMatch.IndexOf("." & DVList.Rows(mIntRow).Cells("ListFormat").Value.ToString) > -1 And strMatch.IndexOf("javascript") = -1 Then

                                    mValue &= strMatch.Replace("<a href=""", "").Replace(""">", "") & "▓"

                                End If
                            Next
                        End If

                        ' The address list is written to a file named by the hash of url. The
                        ' completion handler reads it back.
                        strHash = getUrlHashValue(url)
                        If System.IO.Directory.Exists(Application.StartupPath & "\Music\tmp") = False Then
                            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Music\tmp")
                        End If
                        strPath = Application.StartupPath & "\Music\tmp\" & strHash & ".xml"
                        My.Computer.FileSystem.WriteAllText(strPath, mValue, False, System.Text.Encoding.Default)
                        mValue = strPath

                    End If

                Case "downloadlrc"
                    strWebSource = GetSource(url)

                    mValue = strWebSource
                    ' An empty or blank page becomes "nolrc", which makes the completion handler
                    ' clear the lyrics.
                    If mValue.Trim = "" Then
                        mValue = "nolrc"
                    End If
            End Select


        Catch ex As Exception

        End Try
        ' Any exception is swallowed, and whatever mValue held at that point is returned.
        Return mValue
    End Function


    ''' <summary>
    ''' For "a&lt;br&gt;b&lt;i&gt;c&lt;/i&gt;" it returns "a" &amp; vbCrLf &amp; "bc". Each tag
    ''' found is removed everywhere it occurs.
    ''' </summary>
    Private Function getCleanText(ByVal strContent As String)
        If strContent.Trim <> "" Then

            ' <br> and &nbsp; become line breaks before all remaining tags are stripped.
            strContent = strContent.Replace("<br>", vbCrLf)
            strContent = strContent.Replace("&nbsp;", vbCrLf)

            Dim strReg As String = "<.*?>"
            Dim matchCollection As MatchCollection = New System.Text.RegularExpressions.Regex(strReg, RegexOptions.IgnoreCase).Matches(strContent)

            Dim iI As Integer = 0
            Dim iCount As Integer = matchCollection.Count - 1
            Dim strMatch As String

            For iI = 0 To iCount
                strMatch = matchCollection.Item(iI).Value()
                strContent = strContent.Replace(strMatch, "")
            Next

        End If

        Return strContent
    End Function

    Public Sub startRunBG()
        Try
            ' While a fetch is running, this only requests cancellation. The new request is not
            ' started, and mType and DVList.Tag keep the values the caller set.
            If m_AsyncWorker.IsBusy = True Then
                m_AsyncWorker.CancelAsync()
            Else

                m_AsyncWorker.RunWorkerAsync()


            End If
        Catch ex As Exception
            modFunction.ShowStandardError(ex, "startRunBG1")
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Grid setup comes before mBooSize is set True, so the first width pass runs on a configured
    ''' grid.
    ''' </summary>
    Private Sub MusicListen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ini_ListGridView(DVList)
        iniBackGround()
        mBooSize = True
        setDVListWidth()
    End Sub

    ''' <summary>
    ''' strQuery is placed between the table name and the ORDER BY, so callers pass an empty string
    ''' or a WHERE clause. Rows come newest MDate first.
    ''' </summary>
    Public Sub getMusicList(ByVal strQuery As String)
        Dim strSql As String = "select * from TMUSIC " & strQuery & " order by MDate desc"
        Dim mDS As DataSet = DBBase.AppDB.getDataSet(modBas.sysParams, strSql)
        ' The list is cleared even when the query returns no rows.
        DVList.Rows.Clear()
        If mDS.Tables(0).Rows.Count > 0 Then
            Dim myRow As DataRow
            For Each myRow In mDS.Tables(0).Rows
                ' Values follow the grid's column order: unchecked box, then name, size, singer,
                ' local path, remote URL, type, lyrics source and ID.
                DVList.Rows.Add(New Object() {False, _
                    myRow("MName").ToString, _
                    myRow("MSize").ToString, _
                    myRow("MSinger").ToString, _
                    myRow("MLocal").ToString, _
                    myRow("MRemote").ToString, _
                    myRow("MType").ToString, _
                    myRow("MLrc").ToString, _
                    myRow("MID").ToString
                    })
            Next
        End If
    End Sub


    ''' <summary>
    ''' Ticks every 333 ms. Any stopped state moves to another row: the next one in order, wrapping
    ''' to row 0 after the last, or a random one when My.Settings.Rand is true. While the worker is
    ''' busy, a row being fetched plays when its fetch completes, so no row is moved to.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer1.Tick
        Select Case MP.playState

            Case WMPPlayState.wmppsStopped
                If m_AsyncWorker.IsBusy Then Exit Select
                If mIntPlay < DVList.Rows.Count - 1 Then
                    If My.Settings.Rand = True Then
                        ' Next(0, Count) excludes Count, so any existing row can come up,
                        ' including the one that just ended.
                        mIntPlay = (New Random).Next(0, DVList.Rows.Count)
                    Else
                        mIntPlay = mIntPlay + 1
                    End If
                    PlayUrl(mIntPlay)
                Else
                    If My.Settings.Rand = True Then
                        mIntPlay = (New Random).Next(0, DVList.Rows.Count)
                    Else
                        mIntPlay = 0
                    End If
                    PlayUrl(mIntPlay)
                End If

            Case WMPPlayState.wmppsPaused

            Case WMPPlayState.wmppsPlaying
                ' The position string is what showLrc matches against the stored lyric times.
                showLrc(MP.Ctlcontrols.currentPositionString)

            Case WMPPlayState.wmppsReady

            Case WMPPlayState.wmppsUndefined

            Case WMPPlayState.wmppsWaiting

        End Select
    End Sub

    Private Sub PlayUrl(ByVal i As Integer)
        Try
            mIntRow = i
            mstrTitle = "正在播放:" & DVList.Rows(mIntRow).Cells("ListName").Value.ToString

            mLrc = DVList.Rows(mIntRow).Cells("ListLrc").Value.ToString
            If DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString <> "" Then
                If DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.IndexOf("http://") = -1 Then
                    If IO.File.Exists(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString) Then
                        startPlay(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.Split("▓")(0))
                    Else
                        mType = "download"
                        DVList.Tag = DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString
                        startRunBG()
                    End If
                Else
                    startPlay(DVList.Rows(mIntRow).Cells("ListLocal").Value.ToString.Split("▓")(0))
                End If
            Else
                mType = "download"
                DVList.Tag = DVList.Rows(mIntRow).Cells("ListRemote").Value.ToString
                startRunBG()
            End If

            ' Setting the current cell scrolls the grid to the row and marks it as playing.
            DVList.CurrentCell = DVList.Rows(mIntRow).Cells(1)

        Catch ex As Exception
            modFunction.ShowStandardError(ex, "stratDownloadFile")
        End Try
    End Sub


    ''' <summary>
    ''' A non-Nothing Tag turns the handler off, so code can set Checked without changing the
    ''' setting.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Tag IsNot Nothing Then Exit Sub
        ' Checked means sequential order: Rand becomes False.
        My.Settings.Rand = Not RadioButton1.Checked
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        '//playoneclick
        Try
            ' Plays the current row of the main form's MusicListen1 list. An empty list does
            ' nothing.
            If AppManager.MainForm.MusicListen1.DVList.Rows.Count > 0 Then
                PlayUrl(AppManager.MainForm.MusicListen1.DVList.CurrentCell.RowIndex)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Searches for the text in l4. The first open frmMusic tab is reused; otherwise a new one is
    ''' added but not selected.
    ''' </summary>
    Private Sub l7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles l7.Click
        Try
            For Each tabs As TabPage In AppManager.MainForm.tc1.TabPages
                If TypeOf tabs.Form Is frmMusic Then
                    Dim ChildForm As frmMusic = DirectCast(tabs.Form, frmMusic)
                    ChildForm.TextBoxMusic.Text = l4.Text
                    ' Calling Button2_Click directly runs that form's search with the text just
                    ' set.
                    ChildForm.Button2_Click(Nothing, Nothing)

                    tabs.Select()
                    Exit Sub
                End If
            Next

            Dim ChildForm1 As New frmMusic
            Dim NewTab As New TabPage(ChildForm1)
            AppManager.MainForm.tc1.TabPages.Add(NewTab.Form)

            ChildForm1.TextBoxMusic.Text = l4.Text
            ChildForm1.Button2_Click(Nothing, Nothing)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Same as l7_Click, but searches for the text in l5.
    ''' </summary>
    Private Sub l8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles l8.Click
        '//模糊查询歌手
        Try
            For Each tabs As TabPage In AppManager.MainForm.tc1.TabPages
                If TypeOf tabs.Form Is frmMusic Then
                    Dim ChildForm As frmMusic = DirectCast(tabs.Form, frmMusic)
                    ChildForm.TextBoxMusic.Text = l5.Text
                    ChildForm.Button2_Click(Nothing, Nothing)

                    tabs.Select()
                    Exit Sub
                End If
            Next

            Dim ChildForm1 As New frmMusic
            Dim NewTab As New TabPage(ChildForm1)
            AppManager.MainForm.tc1.TabPages.Add(NewTab.Form)

            ChildForm1.TextBoxMusic.Text = l5.Text
            ChildForm1.Button2_Click(Nothing, Nothing)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every selected row from TMUSIC and from the grid after a Yes answer, then moves the
    ''' current cell near the removed rows.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Dim iRow As Integer = 0
        ' The rows chosen are noted first: a song starting while the question is open, or
        ' removing the current row, selects another row.
        Dim booChosen(DVList.Rows.Count - 1) As Boolean
        For i As Integer = 0 To DVList.Rows.Count - 1
            booChosen(i) = DVList.Rows(i).Selected
        Next
        If MsgBox("您确定要删除所选的音乐吗？", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "系统提示") <> vbYes Then
            Exit Sub
        End If
        Try
            ' Walks backwards so RemoveAt does not shift rows still to be checked. iRow ends as
            ' the lowest deleted index.
            For i As Integer = DVList.Rows.Count - 1 To 0 Step -1
                If booChosen(i) = True Then
                    ' Each row is deleted by its own statement. Quotes in the ID are doubled.
                    Dim strSql As String = "delete from TMUSIC where MID='" & DVList.Rows(i).Cells("ListID").Value.ToString.Replace("'", "''") & "' "
                    DBBase.AppDB.ExecuteSql(modBas.sysParams, strSql)
                    DVList.Rows.RemoveAt(i)
                    iRow = i
                End If
            Next

            If DVList.RowCount > 0 Then
                Dim iCol As Integer = 0
                ' Finds the first column whose cell in row 0 is visible.
                For iI As Integer = 0 To DVList.ColumnCount - 1
                    If DVList.Rows(0).Cells(iI).Visible = True Then
                        iCol = iI
                        Exit For
                    End If
                Next

                ' When the first visible column is column 0, the current cell is not moved.
                If iCol > 0 Then
                    ' Deleting rows 3 and 5 leaves iRow 3, so row 2 becomes current. An iRow of 0
                    ' stays on row 0.
                    DVList.CurrentCell = DVList.Rows(Math.Max(iRow - 1, 0)).Cells(iCol)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub downloader_DownloadError(ByVal sender As Object, ByVal e As Downloader.Core.DownloadErrorEventArgs) Handles downloader.DownloadError

    End Sub

    ''' <summary>
    ''' Raised off the UI thread, so Invoke runs UpdateProgress on the form's thread.
    ''' </summary>
    Private Sub downloader_DownloadProgressChanged(ByVal sender As Object, ByVal e As Downloader.Core.DownloadProgressEventArgs) Handles downloader.DownloadProgressChanged
        Invoke(New ParamMethodInvoker(AddressOf UpdateProgress), e.BytesRead, e.TotalBytes, e.Message)
    End Sub

    ''' <summary>
    ''' Saves strFileUrl into the music folder. The request is ignored while downloader is already
    ''' running.
    ''' </summary>
    Private Sub startDownloadFile(ByVal strFileUrl As String)
        _IsPaused = False
        If HasErrors() Then
            Return
        End If

        If Not downloader.IsRunning Then

            ' The row comes from DVList.CurrentCell at call time, not from mIntRow.
            mIntDownload = DVList.CurrentCell.RowIndex
            downloader.FileURL = strFileUrl
            If System.IO.Directory.Exists(My.Settings.MusicFolder) = False Then
                System.IO.Directory.CreateDirectory(My.Settings.MusicFolder)
            End If
            ' The folder setting is used as a prefix exactly as it is, with no separator added. A
            ' name of "A/B" with an address ending ".mp3" gives "A_B.mp3" after it.
            mDownloadFile = My.Settings.MusicFolder & getDownloadFileName(DVList.Rows(mIntDownload).Cells("ListName").Value.ToString & Strings.Right(strFileUrl, 4))
            downloader.DownloadPath = mDownloadFile

            downloader.TryDownload()

            ' UpdateButtons has an empty body, so this call changes nothing.
            UpdateButtons(downloader.IsRunning)

        End If
    End Sub

    ''' <summary>
    ''' Replaces each character that is invalid in a file name with "_", so "A:B?" becomes "A_B_".
    ''' </summary>
    Private Function getDownloadFileName(ByVal strName As String) As String
        For Each c As Char In System.IO.Path.GetInvalidFileNameChars()
            strName = strName.Replace(c, "_"c)
        Next
        Return strName
    End Function

    ''' <summary>
    ''' Called from the completion event. Each step is invoked on the UI thread in order: the bar is
    ''' reset, then the buttons, then the row status.
    ''' </summary>
    Private Sub DownloadFinished(ByVal successful As Boolean, ByVal aborted As Boolean)
        Invoke(New MethodInvoker(AddressOf ClearProgress))
        Invoke(New BooleanMethodInvoker(AddressOf UpdateButtons), False)

        Invoke(New UpdateStatusInvoker(AddressOf UpdateStatus), successful, aborted)

    End Sub

    Private Sub downloader_DownloadCompleted(ByVal sender As Object, ByVal e As Downloader.Core.DownloadCompleteEventArgs) Handles downloader.DownloadCompleted
        DownloadFinished(e.IsSuccessfull, e.IsAborted)

    End Sub

    ''' <summary>
    ''' Only a successful download changes anything: the row gets the local path and the status
    ''' "下载完成", and TMUSIC's MLocal is updated, so later plays use the file.
    ''' </summary>
    Private Sub UpdateStatus(ByVal successful As Boolean, ByVal aborted As Boolean)
        Dim message As String = String.Empty
        Dim strSql As String
        If successful Then
            message = "下载完成!"
            DVList.Rows(mIntDownload).Cells("ListLocal").Value = mDownloadFile
            DVList.Rows(mIntDownload).Cells("ListStatus").Value = "下载完成"
            strSql = "update TMUSIC set MLocal='" & Replace(mDownloadFile, "'", "''") & "' where MID='" & Replace(Convert.ToString(DVList.Rows(mIntDownload).Cells("ListID").Value), "'", "''") & "'"
            DBBase.AppDB.ExecuteSql(modBas.sysParams, strSql)
        ElseIf Not aborted Then
            message = "下载完成但有错误!"
        Else

        End If

    End Sub

    Private Sub ClearProgress()
        progress.Value = 0
    End Sub

    ''' <summary>
    ''' The status cell shows the percent with two decimals. 512000 of 2048000 bytes gives "25.00%".
    ''' Without both counts, the bar is reset.
    ''' </summary>
    Private Sub UpdateProgress(ByVal bytesRead As Long, ByVal totalBytes As Long, ByVal message As String)
        If bytesRead > 0 AndAlso totalBytes > 0 Then
            Dim mKB As Integer = Convert.ToInt32(bytesRead) / 1024
            Dim mTKB As Integer = Convert.ToInt32(totalBytes) / 1024
            Dim percent As Integer = Convert.ToInt32(bytesRead * 100 / totalBytes)
            DVList.Rows(mIntDownload).Cells("ListStatus").Value = Format(CSng(bytesRead * 100 / totalBytes), "0.00") & "%"
        Else

            progress.Value = 0
        End If
    End Sub

    Private Sub UpdateButtons(ByVal isRunning As Boolean)

    End Sub

    ''' <summary>
    ''' Clears myerror and returns False, so startDownloadFile always goes on.
    ''' </summary>
    Private Function HasErrors() As Boolean
        Me.myerror.Clear()
        Return False
    End Function


    Private Sub l6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles l6.Click

    End Sub

    ''' <summary>
    ''' Selects the first open frmMusic tab or adds a new one, without starting a search.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Try

            For Each tabs As TabPage In AppManager.MainForm.tc1.TabPages
                If TypeOf tabs.Form Is frmMusic Then
                    tabs.Select()
                    Exit Sub
                End If
            Next

            Dim ChildForm1 As New frmMusic
            Dim NewTab As New TabPage(ChildForm1)
            AppManager.MainForm.tc1.TabPages.Add(NewTab.Form)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' These delegate signatures match UpdateStatus, UpdateButtons and UpdateProgress, so those
    ''' methods can be passed to Invoke.
    ''' </summary>
    Private Delegate Sub UpdateStatusInvoker(ByVal successful As Boolean, ByVal aborted As Boolean)
    Private Delegate Sub BooleanMethodInvoker(ByVal value As Boolean)
    Private Delegate Sub ParamMethodInvoker(ByVal bytesRead As Long, ByVal totalBytes As Long, ByVal message As String)

    ''' <summary>
    ''' Shows frmMusicFolder as a modal dialog.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim myForm As New frmMusicFolder
        myForm.ShowDialog()
    End Sub


End Class
