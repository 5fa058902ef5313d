''' <summary>
''' Downloads the configured page for a symbol, extracts values with the shared XPath scan, then
''' always checks for missing values, index symbols included.
''' </summary>
Public Class ProviderThomsonEarnings
    Inherits Provider

    Public Overrides Sub Load()
        LoadProviderInfo()
    End Sub

    Public Overrides Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)

        _Errors.Clear()

        Dim InputString As String = Provider.GetURI( _
            URI.Replace("{Symbol}", Symbol))

        GetWebSiteNext(InputString)

        GetMissingDataErrors()

    End Sub

End Class
