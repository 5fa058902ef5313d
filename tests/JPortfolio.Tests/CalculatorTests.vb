Imports JSecurity

''' <summary>
''' xUnit creates a new instance for each test, so RemoveAllStocks in the constructor gives every
''' test an empty store to begin from.
''' </summary>
Public Class CalculatorTests

    Public Sub New()
        RemoveAllStocks()
    End Sub

    <Fact>
    Public Sub ValueAsStringPrefersOverrideThenCalculatedThenFetched()
        Dim Values As SecurityValues = Security.GetSecurity("TSTC").Values
        ' Three sources for one name: a provider's "1", a calculated "2" and an override "3".
        ' ValueAsString picks the override first, then the calculated value, then the provider's.
        ' Passing False skips the override.
        Values.AddUpdate("PE", "YahooKeyStats", "1")
        Values.AddUpdate("PE", SecurityValues.SourceCalc, "2")
        Values.AddUpdateOverRide("PE", "3")
        Assert.Equal("3", Values.ValueAsString("PE", True))
        Assert.Equal("2", Values.ValueAsString("PE", False))
        ' An empty override counts as none, so the calculated "2" shows through. Once that is
        ' removed the provider's "1" does, and a name with no value gives "".
        Values.AddUpdateOverRide("PE", "")
        Assert.Equal("2", Values.ValueAsString("PE", True))
        Values.Remove("PE", SecurityValues.SourceCalc)
        Assert.Equal("1", Values.ValueAsString("PE", True))
        Assert.Equal("", Values.ValueAsString("Unknown", True))
    End Sub

    <Fact>
    Public Sub FailedFormulaRemovesTheOldCalculatedValue()
        Dim Stock As Security = LoadStock("IBM")
        Assert.NotEqual("", Stock.Values.ValueAsString("PEG", True))
        ' Without EPSGrowth5Year the PEG formula fails, and the recalculation leaves PEG empty
        ' instead of keeping the old value.
        Stock.Values.Remove("EPSGrowth5Year", "ThomsonEarnings")
        Stock.ReCalculate()
        Assert.Equal("", Stock.Values.ValueAsString("PEG", True))
    End Sub

    <Fact>
    Public Sub FailedQualityRuleLeavesNoQuality()
        Dim Stock As Security = LoadStock("IBM")
        Assert.Equal(0.0F, Stock.Values.Quality("PE"))
        ' The non-numeric override makes the PE rule fail. Quality and QualityWeight then become
        ' Nothing instead of keeping the loaded 0.
        Stock.Values.AddUpdateOverRide("PE", "abc")
        Stock.ReCalculate()
        Assert.Null(Stock.Values.Quality("PE"))
        Assert.Null(Stock.Values.QualityWeight("PE"))
    End Sub

    <Fact>
    Public Sub QualityWeightGivesTheRank()
        ' The three points fit rank = (weight + 1) × 50: 0.3 gives 1.3 × 50 = 65, -1 gives 0 and 1
        ' gives 100.
        Assert.Equal(65.0F, Calculator.QualityWeight2SecurityRank(0.3F))
        Assert.Equal(0.0F, Calculator.QualityWeight2SecurityRank(-1))
        Assert.Equal(100.0F, Calculator.QualityWeight2SecurityRank(1))
    End Sub

    <Fact>
    Public Sub ClearOldDataRemovesByTheTwoAges()
        Dim Values As SecurityValues = Security.GetSecurity("TSTC").Values
        Values.AddUpdate("Price", "YahooCSV", "1")
        Values.AddUpdate("EPS", "YahooCSV", "1")
        Values.AddUpdateOverRide("PE", "1")
        Values.AddUpdateOverRide("PEG", "1")
        ' Provider values are judged by the first age and overrides by the second. Price at 40
        ' days passes 30 and PEG at 200 passes 180, so 2 rows go. EPS at 1 day and PE at 40 days
        ' stay.
        Dim Ages As New Dictionary(Of String, Integer) From {{"Price", 40}, {"EPS", 1}, {"PE", 40}, {"PEG", 200}}
        For Each Row As DataRow In Values.SecurityValues.Rows
            Row("LastUpdate") = Now.AddDays(-Ages(Row("ValueName").ToString))
        Next

        ' Under a culture that writes dates day first, with dots
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal(2, Values.ClearOldData(30, 180))
        Finally
            ' Restoring the culture in Finally keeps a failed assertion from leaving de-DE on the
            ' thread.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
        Assert.Equal("", Values.ValueAsString("Price", True))
        Assert.Equal("1", Values.ValueAsString("EPS", True))
        Assert.Equal("1", Values.ValueAsString("PE", True))
        Assert.Equal("", Values.ValueAsString("PEG", True))
    End Sub

    <Fact>
    Public Sub FormatSecurityValueFormatsNumbersOnly()
        ' Only the "Number" type with numeric text is formatted; other text and other types come
        ' back unchanged.
        Assert.Equal("1,234.50", SecurityValues.FormatSecurityValue("Number", "N2", "1234.5"))
        Assert.Equal("abc", SecurityValues.FormatSecurityValue("Number", "N2", "abc"))
        Assert.Equal("1234.5", SecurityValues.FormatSecurityValue("String", "N2", "1234.5"))
        Assert.Equal("", SecurityValues.FormatSecurityValue("Number", "N2", ""))
    End Sub

    <Fact>
    Public Sub ValueNamesByCategoryComeInOrder()
        Dim Names As New SecurityValueNames
        ' The names are added out of order, with another category mixed in, so the result shows
        ' both the filter and the sort by Order.
        Names.Add(New SecurityValueName With {.ValueName = "C", .Category = "Price", .Order = 3})
        Names.Add(New SecurityValueName With {.ValueName = "X", .Category = "Ratio", .Order = 2})
        Names.Add(New SecurityValueName With {.ValueName = "A", .Category = "Price", .Order = 1})
        Dim Found As List(Of SecurityValueName) = Names.GetValueNamesByCategory("Price")
        Assert.Equal({"A", "C"}, Found.Select(Function(N) N.ValueName))
        Assert.Empty(Names.GetValueNamesByCategory("Rank"))
    End Sub

End Class
