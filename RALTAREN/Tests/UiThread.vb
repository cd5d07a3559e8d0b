Imports System.Threading

' The tests share one UI thread and the program's one main window, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test steps on one STA thread that pumps Windows Forms messages, as the program's own UI
''' thread does, and starts the program's main window there the way frmMain.Main does.
''' </summary>
Public Module UiThread
    Private mLoop As Control
    Private ReadOnly mLock As New Object

    ''' <summary>The texts of the message boxes shown, each answered with DialogAnswer.</summary>
    Public ReadOnly Messages As New List(Of String)
    Public DialogAnswer As DialogResult = DialogResult.Yes
    ''' <summary>What to do with a modal form that is not a message box (Nothing: cancel it).</summary>
    Public OnDialog As Action(Of Form)
    ''' <summary>What the UI thread's event handlers threw, where the program would show a dialog.</summary>
    Public ReadOnly Errors As New List(Of Exception)

    ''' <summary>Answers the modal forms that the program opens, as a user would.</summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal AndAlso f.Visible Then
                Dim text = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If text IsNot Nothing Then
                    Messages.Add(CStr(text.GetValue(f)))
                    f.DialogResult = DialogAnswer
                ElseIf OnDialog IsNot Nothing Then
                    OnDialog(f)
                Else
                    f.DialogResult = DialogResult.Cancel
                End If
            End If
        Next
    End Sub

    Private Sub EnsureLoop()
        SyncLock mLock
            If mLoop IsNot Nothing Then Exit Sub
            Dim ready As New ManualResetEvent(False)
            Dim failed As Exception = Nothing
            Dim t As New Thread(Sub()
                                    Try
                                        Dim c As New Control
                                        c.CreateControl()
                                        Dim h As IntPtr = c.Handle
                                        AddHandler Application.ThreadException, Sub(o, ex) Errors.Add(ex.Exception)
                                        Dim watch As New System.Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
                                        AddHandler watch.Tick, AddressOf AnswerDialogs
                                        mLoop = c
                                    Catch ex As Exception
                                        failed = ex
                                        Exit Sub
                                    Finally
                                        ready.Set()
                                    End Try
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ' The test host swallows a thread's exception: a UI thread that could not start is reported here.
            ready.WaitOne()
            If failed IsNot Nothing Then Throw New InvalidOperationException("The UI thread did not start", failed)
        End SyncLock
    End Sub

    ''' <summary>Runs the step on the UI thread and rethrows what it throws.</summary>
    Public Sub Run(ByVal stepToRun As Action)
        EnsureLoop()
        Dim err As Exception = Nothing
        mLoop.Invoke(New MethodInvoker(Sub()
                                           Try
                                               stepToRun()
                                           Catch ex As Exception
                                               err = ex
                                           End Try
                                       End Sub))
        If err IsNot Nothing Then Throw New Exception(err.ToString, err)
    End Sub

    Public Function Eval(Of T)(ByVal f As Func(Of T)) As T
        Dim result As T = Nothing
        Run(Sub() result = f())
        Return result
    End Function

    ''' <summary>Waits, with the UI thread running, until the condition holds there.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            If Eval(condition) Then Return True
            Thread.Sleep(100)
        Loop While Now < until
        Return False
    End Function

    ''' <summary>
    ''' Starts the program as frmMain.Main does (without a second message loop), on a fresh TY.mdb
    ''' made from TY.sql.
    ''' </summary>
    Public Function StartProgram() As RALTAREN.frmMain
        ' Mono's settings provider reads the entry assembly's .config, and the test host has none:
        ' DBBase gets the provider that the program's app.config names.
        Dim dbSettings = GetType(DBBase.AppDB).Assembly.GetType("DBBase.My.MySettings").GetProperty("Default").GetValue(Nothing)
        CType(dbSettings, Configuration.ApplicationSettingsBase)("OleDbInvariantName") = "JetSqlite"
        Run(Sub()
                If RALTAREN.AppManager.MainForm IsNot Nothing Then RALTAREN.AppManager.MainForm.Dispose()
                ' Under the test host the program's folder (Application.StartupPath) is the host's.
                IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TY.sql"), IO.Path.Combine(Application.StartupPath, "TY.sql"), True)
                IO.File.Delete(IO.Path.Combine(Application.StartupPath, "TY.mdb"))
                RALTAREN.AppManager.MainForm = New RALTAREN.frmMain
                RALTAREN.AppManager.MainForm.Show()
            End Sub)
        Return RALTAREN.AppManager.MainForm
    End Function
End Module
