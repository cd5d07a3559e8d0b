Imports System.Threading

''' <summary>
''' Runs test steps on one STA thread that pumps Windows Forms messages, as the program's own UI
''' thread does, and starts the program's main window there the way frmMain.Main does.
''' </summary>
Public Module UiThread
    Private mLoop As Control
    Private ReadOnly mLock As New Object

    Private Sub EnsureLoop()
        SyncLock mLock
            If mLoop IsNot Nothing Then Exit Sub
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    mLoop = New Control
                                    mLoop.CreateControl()
                                    Dim h As IntPtr = mLoop.Handle
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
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
    ''' Starts the program as frmMain.Main does, on a fresh TY.mdb made from TY.sql, and returns once
    ''' its first tab has loaded.
    ''' </summary>
    Public Function StartProgram() As RALTAREN.frmMain
        Run(Sub()
                If RALTAREN.AppManager.MainForm IsNot Nothing Then RALTAREN.AppManager.MainForm.Dispose()
                IO.File.Delete(IO.Path.Combine(Application.StartupPath, "TY.mdb"))
                RALTAREN.AppManager.MainForm = New RALTAREN.frmMain
                RALTAREN.AppManager.MainForm.Show()
            End Sub)
        Return RALTAREN.AppManager.MainForm
    End Function
End Module
