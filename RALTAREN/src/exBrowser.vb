''' <summary>
''' The upload form's browser: a WebBrowser with the Navigate2 that the form calls. Mono's
''' WebBrowser has no engine here: it navigates nowhere and its page stays empty, without error.
''' </summary>
Public Class exBrowser
    Inherits System.Windows.Forms.WebBrowser

    Public Sub Navigate2(ByVal url As String)
        Me.Navigate(url)
    End Sub
End Class
