''' <summary>
''' Downloads the page for a symbol, extracts values by XPath, and checks for missing values except
''' for symbols beginning with "^".
''' </summary>
Public Class ProviderYahooProfile

    Inherits Provider

    Public Overrides Sub Load()
        LoadProviderInfo()
    End Sub

    Public Overrides Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)

        _Errors.Clear()

        Dim InputString As String = ProviderYahooProfile.GetURI( _
            URI.Replace("{Symbol}", Symbol))

        GetWebSiteNext(InputString)

        If Not Symbol.StartsWith("^") Then GetMissingDataErrors()

    End Sub

End Class
