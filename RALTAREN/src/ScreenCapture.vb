''' <summary>
''' Grabs the screen as GlobalVar.Area says and saves it in an image file.
''' </summary>
Public Class ScreenCapture

    ''' <summary>
    ''' Area 1: the window in front; Area 3: the region dragged on inVisibleCapWin; otherwise the
    ''' whole screen. Exceptions from the save (a folder that can't be written) reach the caller.
    ''' </summary>
    Public Sub CaptureScreenToFile(ByVal filename As String, ByVal format As Imaging.ImageFormat)
        Using img As Image = CaptureScreen()
            img.Save(filename, format)
        End Using
    End Sub

    Public Function CaptureScreen() As Image
        If Area = 3 Then Return inVisibleCapWin.CutRegion()
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        If Area = 1 Then bounds = ForegroundWindowBounds(bounds)
        Return CaptureRegion(bounds)
    End Function

    ''' <summary>
    ''' The window in front, cut to the screen; the given bounds where user32 is missing (as on
    ''' Mono) or the window can't be measured.
    ''' </summary>
    Private Function ForegroundWindowBounds(ByVal screenBounds As Rectangle) As Rectangle
        Try
            Dim r As New NativeWin32.RECT
            If NativeWin32.GetWindowRect(NativeWin32.GetForegroundWindow(), r) Then
                Dim win As Rectangle = Rectangle.Intersect(screenBounds, Rectangle.FromLTRB(r.Left, r.Top, r.Right, r.Bottom))
                If win.Width > 0 And win.Height > 0 Then Return win
            End If
        Catch ex As DllNotFoundException
        Catch ex As EntryPointNotFoundException
        End Try
        Return screenBounds
    End Function

    Public Shared Function CaptureRegion(ByVal bounds As Rectangle) As Bitmap
        Dim bmp As New Bitmap(bounds.Width, bounds.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(bounds.Location, Point.Empty, bounds.Size)
        End Using
        Return bmp
    End Function
End Class
