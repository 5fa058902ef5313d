''' <summary>
''' Fetches the symbol's page, pulls configured values through the XPath scan, and reports a
''' shortfall only when the symbol lacks a leading "^".
''' </summary>
Public Class ProviderYahooKeyStats

    Inherits Provider

    Public Overrides Sub Load()
        LoadProviderInfo()
    End Sub

    Public Overrides Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)

        _Errors.Clear()

        Dim InputString As String = ProviderYahooKeyStats.GetURI( _
            URI.Replace("{Symbol}", Symbol))

        GetWebSiteNext(InputString)

        If Not Symbol.StartsWith("^") Then GetMissingDataErrors()
    End Sub

End Class
