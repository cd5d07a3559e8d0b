Imports RALTAREN
Imports F = RALTAREN.My.MyProject

''' <summary>
''' The capture settings form Main, the captures it makes and the upload form they open.
''' The forms are the program's own default instances, driven on the UI thread.
''' </summary>
Public Class CaptureTests
    Implements IDisposable

    Private ReadOnly mDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "CaptureTests" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar

    ''' <summary>
    ''' Runs before every test; it sets Startup_path on the UI thread and then deletes config.ini,
    ''' so every test starts without settings that an earlier test saved. File.Delete does not throw
    ''' when the file is absent.
    ''' </summary>
    Public Sub New()
        UiThread.Run(Sub()
                         get_Startup_path()
                         IO.File.Delete(Startup_path & "config.ini")
                     End Sub)
    End Sub

    ''' <summary>Opens Main (on the UI thread) and points the captures at this test's folder.</summary>
    Private Sub OpenMain(ByVal theArea As Integer, ByVal ext As String)
        ' Main is shown before the globals are set. Anything Main loads as it opens is therefore
        ' replaced by this test's folder, area and extension. Callers run this inside
        ' UiThread.Run.
        F.Forms.Main.Show()
        ' Area uses GlobalVar's numbering: 1 is the window in front, 2 the whole screen, 3 a mouse
        ' region. ext is an extension without the dot, such as "png".
        Dir_Path = mDir : Area = theArea : Subfix_fn = ext
    End Sub

    ''' <summary>
    ''' The forms are closed on the UI thread that owns them. The folder is then deleted
    ''' recursively, together with every image the captures wrote into it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        UiThread.Run(Sub()
                         F.Forms.inVisibleCapWin.Close()
                         F.Forms.frmImageUpdate.Close()
                         F.Forms.Main.Close()
                         IO.File.Delete(Startup_path & "config.ini")
                     End Sub)
        If IO.Directory.Exists(mDir) Then IO.Directory.Delete(mDir, True)
    End Sub

    Private Function Files() As String()
        ' The folder exists only after the first capture has written to it. Returning an empty
        ' array here means a test that captured nothing fails its count check, instead of GetFiles
        ' throwing.
        Return If(IO.Directory.Exists(mDir), IO.Directory.GetFiles(mDir), New String() {})
    End Function

    ''' <summary>The file the upload form shows, once it is open.</summary>
    Private Function Shown() As String
        ' The upload form's image control keeps the shown file's path in its Tag. The method
        ' returns "" while the form is hidden, so a capture that never opened the form fails on a
        ' mismatch.
        Return UiThread.Eval(Function() If(F.Forms.frmImageUpdate.Visible, CStr(F.Forms.frmImageUpdate.ImageControl1.Tag), ""))
    End Function

    ''' <summary>
    ''' RawFormat.Guid names the encoder the data was really written with, so a .bmp name over data
    ''' in another format still fails. The Using block frees the file before Dispose deletes the
    ''' folder.
    ''' </summary>
    Private Shared Function FormatOf(ByVal file As String) As Guid
        Using img As Image = Image.FromFile(file)
            Return img.RawFormat.Guid
        End Using
    End Function

    <Fact>
    Public Sub Settings_SavedToConfigIni_ComeBackWhenMainOpensAgain()
        ' This subfolder path already ends with a separator, as Standardize_path leaves it, so the
        ' text read back can be compared exactly.
        Dim dir2 As String = mDir & "sub" & IO.Path.DirectorySeparatorChar
        UiThread.Run(Sub()
                         Dim m = F.Forms.Main
                         m.Show()
                         m.Dir_path_txt.Text = dir2
                         m.Prefix_fn_txt.Text = "pic"
                         ' The text must be one of GlobalVar's Format_names. For any other text,
                         ' map_Visual_to_Format keeps the current Subfix_fn.
                         m.Subfix_fn_lst.Text = "TIFF Image (*.tif)"
                         m.Area_rad_3.Checked = True
                         m.Alt_chk.Checked = False
                         ' With Alt off and Ctrl and Shift on, map_Visual_to_Modifier gives 2 Or 4
                         ' = 6. map_Modifier_to_Visual writes Ctrl, then Alt, then Shift, which
                         ' makes the "Ctrl+Shift+T" tip expected after reopening.
                         m.Ctrl_chk.Checked = True
                         m.Shift_chk.Checked = True
                         m.hotVkey_lst.Text = "T"
                         m.Save_btn.PerformClick()
                         ' Saved, the form hides; the new hotkey could not be registered here (no user32).
                         Assert.False(m.Visible)
                         Assert.Equal(0, hotVkey_reg)
                         m.Close()
                         ' The globals are reset to values unlike the saved ones (Area 2 instead
                         ' of 3). The checks after reopening can then pass only if Main reads
                         ' config.ini back.
                         Dir_Path = "" : Prefix_fn = "" : Subfix_fn = "" : Area = 2 : hotfsModifiers = 0 : hotVkey = 0
                     End Sub)
        ' set_Config writes key=value lines, so the saved prefix shows up as "Prefix_fn=pic".
        Dim ini As String = IO.File.ReadAllText(UiThread.Eval(Function() Startup_path) & "config.ini")
        Assert.Contains("Prefix_fn=pic", ini)
        UiThread.Run(Sub()
                         Dim m = F.Forms.Main
                         m.Show()
                         Assert.Equal(dir2, m.Dir_path_txt.Text)
                         Assert.Equal("pic", m.Prefix_fn_txt.Text)
                         Assert.Equal("TIFF Image (*.tif)", m.Subfix_fn_lst.Text)
                         ' map_Visual_to_Area turns the checked radio button back into Area; 3
                         ' means the mouse region.
                         Assert.Equal(3, m.map_Visual_to_Area())
                         Assert.Equal("T", m.hotVkey_lst.Text)
                         Assert.Equal("press Ctrl+Shift+T to capture", m.Hotkey_tip.Text)
                         Assert.Equal(New Boolean() {False, True, True}, {m.Alt_chk.Checked, m.Ctrl_chk.Checked, m.Shift_chk.Checked})
                     End Sub)
    End Sub

    <Fact>
    Public Sub BadFolderOrPrefix_IsRefused()
        UiThread.Run(Sub()
                         Dim m = F.Forms.Main
                         m.Show()
                         m.Dir_path_txt.Text = " "
                         ' Check_empty_fields returns the name of the first rejected control, or
                         ' "" when all of them pass. Here a folder made only of a space is
                         ' rejected.
                         Assert.Equal("Dir_path_txt", m.Check_empty_fields())
                         m.Dir_path_txt.Text = mDir
                         m.Prefix_fn_txt.Text = "a?b"
                         ' '?' is one of the characters that isFilename refuses.
                         Assert.Equal("Prefix_fn_txt", m.Check_empty_fields())
                         m.Prefix_fn_txt.Text = "截图 1.x"
                         ' The test expects spaces, dots and non-ASCII letters to be accepted in
                         ' the prefix.
                         Assert.Equal("", m.Check_empty_fields())
                     End Sub)
    End Sub

    <Fact>
    Public Sub CaptureNow_WholeScreenAndWindowInFront_NewFileInFormat_UploadFormShowsIt()
        UiThread.Run(Sub()
                         OpenMain(2, "png")
                         ' The click handler is called directly with no sender or arguments, as
                         ' the handler accepts them.
                         F.Forms.Main.Cap_Now_btn_Click(Nothing, Nothing)
                     End Sub)
        ' Assert.Single fails when the capture wrote no file or more than one.
        Dim first As String = Assert.Single(Files())
        Assert.Equal(Imaging.ImageFormat.Png.Guid, FormatOf(first))
        Assert.Equal(first, Shown())
        UiThread.Run(Sub()
                         Area = 1 : Subfix_fn = "bmp"
                         F.Forms.Main.Cap_Now_btn_Click(Nothing, Nothing)
                     End Sub)
        ' The first file is excluded so that only the new one remains. Scr_num moves past the
        ' names already taken, so the second capture gets a new name.
        Dim second As String = Assert.Single(Files().Except({first}))
        Assert.EndsWith(".bmp", second)
        Assert.Equal(Imaging.ImageFormat.Bmp.Guid, FormatOf(second))
        Assert.Equal(second, Shown())
        ' Under Mono user32 is missing, so the window in front falls back to the whole screen.
        Dim screen As Size = UiThread.Eval(Function() Windows.Forms.Screen.PrimaryScreen.Bounds.Size)
        Using img As Image = Image.FromFile(second)
            Assert.Equal(screen, img.Size)
        End Using
    End Sub

    <Fact>
    Public Sub HotkeyMessage_CapturesAsHotKeyPress()
        UiThread.Run(Sub()
                         OpenMain(2, "gif")
                         Dim w As Form = F.Forms.inVisibleHotkey
                         ' HOTKEY_ID is private and shared, so it is read through reflection. The
                         ' Object it returns is converted to Integer.
                         Dim id As Integer = w.GetType().GetField("HOTKEY_ID", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
                         ' &H312 is the Windows WM_HOTKEY message. Its wParam carries the id, so
                         ' WndProc takes the same path as a real hotkey press.
                         Dim msg As Message = Message.Create(w.Handle, &H312, New IntPtr(id), IntPtr.Zero)
                         w.GetType().GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w, {msg})
                     End Sub)
        Dim file As String = Assert.Single(Files())
        Assert.Equal(Imaging.ImageFormat.Gif.Guid, FormatOf(file))
        Assert.Equal(file, Shown())
    End Sub

    <Fact>
    Public Sub MouseRegion_DraggedSizeIsSaved_MainRestored()
        UiThread.Run(Sub()
                         OpenMain(3, "jpg")
                         F.Forms.Main.Cap_Now_btn_Click(Nothing, Nothing)
                         Dim w As Form = F.Forms.inVisibleCapWin
                         Assert.True(w.Visible)
                         ' For Area 3 the test expects the capture window to cover the whole
                         ' primary screen.
                         Assert.Equal(Windows.Forms.Screen.PrimaryScreen.Bounds, w.Bounds)
                         ' OnMouseDown, OnMouseMove and OnMouseUp are protected, so they are
                         ' raised through reflection with the left button.
                         Dim raise = Sub(name As String, x As Integer, y As Integer) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                         ' The drag goes from (120,90) up and left to (20,30). That gives 120-20 =
                         ' 100 by 90-30 = 60, the 100x60 image expected below, so the region must
                         ' be taken from the corners in either order.
                         raise("OnMouseDown", 120, 90)
                         raise("OnMouseMove", 60, 60)
                         raise("OnMouseUp", 20, 30)
                         Assert.False(w.Visible)
                         ' From the button, Main is restored by its timer as after the other areas.
                         Assert.True(F.Forms.Main.Timer1.Enabled)
                     End Sub)
        Dim file As String = Assert.Single(Files())
        Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, FormatOf(file))
        Using img As Image = Image.FromFile(file)
            Assert.Equal(New Size(100, 60), img.Size)
        End Using
        Assert.Equal(file, Shown())
    End Sub
End Class
