Imports JSecurity

Public Class RefreshTests

    ''' <summary>
    ''' Each test starts with the quote server up and an empty store.
    ''' </summary>
    Public Sub New()
        StartServer()
        RemoveAllStocks()
    End Sub

    ''' <summary>
    ''' A stored provider Price of "1" makes a refresh visible when the server's value replaces it.
    ''' </summary>
    Private Shared Sub StoreStalePrice(ByVal Symbol As String)
        Dim Stale As Security = Security.GetSecurity(Symbol)
        Stale.Values.AddUpdate("Price", "YahooCSV", "1")
        Stale.Save()
    End Sub

    Private Shared Function Price(ByVal Symbol As String) As String
        Return Security.GetSecurity(Symbol).Values.ValueAsString("Price", True)
    End Function

    ''' <summary>
    ''' Runs File > Refresh Provider Data; Cancel is clicked once the first symbol is loaded when
    ''' ClickCancel is set. Returns the refresh's log once it has finished.
    ''' </summary>
    Private Shared Function RefreshFromMenu(ByVal ClickCancel As Boolean) As String
        Dim Form As New JPortfolio.Main
        Dim Log As String = Nothing
        Form.Show()
        ' The handler gets the refresh dialog and may look at it several times while the refresh
        ' works. Returning leaves the dialog open.
        ClickWithDialogs(AddressOf Form.mnuRefreshData.PerformClick,
                         Sub(F)
                             Dim Refresh As JPortfolio.ProviderRefresh = CType(F, JPortfolio.ProviderRefresh)
                             ' The refresh runs from the dialog's Load: it is done once Cancel
                             ' is disabled again after the old data was cleared.
                             If Refresh.btnCancel.Enabled AndAlso ClickCancel Then Refresh.btnCancel.PerformClick()
                             ' The log is taken only once the refresh is over: Cancel disabled
                             ' again and the error list filled.
                             If Refresh.btnCancel.Enabled OrElse Refresh.txtErrors.Text = "" Then Return
                             Log = Refresh.txtErrors.Text
                             F.Close()
                         End Sub)
        Form.Close()
        Return Log
    End Function

    <Fact>
    Public Sub RefreshProviderDataRefreshesStoredStocksAndListsErrors()
        StoreStalePrice("IBM")
        StoreStalePrice("ZZZZ")

        Dim Log As String = RefreshFromMenu(False)

        ' IBM took the server's price. ZZZZ's failures appear under its own heading with indented
        ' provider lines. IBM loaded cleanly, so it has no heading.
        Assert.Equal("150.25", Price("IBM"))
        Assert.Contains("Errors loading ZZZZ" & vbCrLf & "   YahooCSV Error getting data", Log)
        Assert.Contains("   NAIC Could not find symbol", Log)
        Assert.DoesNotContain("Errors loading IBM", Log)
    End Sub

    <Fact>
    Public Sub CancelStopsAfterTheCurrentSymbol()
        StoreStalePrice("IBM")
        StoreStalePrice("MSFT")

        RefreshFromMenu(True)

        ' IBM is loaded first here, so a Cancel after it leaves MSFT's stale "1".
        Assert.Equal("150.25", Price("IBM"))
        Assert.Equal("1", Price("MSFT"))
    End Sub

    <Fact>
    Public Sub ClosingDuringATimedRefreshEndsTheRepeats()
        Dim Form As New JPortfolio.Main
        Dim Timed As Boolean
        StoreStalePrice("IBM")
        Form.Show()
        ClickWithDialogs(AddressOf Form.mnuRefreshData.PerformClick,
                         Sub(F)
                             Dim Refresh As JPortfolio.ProviderRefresh = CType(F, JPortfolio.ProviderRefresh)
                             ' Closed while the timer's refresh runs, after the first has ended.
                             If Refresh.btnCancel.Enabled <> Timed OrElse Refresh.txtErrors.Text = "" Then Return
                             ' While Timed is False the first refresh has just finished, and the
                             ' timer is shortened. Once Timed is True, the check above waits for
                             ' Cancel to be enabled, which means the timer's refresh is running,
                             ' and the dialog is closed then.
                             If Timed Then
                                 F.Close()
                             Else
                                 ' The 30 minutes between refreshes pass in a moment.
                                 CType(GetType(JPortfolio.ProviderRefresh).GetField("_Timer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Refresh), Timer).Interval = 100
                                 Timed = True
                             End If
                         End Sub)
        Form.Close()
        ' A fresh stale price is stored, then about a second of messages is pumped. If the timer
        ' still fired, IBM would get 150.25 again.
        StoreStalePrice("IBM")
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
        Assert.Equal("1", Price("IBM"))
    End Sub

    <Fact>
    Public Sub RefreshCommandLineRunsTheRefresh()
        StoreStalePrice("IBM")
        Dim Program As Process = Process.Start(New ProcessStartInfo("mono", "JPortfolio.exe /Refresh") With {
            .UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Try
            ' Polls for up to 300 × 100 ms = 30 seconds while the separate process refreshes the
            ' store.
            For i As Integer = 1 To 300
                Try
                    If Price("IBM") = "150.25" Then Exit For
                Catch ex As Exception
                    ' the program may hold the database while it saves
                End Try
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("150.25", Price("IBM"))
            ' The program keeps running after its refresh, so the Finally has to kill it.
            Assert.False(Program.HasExited)
        Finally
            Program.Kill()
        End Try
    End Sub

End Class
