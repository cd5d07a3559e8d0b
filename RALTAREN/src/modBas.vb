Module modBas
    Public Const G_SPLIT_CHAR As Char = "▓"c
    Public Const G_SPLIT_CHAR_SHORT_LINE As String = "-"
    Public Const G_ROOT_USER_ID As String = "ADMIN"
    Public Const G_XML_SERVER As String = "\\192.168.1.160"
    ''' <summary>
    ''' The folder for cached and generated pages. Mono can't create folders under a drive letter,
    ''' so it lies in the system's temporary folder rather than at c:\TYTemp.
    ''' </summary>
    Public ReadOnly G_TEMP_PATH As String = IO.Path.Combine(IO.Path.GetTempPath, "TYTemp") & "\"

    Private strConnect As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
    "Data Source=" & System.Windows.Forms.Application.StartupPath & "\TY.mdb;" & _
    "User Id=admin;Password=;"

    Public sysParams() As String = {"S0001", "admin", strConnect, "\\192.168.1.160\", "GB", "HSS01", "0", ""}

    Public G_FORM_ID As String = ""
    Public G_RIGHT As String = ""         '这个变量保存权限
    Public G_PC_NO As String = ""          '保存当前操作员
    Public G_SERVER_TIME As Date = Now()       '获取服务器时间
    Public G_WebContent As String = ""
    Public G_BooContent As Boolean = False
    Public G_TIME As Integer = 0
    Public G_Version As String = ""
    Public m_frmFind As New frmFind
End Module
