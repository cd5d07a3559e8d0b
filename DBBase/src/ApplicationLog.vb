Imports System.IO

''' <summary>
''' Appends errors to ApplicationLog.txt beside the program.
''' </summary>
Public NotInheritable Class ApplicationLog
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Appends to ApplicationLog.txt in the application base directory, creating it on the first
    ''' write; each entry is the timestamp and name, the full exception text, then data's text when
    ''' data is given.
    ''' </summary>
    Public Shared Sub WriteToFile(ByVal sysParams() As String, ByVal ex As Exception, ByVal name As String, ByVal data As Object)
        Dim fileName As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ApplicationLog.txt")
        Dim text As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & name & vbCrLf & ex.ToString & vbCrLf
        If data IsNot Nothing Then text &= data.ToString & vbCrLf
        File.AppendAllText(fileName, text)
    End Sub
End Class
