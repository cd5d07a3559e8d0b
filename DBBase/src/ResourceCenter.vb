Imports System.Reflection
Imports System.Resources
Imports System.IO

''' <summary>
''' Loads localized error text from an assembly file named ErrorMessage.&lt;language&gt;.dll in a
''' _Rem folder. The language comes from sysParams(3), and a Nothing value is replaced by "EN" in
''' the caller's array. ReadErrorMessage returns the message for one code. ReadWebErrorMessage
''' returns JavaScript variable lines for codes 02.001.00001 to 02.001.00099. A missing file or
''' missing code gives fixed English text instead of an exception.
''' </summary>
Public NotInheritable Class ResourceCenter
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Read Error Message
    ''' </summary>
    ''' <param name="sysParams"></param>
    ''' <param name="errorCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReadErrorMessage(ByVal sysParams() As String, ByVal errorCode As String) As String
        If sysParams(3) Is Nothing Then
            sysParams(3) = "EN"
        End If

        ' This path takes its folder from sysParams(5) and keeps the language as given. The web
        ' version uses sysParams(6) and upper-cases the language. The resource base name is
        ' upper-cased in both.
        Dim fileName As String = sysParams(5) & "\_Rem\ErrorMessage." & sysParams(3) & ".dll"
        Dim clsName As String = "ErrorMessage." & sysParams(3).ToUpper.Trim

        '检查资源管理文件是否存在
        If Not File.Exists(fileName) Then
            Return "The error resource file is not found!"
        End If

        Dim asmName As AssemblyName
        asmName = AssemblyName.GetAssemblyName(fileName)
        Dim errAssembly As Assembly
        errAssembly = [Assembly].Load(asmName)
        Dim rm As New ResourceManager(clsName, errAssembly)
        Dim errMesg As String

        errMesg = rm.GetString(errorCode)
        ' An empty message is treated the same as a missing one.
        If errMesg Is Nothing OrElse errMesg = "" Then
            Return "The error code is not fount!"
        Else
            Return errMesg
        End If
    End Function

    ''' <summary>
    ''' Read Web Error Message
    ''' </summary>
    ''' <param name="sysParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReadWebErrorMessage(ByVal sysParams() As String) As String
        If sysParams(3) Is Nothing Then
            sysParams(3) = "EN"
        End If

        Dim fileName As String = sysParams(6) & "\_REM\ErrorMessage." & sysParams(3).ToUpper.Trim & ".dll"
        Dim clsName As String = "ErrorMessage." & sysParams(3).ToUpper.Trim

        'Check if the resources file exists
        If Not File.Exists(fileName) Then
            Return "The error resource file is not found!"
        End If

        Dim asmName As AssemblyName
        asmName = AssemblyName.GetAssemblyName(fileName)
        Dim errAssembly As Assembly
        errAssembly = [Assembly].Load(asmName)
        Dim rm As New ResourceManager(clsName, errAssembly)

        Dim errCode As String = String.Empty
        Dim errMesg As String = String.Empty

        Dim sbErrorCode As New Text.StringBuilder
        Dim beginCode As String = "02.001."

        ' For example, i = 7 gives code "02.001.00007" and the line var _ERROR_00007 =
        ' '<message>';, with each line ending in a line feed.
        For i As Integer = 1 To 99
            errCode = beginCode + i.ToString("00000")
            errMesg = rm.GetString(errCode)
            If errMesg Is Nothing OrElse errMesg = "" Then
                errMesg = "The error code is not fount!"
            End If
            sbErrorCode.Append("var _ERROR_" & Right(errCode, 5) & " = '" & errMesg & "';" & vbLf)
        Next
        Return sbErrorCode.ToString
    End Function

End Class
