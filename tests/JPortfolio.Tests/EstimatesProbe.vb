Imports JSecurity

''' <summary>
''' The estimates provider as its Providers row loads it, opened up to its protected rules.
''' </summary>
Public Class EstimatesProbe
    Inherits ProviderYahooEstimates

    Public Sub New()
        ProviderName = "YahooEstimates"
        Load()
    End Sub

    Public Function Rules(ByVal Value As String, ByVal RuleList As String) As String
        Return ApplyRules(Value, RuleList)
    End Function

    Public Sub ReadPage(ByVal Html As String)
        GetWebSiteNext(Html)
    End Sub

    Public Function MissingDataErrors() As List(Of String)
        GetMissingDataErrors()
        Return Errors
    End Function

End Class
