''' <summary>
''' Settings and capture form for a screenshot tool, working on shared values such as Dir_Path,
''' Prefix_fn, Subfix_fn, Area, hotVkey and hotfsModifiers. On load it writes defaults if needed,
''' reads config.ini, shows the values on the controls and registers the global hotkey through
''' inVisibleHotkey. Any edit enables Save, which validates the fields, copies the controls back
''' into the shared values, writes config.ini and re-registers the hotkey only when the key or
''' modifiers changed. A capture from the hotkey or the button either hands off to inVisibleCapWin
''' for area 3 or builds a file name, grabs the screen in the chosen format and shows the result in
''' frmImageUpdate.
''' </summary>
Public Class Main

    ''' <summary>
    ''' Always saves as PNG, whatever extension theFile has. Returns True only when the clipboard
    ''' held a bitmap and it was saved.
    ''' </summary>
    Public Function SaveScreen(ByVal theFile As String) As Boolean

        ' Any exception, including a failure to write theFile, makes the function return False
        ' instead of propagating.
        Try
            ' Press the Print-Screen key...  
            SendKeys.Send("{PRTSC}")

            ' Wait for the key-press...  
            System.Windows.Forms.Application.DoEvents()

            ' Copy the image from the clipboard...  
            Dim booSaved As Boolean = False
            Dim iData As IDataObject
            iData = Clipboard.GetDataObject()

            ' Get the data and save it to the PNG file...  
            If iData.GetDataPresent(GetType(System.Drawing.Bitmap)) Then

                Dim iMap As System.Drawing.Bitmap
                iMap = CType(iData.GetData(GetType(System.Drawing.Bitmap)), System.Drawing.Bitmap)

                iMap.Save(theFile, System.Drawing.Imaging.ImageFormat.Png)
                ' The bitmap is disposed only after Save has finished writing it.
                iMap.Dispose()
                booSaved = True
            End If

            ' Empty the clipboard...  
            Clipboard.SetDataObject(0)
            ' The clipboard has been overwritten by now whether or not a bitmap was found, so its
            ' earlier contents are gone in both cases.
            Return booSaved
        Catch ex As Exception
            Return False
        End Try
    End Function


    Private Sub Main_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Reloads the controls from the shared values each time the form is activated, so unsaved
        ' edits to the shown fields are replaced.
        Show_parameters_on_screen()
        Debug.Print(hotVkey_lst.Text)
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults are written before the config is read, so Load_config always has a file to
        ' read, and the hotkey below is registered with the loaded values.
        load_default_if_needed()
        Load_config()


        Show_parameters_on_screen()

        inVisibleHotkey.Hotkey_Load()


    End Sub

    Public Sub Show_parameters_on_screen()
        Save_btn.Enabled = False
        Dir_path_txt.Text = Dir_Path
        Prefix_fn_txt.Text = Prefix_fn


        Dim thehotModifier As String
        ' The modifier text is joined directly in front of the key name, so any separator must
        ' come from map_Modifier_to_Visual.
        thehotModifier = map_Modifier_to_Visual(hotfsModifiers, Alt_chk.Checked, Ctrl_chk.Checked, Shift_chk.Checked)
        map_vkey_to_Visual(hotVkey, hotVkey_lst.Text)

        thehotModifier = thehotModifier & hotVkey_lst.Text

        Debug.Print(hotVkey_lst.Text)
        Debug.Print(thehotModifier)

        Hotkey_tip.Text = "press " & thehotModifier & " to capture"
        Subfix_fn_lst.Text = map_Format_to_Visual(Subfix_fn)


        ' Area must be 1, 2 or 3 so that a radio button named Area_rad_1 to Area_rad_3 exists
        ' directly on Area_tab.
        Area_tab.Controls("Area_rad_" & Area).Select()

    End Sub

    ''' <summary>
    ''' Returns the name of the first bad control, or an empty string; the directory is checked
    ''' first, so only one field is reported at a time.
    ''' </summary>
    Public Function Check_empty_fields() As String

        If Trim(Dir_path_txt.Text) = "" Then
            Return "Dir_path_txt"
        ElseIf Trim(Prefix_fn_txt.Text) = "" Or isFilename(Prefix_fn_txt.Text) = False Then
            Return "Prefix_fn_txt"
        Else
            Return ""
        End If


    End Function
    ''' <summary>
    ''' Trims the text fields before storing them, so stored paths and prefixes never keep
    ''' surrounding spaces.
    ''' </summary>
    Public Sub Read_parameters_from_screen()

        Save_btn.Enabled = False
        Dir_Path = Trim(Dir_path_txt.Text)
        Prefix_fn = Trim(Prefix_fn_txt.Text)

        map_Visual_to_Modifier(hotfsModifiers, Alt_chk.Checked, Ctrl_chk.Checked, Shift_chk.Checked)

        Debug.Print(hotfsModifiers)
        map_Visual_to_vkey(hotVkey, hotVkey_lst.Text)

        Subfix_fn = map_Visual_to_Format(Subfix_fn_lst.Text)
        Area = map_Visual_to_Area()

    End Sub

    ''' <summary>
    ''' The first checked radio wins; if none is checked it breaks into the debugger and then
    ''' returns the Integer default 0.
    ''' </summary>
    Public Function map_Visual_to_Area() As Integer

        If Area_rad_1.Checked Then
            Return 1
        ElseIf Area_rad_2.Checked Then
            Return 2
        ElseIf Area_rad_3.Checked Then
            Return 3
        Else
            Debugger.Break()
        End If
    End Function

    Public Sub Load_config()
        get_Startup_path()
        ' The file name is appended directly, so Startup_path must already end with a path
        ' separator.
        get_Config(GlobalVar.Startup_path & "config.ini")
    End Sub
    Public Sub Save_config()
        set_Config(GlobalVar.Startup_path & "config.ini")
    End Sub
    Public Sub Cap_screen(ByVal Filename As String, ByVal Subfix_fn As String)
        Dim theCapture As New ScreenCapture
        ' The extension must match one of these lowercase values exactly; any other value writes
        ' no file, but the preview form is still opened with Filename.
        Select Case Subfix_fn
            Case "jpg"
                theCapture.CaptureScreenToFile(Filename, Imaging.ImageFormat.Jpeg)
            Case "gif"
                theCapture.CaptureScreenToFile(Filename, Imaging.ImageFormat.Gif)
            Case "bmp"
                theCapture.CaptureScreenToFile(Filename, Imaging.ImageFormat.Bmp)
            Case "tif"
                theCapture.CaptureScreenToFile(Filename, Imaging.ImageFormat.Tiff)
            Case "png"
                theCapture.CaptureScreenToFile(Filename, Imaging.ImageFormat.Png)

        End Select
        frmImageUpdate.Show()
        frmImageUpdate.show_ImageControl(Filename)

    End Sub
    Public Sub HotKey_Press()
        Debug.Print("hotkey!")

        ' Area 3 is handed to inVisibleCapWin; the True here and the False from the button tell it
        ' whether the hotkey or the button started the capture.
        If Area = 3 Then

            inVisibleCapWin.PrepareCap(True)

        Else

            Cap_screen(makeup_Filename(Scr_num, Dir_Path, Prefix_fn, Subfix_fn), Subfix_fn)
        End If
    End Sub

    Public Sub Cap_Now_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cap_Now_btn.Click

        ' Minimizing first keeps this form out of the captured image.
        Me.WindowState = FormWindowState.Minimized

        If Area = 3 Then

            inVisibleCapWin.PrepareCap(False)

        Else

            Dim theFilename As String
            theFilename = makeup_Filename(Scr_num, Dir_Path, Prefix_fn, Subfix_fn)
            ' Lets the minimizing reach the screen before the screen is grabbed.
            Application.DoEvents()
            Cap_screen(theFilename, Subfix_fn)

            ' Only the full-screen path starts the timer that restores the window; for area 3 the
            ' form stays minimized here.
            waitForCapFinished()

        End If

    End Sub

    Public Sub waitForCapFinished()
        ' Timer1 turns itself off on its first tick, so this brings the window back once.
        Timer1.Enabled = True
    End Sub


    Private Sub Dir_path_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dir_path_txt.TextChanged
        Save_btn.Enabled = True

    End Sub

    Private Sub Dir_path_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dir_path_btn.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Assigning the standardized path raises TextChanged, which enables Save.
            Dir_path_txt.Text = Standardize_path(FolderBrowserDialog1.SelectedPath)
        End If
    End Sub

    Private Sub Prefix_fn_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Prefix_fn_txt.TextChanged
        Save_btn.Enabled = True

    End Sub

    Private Sub Save_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_btn.Click
        Dim bad_field As String
        bad_field = Check_empty_fields()
        If bad_field <> "" Then
            MsgBox("This value is not acceptable!")
            ' The returned name is used as a key in Destination_tab.Controls, so both text boxes
            ' must be direct children of that tab.
            Destination_tab.Controls.Item(bad_field).Select()
            Exit Sub
        End If
        ' Controls are read into the shared values before Save_config, so the file receives the
        ' new settings.
        Read_parameters_from_screen()

        Save_config()

        ' hotVkey_reg and hotfsModifiers_reg hold the combination that is currently registered; an
        ' unchanged combination is not registered again.
        If hotVkey_reg <> hotVkey _
            Or hotfsModifiers_reg <> hotfsModifiers Then
            'unregister old hotVkey
            inVisibleHotkey.Hotkey_Unload()

            inVisibleHotkey.Hotkey_Load()

        End If

        ' Hides rather than closes, so the hotkey stays registered and the form can be shown
        ' again.
        Me.Visible = False

    End Sub

    Private Sub Cancel_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_btn.Click

        ' Cancel reads nothing back, so the shared values and config.ini keep their previous
        ' settings.
        Me.Visible = False
    End Sub


    Private Sub Alt_chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Alt_chk.CheckedChanged
        Save_btn.Enabled = True
    End Sub

    Private Sub Ctrl_chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ctrl_chk.CheckedChanged
        Save_btn.Enabled = True
    End Sub

    Private Sub Shift_chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Shift_chk.CheckedChanged
        Save_btn.Enabled = True
    End Sub

    Private Sub hotVkey_lst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hotVkey_lst.SelectedIndexChanged
        Save_btn.Enabled = True
    End Sub

    Private Sub Hide_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hide_btn.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Exit_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exit_btn.Click

        If MsgBox("Do you really want to exit?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' Closing here ends the form, unlike Hide and Save, which only minimize or hide it.
            Me.Close()

        End If

    End Sub

    Private Sub Subfix_fn_lst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Subfix_fn_lst.SelectedIndexChanged
        Save_btn.Enabled = True
    End Sub

    Private Sub Area_rad_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Area_rad_1.CheckedChanged
        Save_btn.Enabled = True
    End Sub

    Private Sub Area_rad_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Area_rad_2.CheckedChanged
        Save_btn.Enabled = True

    End Sub

    Private Sub Area_rad_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Area_rad_3.CheckedChanged
        Save_btn.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Restores the window after the capture started by Cap_Now_btn_Click.
        Me.WindowState = FormWindowState.Normal

        Timer1.Enabled = False

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Written by Jane Doe." & vbCrLf & _
               "(c) 2007 Example Software Ltd" & vbCrLf & _
               "http://www.contoso.example/")

    End Sub
End Class
