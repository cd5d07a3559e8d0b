''' <summary>
''' An error whose message is the one the error-message resources hold for its code.
''' </summary>
<Serializable()> _
Public Class ACException
    Inherits Exception

    Public Sub New(ByVal sysParams() As String, ByVal errorCode As String)
        MyBase.New(ResourceCenter.ReadErrorMessage(sysParams, errorCode))
    End Sub
End Class
