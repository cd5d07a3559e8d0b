''' <summary>
''' Delegate signature for a find-in-page callback taking a search phrase, four Boolean options and
''' a color string.
''' </summary>
Public Delegate Sub FindInPage(ByVal FindPhrase As String, ByVal MatchWholeWord As Boolean, ByVal MatchCase As Boolean, ByVal Downward As Boolean, ByVal HighlightAll As Boolean, ByVal sColor As String)
