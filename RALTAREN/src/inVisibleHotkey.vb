''' <summary>
''' A window that is never shown: its handle holds the global capture hotkey, and WM_HOTKEY calls
''' Main.HotKey_Press. Where user32 is missing (as on Mono) no hotkey is registered.
''' </summary>
Public Class inVisibleHotkey
    Private Const HOTKEY_ID As Integer = &HB001

    ''' <summary>
    ''' Registers hotfsModifiers + hotVkey, and records them in hotfsModifiers_reg and hotVkey_reg
    ''' when the registration succeeds.
    ''' </summary>
    Public Sub Hotkey_Load()
        Try
            If NativeWin32.RegisterHotKey(Me.Handle, HOTKEY_ID, hotfsModifiers, hotVkey) Then
                hotfsModifiers_reg = hotfsModifiers
                hotVkey_reg = hotVkey
            End If
        Catch ex As DllNotFoundException
            Debug.Print("no hotkey: " & ex.Message)
        Catch ex As EntryPointNotFoundException
            Debug.Print("no hotkey: " & ex.Message)
        End Try
    End Sub

    Public Sub Hotkey_Unload()
        Try
            NativeWin32.UnregisterHotKey(Me.Handle, HOTKEY_ID)
        Catch ex As DllNotFoundException
        Catch ex As EntryPointNotFoundException
        End Try
        hotfsModifiers_reg = 0
        hotVkey_reg = 0
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = NativeWin32.WM_HOTKEY AndAlso m.WParam.ToInt32() = HOTKEY_ID Then
            Main.HotKey_Press()
        End If
        MyBase.WndProc(m)
    End Sub
End Class
