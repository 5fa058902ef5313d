Imports JSecurity

Public Class StartTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with no stored stocks and
    ''' TSTA is summary row 0.
    ''' </summary>
    Public Sub New()
        RemoveAllStocks()
    End Sub

    <Fact>
    Public Sub MainLoadsValueNamesAndFillsSummaryAndDetails()
        Dim Sec As Security = Security.GetSecurity("TSTA")
        Sec.Values.AddUpdate("Price", "Test", "12.5")
        Sec.Save()
        Dim Form As New JPortfolio.Main
        Try
            ' With the cached names cleared, showing the form must load them again.
            SecurityManagement.ValueNames = Nothing
            Form.Show()
            Form.TabControl.SelectedIndex = 1
            ' Pumping messages lets the tab change fill the detail and summary controls before the
            ' asserts.
            Application.DoEvents()

            Assert.Equal("Security Rank", SecurityManagement.ValueNames("SecurityRank").FullName)
            Assert.Contains("TSTA", CType(Form.ucSecurityDetail.lstSymbols.DataSource, List(Of String)))
            Dim Summary As DataTable = CType(Form.ucSecuritySummary.grdSummary.DataSource, DataTable)
            Assert.Equal("TSTA", Form.ucSecuritySummary.grdSummary.Rows(0).Cells(0).Value)
            ' The stored text "12.5" reaches the summary table as a number.
            Assert.Equal(12.5, Summary.Rows(0)("Price"))
        Finally
            ' This also runs when an assert fails, so later tests never see TSTA.
            Form.Close()
            Security.DeleteSecurity("TSTA")
        End Try
    End Sub

    <Fact>
    Public Sub HelpAboutOpens()
        Dim Form As New JPortfolio.Main
        Dim Shown As Form = Nothing
        Form.Show()
        ' The About dialog is modal, so the handler must close it or the click never returns.
        ClickWithDialogs(AddressOf Form.mnuHelpAbout.PerformClick,
                         Sub(F)
                             Shown = F
                             F.Close()
                         End Sub)
        Form.Close()
        Assert.IsType(Of JPortfolio.About)(Shown)
        Assert.Contains("JPortfolio", Shown.Controls(0).Text)
    End Sub

End Class
