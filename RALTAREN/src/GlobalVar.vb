''' <summary>
''' The screen capture settings that Main shows and edits, kept in config.ini in the program's
''' folder, and the mappings between them and Main's controls.
''' </summary>
Module GlobalVar
    Public Const MOD_ALT As Integer = &H1
    Public Const MOD_CONTROL As Integer = &H2
    Public Const MOD_SHIFT As Integer = &H4

    ''' <summary>The program's folder, ending with a separator; set by get_Startup_path.</summary>
    Public Startup_path As String = ""

    ''' <summary>The folder the images are saved in, ending with a separator.</summary>
    Public Dir_Path As String = ""
    ''' <summary>The start of each image's file name.</summary>
    Public Prefix_fn As String = "Capture"
    ''' <summary>The image format as its extension without the dot: jpg, gif, bmp, tif or png.</summary>
    Public Subfix_fn As String = "jpg"
    ''' <summary>The hotkey's modifiers as RegisterHotKey takes them (MOD_ALT, MOD_CONTROL, MOD_SHIFT).</summary>
    Public hotfsModifiers As Integer = MOD_CONTROL Or MOD_ALT
    ''' <summary>The hotkey's virtual key code.</summary>
    Public hotVkey As Integer = Keys.G
    ''' <summary>1 the window in front, 2 the whole screen, 3 a region picked with the mouse.</summary>
    Public Area As Integer = 2
    ''' <summary>The number in the next image's file name.</summary>
    Public Scr_num As Integer = 1

    ''' <summary>The key and modifiers that inVisibleHotkey holds registered; 0 when none.</summary>
    Public hotVkey_reg As Integer = 0
    Public hotfsModifiers_reg As Integer = 0

    Private ReadOnly Formats() As String = {"jpg", "bmp", "gif", "png", "tif"}
    Private ReadOnly Format_names() As String = {"JPEG Image (*.jpg)", "Windows Bitmap (*.bmp)", "GIF Image (*.gif)", "PNG Image (*.png)", "TIFF Image (*.tif)"}

    Public Sub get_Startup_path()
        Startup_path = Standardize_path(AppDomain.CurrentDomain.BaseDirectory)
    End Sub

    ''' <summary>
    ''' Reads key=value lines; section lines, unknown keys and values that are not numbers where a
    ''' number is wanted are skipped, leaving the current value.
    ''' </summary>
    Public Sub get_Config(ByVal file As String)
        If Not IO.File.Exists(file) Then Exit Sub
        For Each strLine As String In IO.File.ReadAllLines(file, Text.Encoding.UTF8)
            Dim intPos As Integer = strLine.IndexOf("="c)
            If intPos > 0 Then
                Dim strValue As String = strLine.Substring(intPos + 1).Trim()
                Select Case strLine.Substring(0, intPos).Trim().ToLower()
                    Case "dir_path"
                        Dir_Path = strValue
                    Case "prefix_fn"
                        Prefix_fn = strValue
                    Case "subfix_fn"
                        Subfix_fn = strValue
                    Case "hotfsmodifiers"
                        If IsNumeric(strValue) Then hotfsModifiers = CInt(strValue)
                    Case "hotvkey"
                        If IsNumeric(strValue) Then hotVkey = CInt(strValue)
                    Case "area"
                        If IsNumeric(strValue) Then Area = CInt(strValue)
                    Case "scr_num"
                        If IsNumeric(strValue) Then Scr_num = CInt(strValue)
                End Select
            End If
        Next
    End Sub

    Public Sub set_Config(ByVal file As String)
        IO.File.WriteAllLines(file, New String() {"[Capture]", _
            "Dir_Path=" & Dir_Path, "Prefix_fn=" & Prefix_fn, "Subfix_fn=" & Subfix_fn, _
            "hotfsModifiers=" & hotfsModifiers, "hotVkey=" & hotVkey, "Area=" & Area, _
            "Scr_num=" & Scr_num}, Text.Encoding.UTF8)
    End Sub

    ''' <summary>
    ''' Writes config.ini with the default settings when the program's folder has none; images then
    ''' go to a Capture folder there.
    ''' </summary>
    Public Sub load_default_if_needed()
        get_Startup_path()
        If IO.File.Exists(Startup_path & "config.ini") Then Exit Sub
        Dir_Path = Startup_path & "Capture" & IO.Path.DirectorySeparatorChar
        Prefix_fn = "Capture"
        Subfix_fn = "jpg"
        hotfsModifiers = MOD_CONTROL Or MOD_ALT
        hotVkey = Keys.G
        Area = 2
        Scr_num = 1
        set_Config(Startup_path & "config.ini")
    End Sub

    ''' <summary>
    ''' Sets the three check boxes from the modifiers and returns them as text, such as "Ctrl+Alt+".
    ''' </summary>
    Public Function map_Modifier_to_Visual(ByVal fsModifiers As Integer, ByRef Alt As Boolean, ByRef Ctrl As Boolean, ByRef Shift As Boolean) As String
        Alt = (fsModifiers And MOD_ALT) <> 0
        Ctrl = (fsModifiers And MOD_CONTROL) <> 0
        Shift = (fsModifiers And MOD_SHIFT) <> 0
        Return IIf(Ctrl, "Ctrl+", "") & IIf(Alt, "Alt+", "") & IIf(Shift, "Shift+", "")
    End Function

    Public Sub map_Visual_to_Modifier(ByRef fsModifiers As Integer, ByVal Alt As Boolean, ByVal Ctrl As Boolean, ByVal Shift As Boolean)
        fsModifiers = IIf(Alt, MOD_ALT, 0) Or IIf(Ctrl, MOD_CONTROL, 0) Or IIf(Shift, MOD_SHIFT, 0)
    End Sub

    ''' <summary>The key's letter, as the hotkey list shows it (G, O or T).</summary>
    Public Sub map_vkey_to_Visual(ByVal vkey As Integer, ByRef Visual As String)
        Visual = CType(vkey, Keys).ToString()
    End Sub

    ''' <summary>An entry of the hotkey list as its virtual key code; an empty entry leaves vkey.</summary>
    Public Sub map_Visual_to_vkey(ByRef vkey As Integer, ByVal Visual As String)
        If Visual <> "" Then vkey = [Enum].Parse(GetType(Keys), Visual, True)
    End Sub

    ''' <summary>The format list's entry for an extension, such as "PNG Image (*.png)"; "" when unknown.</summary>
    Public Function map_Format_to_Visual(ByVal Subfix As String) As String
        Dim intIndex As Integer = Array.IndexOf(Formats, LCase(Subfix))
        If intIndex < 0 Then Return ""
        Return Format_names(intIndex)
    End Function

    ''' <summary>The extension of a format list entry; the current Subfix_fn when the entry is unknown.</summary>
    Public Function map_Visual_to_Format(ByVal Visual As String) As String
        Dim intIndex As Integer = Array.IndexOf(Format_names, Visual)
        If intIndex < 0 Then Return Subfix_fn
        Return Formats(intIndex)
    End Function

    ''' <summary>
    ''' A file name in the folder that no file holds yet: the prefix, then Scr_num, then the
    ''' extension. Scr_num moves past the names taken, and past the one returned. The folder is
    ''' created when it is missing.
    ''' </summary>
    Public Function makeup_Filename(ByRef num As Integer, ByVal Dir As String, ByVal Prefix As String, ByVal Subfix As String) As String
        Dir = Standardize_path(Dir)
        IO.Directory.CreateDirectory(Dir)
        Dim strName As String
        Do
            strName = Dir & Prefix & num & "." & Subfix
            num += 1
        Loop While IO.File.Exists(strName)
        Return strName
    End Function

    ''' <summary>The folder, trimmed, ending with one separator.</summary>
    Public Function Standardize_path(ByVal path As String) As String
        path = Trim(path)
        If path.EndsWith("\") Or path.EndsWith("/") Then Return path
        Return path & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>True when the text holds no character that a file name cannot hold.</summary>
    Public Function isFilename(ByVal text As String) As Boolean
        Return text.IndexOfAny(IO.Path.GetInvalidFileNameChars()) < 0 AndAlso text.IndexOfAny("\/:*?""<>|".ToCharArray()) < 0
    End Function
End Module
