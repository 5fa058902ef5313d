''' <summary>
''' Downloads the page for a symbol and extracts values by XPath; the shortfall check runs only for
''' symbols not starting with "^".
''' </summary>
Public Class ProviderYahooBalance

    Inherits Provider

    Public Overrides Sub Load()
        LoadProviderInfo()
    End Sub

    Public Overrides Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)

        _Errors.Clear()

        Dim InputString As String = ProviderYahooBalance.GetURI( _
            URI.Replace("{Symbol}", Symbol))

        GetWebSiteNext(InputString)

        If Not Symbol.StartsWith("^") Then GetMissingDataErrors()
    End Sub

End Class
