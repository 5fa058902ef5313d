Imports JSecurity
Imports System.Diagnostics

Public Class SecurityDetail

    ''' <summary>
    ''' Event fired when selected security changes
    ''' </summary>
    ''' <remarks></remarks>
    Public Event SecurityChanged()

    ''' <summary>
    ''' Load user control
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SecurityDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grids are filled only when a symbol is selected; loading the control fills just the
        ' symbol list.
        RefreshUC()
    End Sub

    ''' <summary>
    ''' Set quality ranks
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property ShowQualityRanks() As Boolean
        Set(ByVal Value As Boolean)
            ucGridRank.ShowQualityRank = Value
            ucGridPrice.ShowQualityRank = Value
            ucGridCompany.ShowQualityRank = Value
            ucGridShares.ShowQualityRank = Value
            ucGridIncome.ShowQualityRank = Value
            ucGridEarnings.ShowQualityRank = Value
            ucGridEarningsRatio.ShowQualityRank = Value
            ucGridRatio.ShowQualityRank = Value
            ucGridPriceRatio.ShowQualityRank = Value
        End Set
    End Property

    ''' <summary>
    ''' Refresh user control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshUC()
        Try

            'Set listbox to all symbols sorted
            lstSymbols.DataSource = JSecurity.Security.GetAllSymbols
        Catch ex As Exception

            Tracing.TraceLog(TraceLevel.Error, "Error loading symbols, " & ex.Message)
            ' On failure the list keeps whatever it held before.
            MessageBox.Show("Error loading symbols, " & ex.Message, "Error", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Event handler for when a user control grid has changed value
    ''' </summary>
    ''' <param name="ValueName">Name of value changed</param>
    ''' <param name="SecValue">New value</param>
    ''' <remarks>Users can change values of a security on this screen.  New value is in SecValue</remarks>
    Public Sub DetailGridChanged(ByVal ValueName As String, ByVal SecValue As String) Handles ucGridCompany.GridChanged, ucGridEarnings.GridChanged, ucGridIncome.GridChanged, ucGridPrice.GridChanged, ucGridPriceRatio.GridChanged, ucGridRatio.GridChanged, ucGridShares.GridChanged, ucGridRank.GridChanged, ucGridEarningsRatio.GridChanged
        Tracing.TraceLog(TraceLevel.Info)

        'Set mouse to wait pointer
        Me.Cursor = Cursors.WaitCursor

        'Add/update value
        Dim OldValue As Nullable(Of Double)
        Dim newvalue As Nullable(Of Double)
        Try
            ' Shares-held value is read before the override is applied so a change in holdings can
            ' be detected after recalculation.
            OldValue = _CurrentDetailSecurity.Values.Value("UserSharesHeldValue", True)
            _CurrentDetailSecurity.Values.AddUpdateOverRide(ValueName, SecValue)

            'Make sure everything is up to date
            _CurrentDetailSecurity.ReCalculate()
            ' Saved only after ReCalculate, so the stored security includes the derived values,
            ' not just the raw override.
            _CurrentDetailSecurity.Save()
            newvalue = _CurrentDetailSecurity.Values.Value("UserSharesHeldValue", True)
            ' A missing value counts as 0, so going from missing to 0 is not treated as a change
            ' in holdings.
            If OldValue Is Nothing Then OldValue = New Nullable(Of Double)(0)
            If newvalue Is Nothing Then newvalue = New Nullable(Of Double)(0)

            'If shares held changed, recalc portfolio held then get current security with new held values
            If OldValue.Value <> newvalue.Value Then
                ' Holdings are recalculated across the portfolio, and the security is fetched
                ' again by symbol, so the grids show the updated held values.
                JSecurity.SecurityManagement.ReCalculateHeld()
                _CurrentDetailSecurity = JSecurity.Security.GetSecurity(_CurrentDetailSecurity.Symbol)
            End If
        Catch ex As Exception
            ' Errors are only shown here; the grids are still refreshed and SecurityChanged is
            ' still raised.
            MessageBox.Show(ex.Message)
        End Try

        'Refresh the grids
        RefreshGrids()

        'Event handler for parent CTL to know something has changed
        RaiseEvent SecurityChanged()

        'Reset mouse pointer
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Refresh all values in grids
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshGrids()
        ' All nine grids get the same security object.
        Me.ucGridRank.Security = _CurrentDetailSecurity
        Me.ucGridPrice.Security = _CurrentDetailSecurity
        Me.ucGridCompany.Security = _CurrentDetailSecurity
        Me.ucGridShares.Security = _CurrentDetailSecurity
        Me.ucGridIncome.Security = _CurrentDetailSecurity
        Me.ucGridEarnings.Security = _CurrentDetailSecurity
        Me.ucGridEarningsRatio.Security = _CurrentDetailSecurity
        Me.ucGridRatio.Security = _CurrentDetailSecurity
        Me.ucGridPriceRatio.Security = _CurrentDetailSecurity
    End Sub

    ''' <summary>
    ''' Stays Nothing until a symbol is selected and its security loads.
    ''' </summary>
    Private _CurrentDetailSecurity As JSecurity.Security


    ''' <summary>
    ''' Handler for when the symbol selected in the listbox changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Refreshes the grids with the selected securities values</remarks>
    Private Sub lstSymbols_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSymbols.SelectedIndexChanged
        Tracing.TraceLog(TraceLevel.Info)

        ' SelectedValue is Nothing when nothing is selected, for example when the list is empty.
        If lstSymbols.SelectedValue Is Nothing Then Exit Sub
        Dim sSymbol As String = lstSymbols.SelectedValue.ToString
        Dim sec As JSecurity.Security

        'Get current security object
        Try
            sec = JSecurity.Security.GetSecurity(sSymbol)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        ' Assigned only after a successful fetch, so a failed lookup leaves the previous security
        ' on screen.
        _CurrentDetailSecurity = sec

        'Refresh screen with latest values
        RefreshGrids()

    End Sub

    ''' <summary>
    ''' Load security from context menu, show load security form</summary>
    Private Sub mnuLoadSecurity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadSecurity.Click
        ' The list is reloaded and SecurityChanged is raised whatever the dialog returns.
        Dim f As New LoadSecurity
        f.ShowDialog(Me)
        'Refresh UC with new security added
        RefreshUC()
        RaiseEvent SecurityChanged()
    End Sub


    ''' <summary>
    ''' Delete security from context menu</summary>
    ''' <remarks>Prompt for delete if user confirms</remarks>
    Private Sub mnuDeleteSecurity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteSecurity.Click
        Tracing.TraceLog(TraceLevel.Info)

        If lstSymbols.SelectedValue Is Nothing Then Exit Sub

        'display confirmation
        Dim Symbol As String = lstSymbols.SelectedValue.ToString
        ' With the YesNo style, any answer other than No goes on to delete.
        Dim r As Microsoft.VisualBasic.MsgBoxResult = MsgBox("Are you should you want to remove " & Symbol & "?", MsgBoxStyle.YesNo, "Delete security")
        '6='yes' 7='No'
        If r = MsgBoxResult.No Then Exit Sub

        JSecurity.Security.DeleteSecurity(lstSymbols.SelectedValue.ToString)
        ' The grids show nothing until the reloaded list selects a symbol; it selects none once
        ' the last security is gone.
        _CurrentDetailSecurity = Nothing
        RefreshGrids()

        'Refresh UC list with deleted removed
        RefreshUC()

        ' Raised after the list reload, so the host sees the list without the deleted symbol.
        RaiseEvent SecurityChanged()
    End Sub
End Class
