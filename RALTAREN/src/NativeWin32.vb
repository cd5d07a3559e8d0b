''' <summary>
''' The user32 functions that the capture forms call. They exist on Windows only: elsewhere each call
''' throws DllNotFoundException or EntryPointNotFoundException, which the callers catch.
''' </summary>
Public Class NativeWin32
    Public Const WM_HOTKEY As Integer = &H312

    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Public Declare Auto Function FindWindow Lib "user32.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Public Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As Integer) As Boolean
    Public Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr
    Public Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    Public Declare Function RegisterHotKey Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    Public Declare Function UnregisterHotKey Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
End Class
