''' <summary>
''' Fetches the symbol's page, extracts configured values through the XPath scan, and reports
''' missing values unless the symbol starts with "^".
''' </summary>
Public Class ProviderYahooEstimates

    Inherits Provider

    Public Overrides Sub Load()
        LoadProviderInfo()
    End Sub

    Public Overrides Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)

        _Errors.Clear()

        Dim InputString As String = ProviderYahooEstimates.GetURI( _
            URI.Replace("{Symbol}", Symbol))

        GetWebSiteNext(InputString)

        If Not Symbol.StartsWith("^") Then GetMissingDataErrors()
    End Sub

End Class
