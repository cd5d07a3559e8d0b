''' <summary>
''' Area 3 of the capture: a full-screen window showing the screen as it was, on which a drag with
''' the left mouse button picks the region to save. Esc or the right button gives up.
''' </summary>
Public Class inVisibleCapWin
    Private mFromHotkey As Boolean
    Private mSnapshot As Bitmap
    Private mStart As Point
    Private mRegion As Rectangle
    Private mDragging As Boolean

    ''' <summary>
    ''' Freezes the screen and shows it full-screen. The region dragged is saved through Main.Cap_screen
    ''' under the usual folder, name and format; from the button (False) Main is restored afterwards.
    ''' </summary>
    Public Sub PrepareCap(ByVal fromHotkey As Boolean)
        mFromHotkey = fromHotkey
        ' Lets Main's minimizing reach the screen before the screen is grabbed.
        Application.DoEvents()
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        If mSnapshot IsNot Nothing Then mSnapshot.Dispose()
        mSnapshot = ScreenCapture.CaptureRegion(bounds)
        Me.BackgroundImage = mSnapshot
        Me.Bounds = bounds
        mRegion = Rectangle.Empty
        mDragging = False
        Me.Show()
        Me.Activate()
    End Sub

    ''' <summary>The picked region of the frozen screen, as a new image.</summary>
    Public Function CutRegion() As Image
        Dim img As New Bitmap(mRegion.Width, mRegion.Height)
        Using g As Graphics = Graphics.FromImage(img)
            g.DrawImage(mSnapshot, New Rectangle(Point.Empty, mRegion.Size), mRegion, GraphicsUnit.Pixel)
        End Using
        Return img
    End Function

    Private Sub Finish(ByVal save As Boolean)
        Me.Hide()
        If save Then Main.Cap_screen(makeup_Filename(Scr_num, Dir_Path, Prefix_fn, Subfix_fn), Subfix_fn)
        If Not mFromHotkey Then Main.waitForCapFinished()
    End Sub

    Private Function RegionTo(ByVal p As Point) As Rectangle
        Return Rectangle.FromLTRB(Math.Min(mStart.X, p.X), Math.Min(mStart.Y, p.Y), Math.Max(mStart.X, p.X), Math.Max(mStart.Y, p.Y))
    End Function

    Private Sub inVisibleCapWin_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            mDragging = True
            mStart = e.Location
            mRegion = Rectangle.Empty
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Finish(False)
        End If
    End Sub

    Private Sub inVisibleCapWin_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If mDragging Then
            mRegion = RegionTo(e.Location)
            Me.Invalidate()
        End If
    End Sub

    ''' <summary>A click without a drag picks nothing; the window stays for another try.</summary>
    Private Sub inVisibleCapWin_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Not mDragging Then Exit Sub
        mDragging = False
        mRegion = RegionTo(e.Location)
        If mRegion.Width > 0 And mRegion.Height > 0 Then Finish(True)
    End Sub

    Private Sub inVisibleCapWin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Finish(False)
    End Sub

    Private Sub inVisibleCapWin_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If mDragging And mRegion.Width > 0 And mRegion.Height > 0 Then
            e.Graphics.DrawRectangle(Pens.Red, mRegion.X, mRegion.Y, mRegion.Width - 1, mRegion.Height - 1)
        End If
    End Sub
End Class
