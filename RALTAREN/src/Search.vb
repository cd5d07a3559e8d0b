' Runs one keyword search against Google and Baidu at once and shows both result lists on one
' generated HTML page. A click or Enter stores the key, clears both results and starts one
' BackgroundWorker per engine. Each worker downloads its results page, and its completion handler,
' on the UI thread, times it, strips line breaks and cuts out the results block. Whichever engine
' finishes second finds the other result non-empty and calls showResult, which fills the
' search.htm template, writes it to a folder named by the key's hash value and opens it in the
' browser form kept in Tag. The form-level fields are the state the two workers and their handlers
' share.
Imports System.Text.RegularExpressions

Public Class Search

    ''' <summary>
    ''' Hides rather than closes, so the form keeps its fields and workers for the next time it is
    ''' shown.
    ''' </summary>
    Private Sub pbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbClose.Click
        Me.Visible = False
    End Sub
    ''' <summary>
    ''' Each worker gets its handlers once, from Load; worker 1 fetches Google and worker 2 fetches
    ''' Baidu.
    ''' </summary>
    Private m_AsyncWorker1 As New System.ComponentModel.BackgroundWorker()
    Private m_AsyncWorker2 As New System.ComponentModel.BackgroundWorker()

    Dim mBooOk1 As Boolean = False
    Dim mBooOk2 As Boolean = False

    Dim mGoogleResult As String = ""
    Dim mBaiduResult As String = ""

    Dim mKey As String = ""

    ''' <summary>
    ''' Results per page, kept as text because it is pasted straight into the num= and rn=
    ''' parameters of both URLs; it is loaded from and saved to the SearchCount setting.
    ''' </summary>
    Dim mCount As String = "100"

    ''' <summary>
    ''' Set just before each worker starts; the completion handlers subtract these to get the
    ''' elapsed milliseconds shown on the page.
    ''' </summary>
    Dim mGoogleTime As DateTime = Now
    Dim mBaiduTime As DateTime = Now

    Dim mGoogleTimeResult As String = ""
    Dim mBaiduTimeResult As String = ""

    Private Sub iniBackGround1()
        m_AsyncWorker1.WorkerReportsProgress = True
        m_AsyncWorker1.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorker1.RunWorkerCompleted, AddressOf bwAsync1_RunWorkerCompleted
        AddHandler m_AsyncWorker1.DoWork, AddressOf bwAsync1_DoWork
    End Sub
    Private Sub bwAsync1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)

            e.Result = GetSourceHtml("http://www.google.cn/search?as_q=" & Uri.EscapeDataString(mKey) & "&hl=zh-CN&newwindow=1&num=" & mCount & "&btnG=Google+%E6%90%9C%E7%B4%A2&as_epq=&as_oq=&as_eq=&lr=&cr=&as_ft=i&as_filetype=&as_qdr=all&as_occt=any&as_dt=i&as_sitesearch=&as_rights=")
            ' A click during the download asked for a new search: this result is not used.
            If worker.CancellationPending Then e.Cancel = True

        Catch ex As Exception
            ' When the fetch throws here, e.Error stays Nothing and e.Result stays Nothing. The
            ' completed handler's e.Result.ToString then throws, and its catch hides the progress
            ' image.
            ShowStandardError(ex, "bwAsync1_DoWork")
        End Try

    End Sub
    Private Sub bwAsync1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If (e.Error IsNot Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
                ' A click made while this run was busy asked for a new search.
                startRunBG1()
            Else
                ' Taken before any parsing, so it covers the download and the wait for this
                ' handler; CLng rounds, so 1234.6 ms becomes "1235".
                mGoogleTimeResult = CLng((Now - mGoogleTime).TotalMilliseconds).ToString
                mGoogleResult = e.Result.ToString

                mGoogleResult = mGoogleResult.Replace(vbCr, "")
                mGoogleResult = mGoogleResult.Replace(vbLf, "")
                mGoogleResult = mGoogleResult.Replace("/url?q=", "")

                mGoogleResult = getGoogleResult(mGoogleResult)

                ' An empty Baidu result means that worker has not finished this search yet,
                ' because Button1_Click cleared it; so only the second handler to finish builds
                ' the page.
                If mBaiduResult <> "" Then
                    showResult()
                End If
            End If
        Catch ex As Exception
            PictureBox2.Visible = False
        End Try
    End Sub
    Private Function showResult() As Boolean
        Try
            ' The template is read in the system's default code page and written as UTF-8;
            ' String.Replace swaps every occurrence of each $Name$ marker.
            Dim mContent As String = My.Computer.FileSystem.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "\search.htm", System.Text.Encoding.Default)
            mContent = mContent.Replace("$Title$", TextBoxKey.Text.Trim)
            ' Needs mGoogleResult to hold the current Google block, since getSameResult looks up
            ' Baidu links in it.
            mContent = mContent.Replace("$GoogleBaidu$", getSameResult(mBaiduResult))
            mContent = mContent.Replace("$GoogleTime$", mGoogleTimeResult)
            mContent = mContent.Replace("$BaiduTime$", mBaiduTimeResult)
            mContent = mContent.Replace("$Google$", mGoogleResult)
            mContent = mContent.Replace("$Baidu$", mBaiduResult)
            Dim mKeyValue As String = getUrlHashValue(mKey)
            If Not System.IO.Directory.Exists(G_TEMP_PATH & mKeyValue) Then
                System.IO.Directory.CreateDirectory(G_TEMP_PATH & mKeyValue)
            End If
            Dim mFileName As String = G_TEMP_PATH & mKeyValue & "\" & mKeyValue & ".html"
            My.Computer.FileSystem.WriteAllText(mFileName, mContent, False, System.Text.Encoding.UTF8)
            ' Tag must hold the frmWeb that shows the page; otherwise the cast or Navigate throws
            ' and the message box shows the error.
            Dim fForm As frmWeb = Me.Tag
            fForm.WB.Navigate(mFileName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Reached after the catch too, so the progress image is hidden whether or not the page was
        ' written.
        PictureBox2.Visible = False

    End Function
    Private Function getSameResult(strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim <> "" Then
            ' Lazy match, so each table ends at its first </table> and consecutive tables come out
            ' separately.
            Dim sPattern As String = "<table border=.*?</table>"
            Dim ms As MatchCollection = New Regex(sPattern, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            Dim hTable As String = ""
            For i = 0 To ms.Count - 1
                hTable = ms(i).Value
                Dim mLinkResult As String = getLinkResult(hTable)
                If mLinkResult <> "" AndAlso mGoogleResult.IndexOf(mLinkResult) > -1 Then
                    strReturn += hTable & "<br>"
                End If
            Next
        End If
        Return strReturn
    End Function
    Private Function getLinkResult(strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim <> "" Then
            Dim sPattern As String = "http://.*?"" target="
            Dim ms As MatchCollection = New Regex(sPattern, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer
            For i = 0 To ms.Count - 1
                strReturn = ms(i).Value
                strReturn = strReturn.Replace(""" target=", "")
                Exit For
            Next
        End If
        Return strReturn
    End Function
    ''' <summary>
    ''' Returns only the first &lt;div&gt;&lt;ol&gt;…&lt;/ol&gt;&lt;/div&gt; block, tags included,
    ''' or "" when the page has none.
    ''' </summary>
    Private Function getGoogleResult(strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim <> "" Then
            Dim sPattern As String = "<div><ol>.*?</ol></div>"
            Dim ms As MatchCollection = New Regex(sPattern, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer
            For i = 0 To ms.Count - 1
                strReturn = ms(i).Value
                Exit For
            Next
        End If
        Return strReturn
    End Function
    Private Sub startRunBG1()
        Try
            ' A click while this worker is still running asks it to cancel; the run then starts
            ' again for the new key when it completes.
            If m_AsyncWorker1.IsBusy Then
                m_AsyncWorker1.CancelAsync()
            Else
                m_AsyncWorker1.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBG1")
        End Try
    End Sub
    Private Sub iniBackGround2()
        m_AsyncWorker2.WorkerReportsProgress = True
        m_AsyncWorker2.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorker2.RunWorkerCompleted, AddressOf bwAsync2_RunWorkerCompleted
        AddHandler m_AsyncWorker2.DoWork, AddressOf bwAsync2_DoWork
    End Sub
    Private Sub bwAsync2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)
            e.Result = GetSourceHtml("http://www.baidu.com/s?tn=baiduadv&q1=" & URLEncode(mKey) & "&q2=&q3=&q4=&rn=" & mCount & "&lm=0&ct=0&ft=&q5=&q6=")
            If worker.CancellationPending Then e.Cancel = True

        Catch ex As Exception
            ShowStandardError(ex, "bwAsync2_DoWork")
        End Try

    End Sub
    Private Sub bwAsync2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If (e.Error IsNot Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
                ' The rerun reads mKey when it starts, so it searches for the key of the latest
                ' click.
                startRunBG2()
            Else
                mBaiduTimeResult = CLng((Now - mBaiduTime).TotalMilliseconds).ToString
                mBaiduResult = e.Result.ToString

                mBaiduResult = mBaiduResult.Replace(vbCr, "")
                mBaiduResult = mBaiduResult.Replace(vbLf, "")
                mBaiduResult = mBaiduResult.Replace("href=""http://", "h0ref=""http://")
                mBaiduResult = mBaiduResult.Replace("href=""", "href=""http://www.baidu.com/")
                mBaiduResult = mBaiduResult.Replace("h0ref=""http://", "href=""http://")

                mBaiduResult = getBaiduResult(mBaiduResult)

                ' Same check as the Google handler, the other way round.
                If mGoogleResult <> "" Then
                    showResult()
                End If
            End If
        Catch ex As Exception
            PictureBox2.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first block from the ScriptDiv marker to &lt;br clear=all&gt;, with the marker's
    ''' wrapper and the closing &lt;br&gt;&lt;br clear=all&gt; cut off, or "" when the page lacks
    ''' the marker.
    ''' </summary>
    Private Function getBaiduResult(strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim <> "" Then
            Dim sPattern As String = "<DIV id=ScriptDiv></DIV>.*?<br clear=all>"
            Dim ms As MatchCollection = New Regex(sPattern, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer
            For i = 0 To ms.Count - 1
                strReturn = ms(i).Value
                strReturn = strReturn.Replace("<DIV id=ScriptDiv></DIV></td></tr></table>", "")
                strReturn = strReturn.Replace("<br><br clear=all>", "")
                Exit For
            Next
        End If
        Return strReturn
    End Function
    Private Sub startRunBG2()
        Try
            If m_AsyncWorker2.IsBusy Then
                m_AsyncWorker2.CancelAsync()
            Else
                Me.m_AsyncWorker2.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBG2")
        End Try
    End Sub


    Private Sub Search_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGround1()
        iniBackGround2()

        ' A saved value other than "100" or "50" selects the third button, yet mCount takes the
        ' saved text as it is. A saved "30" checks RadioButton3 while searches still ask for 30
        ' results.
        Select Case My.Settings.SearchCount
            Case "100"
                RadioButton1.Checked = True
            Case "50"
                RadioButton2.Checked = True
            Case Else
                RadioButton3.Checked = True
        End Select

        mCount = My.Settings.SearchCount

        ' Setting Tag last makes the CheckedChanged events raised by the Select above return
        ' early, so loading does not rewrite the setting.
        RadioButton1.Tag = ""
    End Sub
 
    Public Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.PictureBox2.Visible = True
        ' Lets the progress image paint before the workers start.
        Application.DoEvents()
        ' Both are cleared so each completion handler's test for a non-empty other result only
        ' passes once the other engine has finished this search.
        mGoogleResult = ""
        mBaiduResult = ""
        ' The workers search for this key; they can't read the text box from their threads.
        mKey = TextBoxKey.Text.Trim

        mGoogleTime = Now
        startRunBG1()

        mBaiduTime = Now
        startRunBG2()
    End Sub

    Private Sub TextBoxKey_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxKey.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The click handler does not use its arguments, so Nothing is passed for both.
            Button1_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Handles all three buttons, so one switch can run it twice, once for the button losing the
    ''' check and once for the one gaining it. Each run writes whichever button is checked at that
    ''' moment to mCount and the setting.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
        If RadioButton1.Tag Is Nothing Then
            Exit Sub
        End If

        If RadioButton1.Checked Then
            mCount = "100"
        ElseIf RadioButton2.Checked Then
            mCount = "50"
        ElseIf RadioButton3.Checked Then
            mCount = "20"
        End If
        My.Settings.SearchCount = mCount
    End Sub

    Private Sub TextBoxKey_TextChanged(sender As Object, e As System.EventArgs) Handles TextBoxKey.TextChanged
    End Sub
End Class
