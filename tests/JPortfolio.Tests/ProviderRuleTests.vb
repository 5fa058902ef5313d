Imports JSecurity

Public Class ProviderRuleTests

    <Fact>
    Public Sub ApplyRulesAndYahooNumber()
        Dim P As New EstimatesProbe
        ' YahooNumber reads a B suffix as billions and a trimmed percent as a fraction; text that
        ' is no number gives 0.
        Assert.Equal("1200000000", P.Rules("1.2B", "YahooNumber"))
        Assert.Equal("0.45", P.Rules(" 45% ", "YahooNumber"))
        Assert.Equal(0.0, Provider.YahooNumber("abc"))
        ' Arithmetic rules give "" for non-numeric text, and Month gives "" when no month name is
        ' found.
        Assert.Equal("1500", P.Rules("1.5", "*1000"))
        Assert.Equal("", P.Rules("x", "*1000"))
        Assert.Equal("0.125", P.Rules("12.5", "/100"))
        Assert.Equal("2", P.Rules("February 15", "Month"))
        Assert.Equal("", P.Rules("Someday", "Month"))
        ' Rules in a list run left to right. Blank=0 first turns N/A into 0, which /100 keeps.
        ' /100 first gives "", which Blank=0 leaves as "".
        Assert.Equal("0", P.Rules("N/A", "Blank=0,/100"))
        Assert.Equal("0.025", P.Rules("2.5", "Blank=0,/100"))
        Assert.Equal("", P.Rules("N/A", "/100,Blank=0"))
        ' An unknown rule leaves the value as it is, apart from decoding the HTML entity.
        Assert.Equal("AT&T", P.Rules("AT&amp;T", "Unknown"))
    End Sub

    <Fact>
    Public Sub MissingDataErrorsGiveSummaryAndEachMissingName()
        Dim P As New EstimatesProbe
        Assert.Equal({"Retrieved no data"}, P.MissingDataErrors())

        ' Clearing Errors lets the assertion see only this call's messages: the count received,
        ' then each name still missing.
        P.Errors.Clear()
        P.Values.Add("EPSEstimateCurrentYear", "1.5")
        Assert.Equal({"Received 1 out of 2 total values", "Could not find EPSEstimateNextYear"}, P.MissingDataErrors())
    End Sub

    <Fact>
    Public Sub PageValuesStepForwardBySearchPosition()
        Dim P As New EstimatesProbe
        ' The two Avg. Estimate cells go to the current and next year in turn; the Low Estimate
        ' row is not taken.
        P.ReadPage("<table><tr><td>Avg. Estimate</td><td>1.5</td><td>2.5</td></tr>" &
                   "<tr><td>Low Estimate</td><td>0.5</td></tr></table>")
        Assert.Equal("1.5", P.Values("EPSEstimateCurrentYear"))
        Assert.Equal("2.5", P.Values("EPSEstimateNextYear"))
    End Sub

    <Fact>
    Public Sub IndexSkipsMissingDataErrors()
        ' The index reports only ThomsonEarnings and still gets its price from the server.
        StartServer()
        Dim Index As Security = Security.GetSecurity("^DJI")
        Index.RefreshValues()
        Assert.Equal({"ThomsonEarnings Retrieved no data"}, Index.Errors)
        Assert.Equal("37545.33", Index.Values.ValueAsString("Price", True))
    End Sub

    <Fact>
    Public Sub UnknownSymbolIsReportedNotThrown()
        StartServer()
        Dim Unknown As Security = Security.GetSecurity("ZZZZ")
        Unknown.RefreshValues()
        Assert.Equal(8, Unknown.Errors.Count)
        Assert.Contains("NAIC Could not find symbol", Unknown.Errors)
        Assert.Contains("YahooCSV Error getting data, The remote server returned an error: (404) Not Found.", Unknown.Errors)
    End Sub

End Class
