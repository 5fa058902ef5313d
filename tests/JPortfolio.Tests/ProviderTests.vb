Imports JSecurity

Public Class ProviderTests

    ''' <summary>
    ''' Each test starts with the quote server up and an empty store.
    ''' </summary>
    Public Sub New()
        StartServer()
        RemoveAllStocks()
    End Sub

    ''' <summary>
    ''' How many files this process holds open on the program's database.
    ''' </summary>
    Private Shared Function OpenDatabaseFiles() As Integer
        ' Counts the descriptors whose link target ends in JSecurity.mdb. TryReadLink gives
        ' Nothing for an entry it can't read, and the If turns that into "" so the entry isn't
        ' counted.
        Return IO.Directory.GetFiles("/proc/self/fd").Count(Function(F) If(Mono.Unix.UnixPath.TryReadLink(F), "").EndsWith("JSecurity.mdb"))
    End Function

    <Fact>
    Public Sub LoadSecurityStoresValuesFromAllProvidersAndRank()
        Dim Form As New JPortfolio.LoadSecurity
        Dim Shown As String = Nothing
        ' Creating the providers from their rows leaves the database closed.
        Dim OpenBefore As Integer = OpenDatabaseFiles()
        ' Eight provider rows; the unchanged count afterwards shows that creating them left no
        ' handle on the database.
        Assert.Equal(8, Providers.GetProviders.Count)
        Assert.Equal(OpenBefore, OpenDatabaseFiles())

        Form.Show()
        Form.txtManual.Text = "ibm"
        ' The handler records the caption of any dialog the load opens. Shown staying Nothing
        ' means the load finished without one, and the form hid itself.
        ClickWithDialogs(AddressOf Form.btnManualLoad.PerformClick,
                         Sub(F)
                             Shown = F.Text
                             F.Close()
                         End Sub)

        Assert.Null(Shown)
        Assert.False(Form.Visible)
        ' Each listed provider appears as a source of IBM's stored rows, and a SecurityRank was
        ' stored beside them.
        Dim Stored As List(Of String) = Sources("IBM")
        For Each Provider As String In {"YahooCSV", "YahooBalance", "YahooEstimates", "YahooKeyStats", "YahooProfile", "ThomsonEarnings", "MSN", "NAIC"}
            Assert.Contains(Provider, Stored)
        Next
        Dim Values As SecurityValues = Security.GetSecurity("IBM").Values
        Assert.NotEqual("", Values.ValueAsString("SecurityRank", True))
        Assert.Equal("12", Values.ValueAsString("FiscalYearEnd", True))
        Assert.Equal(138500000000.0, Values.Value("MarketCap", True))
        Assert.Equal(57350000000.0, Values.Value("Revenue", True))
    End Sub

    <Fact>
    Public Sub MassLoadKeepsOnlyStocksRankedAboveTheThreshold()
        Dim Form As New JPortfolio.MassLoad
        Form.Show()
        Form.txtSymbols.Text = "ibm, f"
        ' With the keep threshold at 50, IBM ranked 55 is saved and F ranked 32.5 is not, as the
        ' status lines show.
        Form.txtSecurityRankKeep.Value = 50
        Form.btnLoad.PerformClick()

        Assert.Equal({"IBM"}, Security.GetAllSymbols)
        Assert.Equal("Loading IBM" & vbTab & "55" & vbTab & "Saving" & vbCrLf & "Loading F" & vbTab & "32.5" & vbCrLf, Form.txtStatus.Text)
        Assert.Equal("Load Complete, Added 1 new securities", Form.StatusStrip.Items(0).Text)

        ' With SecurityRank typed as text in the rules grid, a stock has no rank: it is not kept.
        SecurityManagement.ValueNames("SecurityRank").ValueType = "String"
        ' The Finally restores the Number type so later tests rank by number again.
        Try
            Form.txtSymbols.Text = "ko"
            Form.btnLoad.PerformClick()
        Finally
            SecurityManagement.ValueNames("SecurityRank").ValueType = "Number"
        End Try
        ' KO's rank shows as 0 and it isn't saved; the cursor is back to Default after the load.
        Assert.EndsWith("Loading KO" & vbTab & "0" & vbCrLf, Form.txtStatus.Text)
        Assert.Equal({"IBM"}, Security.GetAllSymbols)
        Assert.Equal(Cursors.Default, Form.Cursor)
        Form.Close()
    End Sub

End Class
