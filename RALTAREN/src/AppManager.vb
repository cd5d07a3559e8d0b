''' <summary>
''' What the forms share: the main window and the address helpers.
''' </summary>
Module AppManager
    Public MainForm As frmMain

    ''' <summary>
    ''' Fetches a site's favicon.ico; an address that can't be fetched or read as an icon gives
    ''' Nothing.
    ''' </summary>
    Public Function GetFavIcon(ByVal address As String) As Icon
        Try
            Dim wc As New System.Net.WebClient
            Using ms As New IO.MemoryStream(wc.DownloadData(FixURL(address)))
                Return New Icon(ms)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds http:// to an address typed without a scheme.
    ''' </summary>
    Public Function FixURL(ByVal text As String) As String
        text = text.Trim
        If text = "" OrElse text.Contains("://") OrElse text.StartsWith("about:", StringComparison.OrdinalIgnoreCase) Then
            Return text
        End If
        Return "http://" & text
    End Function

    ''' <summary>
    ''' Whether the text is an address (a host name with a dot, with or without a scheme) rather than
    ''' words to search for.
    ''' </summary>
    Public Function IsValidUrl(ByVal text As String) As Boolean
        Dim oUri As Uri = Nothing
        If text.Trim = "" OrElse text.Trim.Contains(" ") Then Return False
        Return Uri.TryCreate(FixURL(text), UriKind.Absolute, oUri) AndAlso (oUri.Scheme = Uri.UriSchemeHttp OrElse oUri.Scheme = Uri.UriSchemeHttps) AndAlso oUri.Host.Contains(".")
    End Function
End Module
