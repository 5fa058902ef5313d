''' <summary>
''' Fills the symbol into the URI template, fetches the text at that address, hands it to GetCSV,
''' then reports missing data as errors.
''' </summary>
Public Class ProviderYahooCSV

    Inherits Provider

    Public Overrides Sub Load()
        LoadProviderInfo()
    End Sub

    Public Overrides Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)

        ' Drops errors left from an earlier call.
        _Errors.Clear()

        Dim InputString As String = Provider.GetURI( _
            URI.Replace("{Symbol}", Symbol))

        GetCSV(InputString)

        ' Any shortfall below CountNormal is reported, whatever the symbol.
        GetMissingDataErrors()

    End Sub

End Class
