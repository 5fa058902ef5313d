Imports JSecurity

''' <summary>
''' Each test starts from a store holding only IBM and F, loaded from the quote server, with the
''' main form shown. Dispose closes the form afterwards.
''' </summary>
Public Class ScreenTests
    Implements IDisposable

    Private ReadOnly Form As New JPortfolio.Main

    Public Sub New()
        RemoveAllStocks()
        LoadStock("IBM")
        LoadStock("F")
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
    End Sub

    ''' <summary>
    ''' The cast throws unless the grid is bound to a DataTable.
    ''' </summary>
    Private Function Grid(ByVal ValueGrid As JPortfolio.ValueGrid) As DataTable
        Return CType(ValueGrid.DataGridView.DataSource, DataTable)
    End Function

    Private Function ShowDetails(ByVal Symbol As String) As JPortfolio.SecurityDetail
        ' Tab 1 holds the detail view. DoEvents lets the tab switch finish before the symbol is
        ' selected.
        Form.TabControl.SelectedIndex = 1
        Application.DoEvents()
        Form.ucSecurityDetail.lstSymbols.SelectedItem = Symbol
        Return Form.ucSecurityDetail
    End Function

    Private Sub EditValue(ByVal ValueGrid As JPortfolio.ValueGrid, ByVal ValueName As String, ByVal Value As String)
        ' First throws when no row has that ValueName, so a misspelt name fails here.
        Dim Row As DataGridViewRow = ValueGrid.DataGridView.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells("ValueName").Value.Equals(ValueName))
        TypeIntoCell(Row.Cells("SecurityValue"), Value)
    End Sub

    <Fact>
    Public Sub SummaryColoursCellsByQualityAndKeepsThemAfterSorting()
        Dim Summary As DataGridView = Form.ucSecuritySummary.grdSummary
        Dim Headers As New List(Of String)
        For Each Column As DataGridViewColumn In Summary.Columns
            Headers.Add(Column.HeaderText)
        Next
        Assert.Equal({"Symbol", "Rank", "Company", "Price", "P/E", "PEG", "Yield", "Held", "Held Value"}, Headers)
        ' F is first at the start. Its Rank cell is LightCoral and IBM's is Gold, while the
        ' Company column stays White.
        Assert.Equal("F", Summary.Rows(0).Cells(0).Value)
        Assert.Equal(Color.LightCoral, Summary.Rows(0).Cells(1).Style.BackColor)
        Assert.Equal(Color.Gold, Summary.Rows(1).Cells(1).Style.BackColor)
        Assert.Equal(Color.White, Summary.Rows(1).Cells(2).Style.BackColor)
        Assert.True(ColumnsFitTheirValues(Summary))

        ' After sorting by Rank descending IBM comes first, and the colours move with their stocks
        ' instead of staying with row positions.
        Summary.Sort(Summary.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        Assert.Equal("IBM", Summary.Rows(0).Cells(0).Value)
        Assert.Equal(Color.Gold, Summary.Rows(0).Cells(1).Style.BackColor)
        Assert.Equal(Color.LightCoral, Summary.Rows(1).Cells(1).Style.BackColor)
    End Sub

    <Fact>
    Public Sub DetailsShowEveryCategoryAndTheWeightsOnRequest()
        Dim Detail As JPortfolio.SecurityDetail = ShowDetails("IBM")
        Dim Grids As JPortfolio.ValueGrid() = {Detail.ucGridRank, Detail.ucGridPrice, Detail.ucGridCompany, Detail.ucGridShares,
            Detail.ucGridIncome, Detail.ucGridEarnings, Detail.ucGridEarningsRatio, Detail.ucGridRatio, Detail.ucGridPriceRatio}
        ' Each category grid shows one row for every value name in its category.
        For Each ValueGrid As JPortfolio.ValueGrid In Grids
            Assert.Equal(SecurityManagement.ValueNames.GetValueNamesByCategory(ValueGrid.Category).Count, Grid(ValueGrid).Rows.Count)
        Next
        Assert.Equal("150.25", Grid(Detail.ucGridPrice).Rows(0)("SecurityValue"))
        Assert.Equal("Information Technology", Grid(Detail.ucGridCompany).Rows(1)("SecurityValue"))
        Assert.Equal(Color.LightGreen, Detail.ucGridRatio.DataGridView.Rows(3).DefaultCellStyle.BackColor)

        ' The menu reveals the QualityWeight column, which holds "5" for the LightGreen ratio row.
        Assert.True(Form.mnuViewQualityRank.Enabled)
        Form.mnuViewQualityRank.PerformClick()
        Assert.True(Detail.ucGridRatio.DataGridView.Columns("QualityWeight").Visible)
        Assert.Equal("5", Grid(Detail.ucGridRatio).Rows(3)("QualityWeight"))
    End Sub

    <Fact>
    Public Sub EditingAValueStoresAnOverrideAndRecalculatesHeldStocks()
        Dim Detail As JPortfolio.SecurityDetail = ShowDetails("F")
        ' F is the only stock held, so its 100 shares are the whole portfolio and
        ' UserPortfolioPercent is 1.
        EditValue(Detail.ucGridShares, "UserSharesHeld", "100")
        Assert.Equal(1.0, Security.GetSecurity("F").Values.Value("UserPortfolioPercent", True).Value, 6)

        ' The same detail control serves each symbol, so Detail now reaches IBM's grids.
        ShowDetails("IBM")
        EditValue(Detail.ucGridShares, "UserSharesHeld", "10")
        ' The PE override gives PE quality 1, marks its row "X" and colours it LightGreen.
        EditValue(Detail.ucGridEarningsRatio, "PE", "12")

        Dim IBM As SecurityValues = Security.GetSecurity("IBM").Values
        Assert.True(IBM.HaveOverRide("PE"))
        Assert.Equal(1.0F, IBM.Quality("PE"))
        ' 10 IBM shares at 150.25 are worth 1502.5. With F's 1085 the total is 2587.5, so F's
        ' share becomes 1085 / 2587.5: editing IBM also recalculated F.
        Assert.Equal(1502.5, IBM.Value("UserSharesHeldValue", True).Value, 6)
        Assert.Equal("X", Grid(Detail.ucGridEarningsRatio).Rows(0)("OverRide"))
        Assert.Equal(Color.LightGreen, Detail.ucGridEarningsRatio.DataGridView.Rows(0).DefaultCellStyle.BackColor)
        Assert.Equal(1085.0 / 2587.5, Security.GetSecurity("F").Values.Value("UserPortfolioPercent", True).Value, 6)
    End Sub

    <Fact>
    Public Sub DeleteSecurityAsksFirst()
        ShowDetails("IBM")
        ' The confirmation is answered No, which keeps IBM, then Yes, which deletes it and drops
        ' it from the symbol list.
        For Each Answer As DialogResult In {DialogResult.No, DialogResult.Yes}
            ClickWithDialogs(AddressOf Form.ucSecurityDetail.mnuDeleteSecurity.PerformClick,
                             Sub(F) F.DialogResult = Answer)
            Assert.Equal(Answer = DialogResult.No, Security.GetAllSymbols.Contains("IBM"))
        Next
        Assert.DoesNotContain("IBM", CType(Form.ucSecurityDetail.lstSymbols.DataSource, List(Of String)))
    End Sub

    <Fact>
    Public Sub OverRidesListDeleteAndRenew()
        Dim IBM As Security = Security.GetSecurity("IBM")
        IBM.Values.AddUpdateOverRide("PE", "12")
        IBM.Values.AddUpdateOverRide("UserSharesHeld", "10")
        ' The UserSharesHeld override is aged 100 days so Renew has an old date to bring forward.
        IBM.Values.SecurityValues.Select("Source='OverRide' AND ValueName='UserSharesHeld'")(0)("LastUpdate") = Now.AddDays(-100)
        IBM.Save()

        ClickWithDialogs(AddressOf Form.mnuOverrides.PerformClick,
                         Sub(F)
                             Dim OverRideForm As JPortfolio.frmOverRides = CType(F, JPortfolio.frmOverRides)
                             Dim Table As DataTable = CType(OverRideForm.grdOverRides.DataSource, DataTable)
                             ' The PE override is listed with its value, beside the provider's
                             ' 17.7.
                             Assert.Equal("PE", Table.Rows(0)("ValueName"))
                             Assert.Equal("12.0", Table.Rows(0)("OverRideValue"))
                             Assert.Equal("17.7", Table.Rows(0)("ProviderValue"))
                             Assert.True(ColumnsFitTheirValues(OverRideForm.grdOverRides))
                             ' Deleting the row removes the PE override, which returns PE to the
                             ' provider value's quality of 0. Renew sets the other override's
                             ' LastUpdate to within the last minute.
                             Table.Rows(0).Delete()
                             OverRideForm.btnRenew.PerformClick()
                             F.Close()
                         End Sub)

        Dim Values As SecurityValues = Security.GetSecurity("IBM").Values
        Assert.False(Values.HaveOverRide("PE"))
        Assert.Equal(0.0F, Values.Quality("PE"))
        Dim Renewed As Date = CDate(Values.SecurityValues.Select("Source='OverRide' AND ValueName='UserSharesHeld'")(0)("LastUpdate"))
        Assert.True(Renewed > Now.AddMinutes(-1))
    End Sub

    <Fact>
    Public Sub QualityRulesAndWeightsShowTheTotalAndSaveRecalculates()
        Dim Total As String = Nothing
        ' The rule is kept so the Finally can restore it and the 0.1 weight and save them, since
        ' the dialog's Save stores the edits.
        Dim Rule As String = SecurityManagement.ValueNames("DividendYield").QualityRule
        Try
            ClickWithDialogs(AddressOf Form.mnuQualityRules.PerformClick,
                             Sub(F)
                                 Dim Rules As JPortfolio.QualityRulesWeights = CType(F, JPortfolio.QualityRulesWeights)
                                 ' Grid rows follow the order of ValueNames, so DividendYield's
                                 ' index in the list is its row.
                                 Dim Row As Integer = CType(SecurityManagement.ValueNames, IList).IndexOf(SecurityManagement.ValueNames("DividendYield"))
                                 Assert.Equal("100.00 %", Rules.txtTotalPercent.Text)
                                 Assert.Equal(100, Rules.Column6.Width)
                                 ' Raising DividendYield's weight from 0.1 to 0.2 moves the total
                                 ' from 100 % to 110 %. The new rule gives IBM -1, as its yield is
                                 ' at most 0.05.
                                 TypeIntoCell(Rules.grdValueNames.Rows(Row).Cells(Rules.Column6.Index), "DividendYield > 0.05 ? 1 : -1")
                                 TypeIntoCell(Rules.grdValueNames.Rows(Row).Cells(Rules.Column7.Index), "0.2")
                                 Total = Rules.txtTotalPercent.Text
                                 Rules.btnSave.PerformClick()
                             End Sub)
            Assert.Equal("110.00 %", Total)
            Assert.Equal(-1.0F, Security.GetSecurity("IBM").Values.Quality("DividendYield"))
            ' Save recalculated IBM's rank to 40, which is both stored and shown in the summary's
            ' second row. Only two characters are compared because the formatted cell may carry
            ' decimals.
            Assert.Equal("40", Security.GetSecurity("IBM").Values.ValueAsString("SecurityRank", True))
            Assert.Equal("40", Form.ucSecuritySummary.grdSummary.Rows(1).Cells(1).FormattedValue.ToString.Substring(0, 2))
            ' After ValueNames is cleared, the next access still gives 0.2, so the weight was
            ' saved.
            SecurityManagement.ValueNames = Nothing
            Assert.Equal(0.2F, SecurityManagement.ValueNames("DividendYield").QualityWeight)
        Finally
            SecurityManagement.ValueNames("DividendYield").QualityWeight = 0.1F
            SecurityManagement.ValueNames("DividendYield").QualityRule = Rule
            SecurityManagement.ValueNames.Save()
        End Try
    End Sub

    Private Shared Function StoredSettings() As Configuration.Configuration
        Return Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.None)
    End Function

    <Fact>
    Public Sub PreferencesClearNowAndSaveOnlyOnOK()
        Dim IBM As Security = Security.GetSecurity("IBM")
        ' IBM's Price is aged 40 days, older than the 30 used on the second pass.
        IBM.Values.SecurityValues.Select("ValueName='Price'")(0)("LastUpdate") = Now.AddDays(-40)
        IBM.Save()
        Dim Original As String = StoredSettings.AppSettings.Settings("ClearRetrievedDays").Value
        Dim Captions As New List(Of String)
        Dim Answer As Action(Of Form) = Sub(F)
                                            Captions.Add(F.Text)
                                            F.DialogResult = DialogResult.OK
                                        End Sub
        Try
            ' With "abc", Clear Now reports "Invalid Clear Number" and Cancel keeps the stored
            ' setting. With "30", the 40-day-old Price is removed with "Removed Values", and OK
            ' saves the 45 typed afterwards.
            For Each Days As String In {"abc", "30"}
                Dim Preferences As New JPortfolio.Preferences
                Preferences.Show()
                Preferences.ucClearSettings.txtClearRetrievedDays.Text = Days
                ClickWithDialogs(AddressOf Preferences.ucClearSettings.btnClearNow.PerformClick, Answer)
                Preferences.ucClearSettings.txtClearRetrievedDays.Text = "45"
                Application.DoEvents()
                If Days = "abc" Then Preferences.btnCancel.PerformClick() Else Preferences.btnOK.PerformClick()
                ' What the next start reads
                Assert.Equal(If(Days = "abc", Original, "45"), StoredSettings.AppSettings.Settings("ClearRetrievedDays").Value)
            Next
            Assert.Equal({"Invalid Clear Number", "Removed Values"}, Captions)
            Assert.Equal("", Security.GetSecurity("IBM").Values.ValueAsString("Price", True))
        Finally
            Dim Config As Configuration.Configuration = StoredSettings()
            Config.AppSettings.Settings("ClearRetrievedDays").Value = Original
            Config.Save()
            ' RefreshSection makes ConfigurationManager read the restored file instead of a cached
            ' copy.
            Configuration.ConfigurationManager.RefreshSection("appSettings")
        End Try
    End Sub

End Class
