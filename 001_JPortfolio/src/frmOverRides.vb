' Lists every stored override from SecurityValues.GetOverRides in a grid, next to the value the
' security would otherwise report. Loading formats both values according to each row's ValueName.
' Deleting a grid row removes that override, then recalculates and saves the security, runs
' SecurityManagement.ReCalculateHeld and raises SecurityChanged. Renew writes a fresh override for
' every row and then reloads the grid from storage.
Imports JSecurity

Public Class frmOverRides

#Region "Variables"

#End Region

#Region "Properties"
#End Region

#Region "Public Methods"

#End Region

#Region "Protected Overrides"

#End Region

#Region "Private Methods"

#End Region

    Public Event SecurityChanged()

    Private Sub frmOverRides_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadOverRideGrid()

    End Sub

    Private Sub LoadOverRideGrid()

        Tracing.TraceLog(TraceLevel.Info)

        Try

            Dim dt As DataTable

            dt = SecurityValues.GetOverRides()
            ' Extra column, filled in the loop below, so each override is shown beside the
            ' non-overridden value.
            dt.Columns.Add(New DataColumn("ProviderValue"))
            Dim valueType As String
            Dim displayFormat As String
            For index As Integer = 0 To dt.Rows.Count - 1
                Dim dr As DataRow
                dr = dt.Rows(index)
                ' ValueNames is looked up by the row's ValueName; its ValueType and DisplayFormat
                ' decide how both value strings are formatted.
                valueType = SecurityManagement.ValueNames.Item(dr.Item("ValueName").ToString()).ValueType
                displayFormat = SecurityManagement.ValueNames.Item(dr.Item("ValueName").ToString()).DisplayFormat
                Dim updateSecurity As Security
                updateSecurity = Security.GetSecurity(dr.Item("Symbol").ToString())
                dr.Item("ProviderValue") = JSecurity.SecurityValues.FormatSecurityValue(valueType, displayFormat, updateSecurity.Values.ValueAsString(dr.Item("ValueName").ToString(), False))
                ' Replaces the raw override with its display form, so the bound table holds
                ' formatted text rather than the stored value.
                dr.Item("OverRideValue") = JSecurity.SecurityValues.FormatSecurityValue(valueType, displayFormat, dr.Item("OverRideValue").ToString())
            Next
            ' Stops the grid from offering a blank new row, because only deletions are passed back
            ' to the securities.
            dt.DefaultView.AllowNew = False
            ' Deleting a row in the grid raises RowDeleted, which removes the matching override in
            ' Data_Removed.
            AddHandler dt.RowDeleted, AddressOf Data_Removed

            Me.grdOverRides.DataSource = dt
            Me.grdOverRides.AutoResizeColumns()

        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error loading OverRide grid, " & ex.Message)
            MessageBox.Show("Error loading OverRide grid, " & ex.Message, "Error", MessageBoxButtons.OK)
        End Try

    End Sub

    Private Sub Data_Removed(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)

        Tracing.TraceLog(TraceLevel.Info)

        ' There should only be 1 change
        Me.Cursor = Cursors.WaitCursor
        Dim dr As DataRow
        dr = e.Row

        Try
            Dim sec As Security
            ' A deleted row only exposes its Original version, and reading the current version
            ' would throw, so both keys are read as Original.
            sec = Security.GetSecurity(dr.Item("Symbol", DataRowVersion.Original).ToString())

            sec.Values.RemoveOverRide(dr.Item("ValueName", DataRowVersion.Original).ToString())
            sec.ReCalculate()
            sec.Save()

            SecurityManagement.ReCalculateHeld()

            Dim dt As DataTable

            dt = CType(Me.grdOverRides.DataSource, DataTable)

            ' Commits the deletion so the row leaves the table, and later passes such as Renew's
            ' loop no longer see it.
            dt.AcceptChanges()

            RaiseEvent SecurityChanged()
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error loading OverRide grid, " & ex.Message)
            MessageBox.Show("Error loading OverRide grid, " & ex.Message, "Error", MessageBoxButtons.OK)
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnRenew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenew.Click

        Tracing.TraceLog(TraceLevel.Info)

        Me.Cursor = Cursors.WaitCursor

        Dim dt As DataTable
        Dim symbol As String
        Dim valueName As String

        dt = CType(grdOverRides.DataSource, DataTable)

        ' Each row has its own Try block, so a failure is reported for that symbol and the loop
        ' moves on to the next row.
        For Each dr As DataRow In dt.Rows
            symbol = dr.Item("Symbol").ToString()
            valueName = dr.Item("ValueName").ToString()

            Try
                Dim Security As JSecurity.Security
                Security = JSecurity.Security.GetSecurity(symbol)

                ' Stores ValueAsString(valueName, True) as the new override, whereas the grid load
                ' uses False for the ProviderValue column.
                Security.Values.AddUpdateOverRide(valueName, Security.Values.ValueAsString(valueName, True))

                Security.Save()

            Catch ex As Exception
                Tracing.TraceLog(TraceLevel.Error, "Error saving OverRide value for " & symbol & ", " & ex.Message)
                MessageBox.Show("Error saving OverRide value for " & symbol & ", " & ex.Message, "Error", MessageBoxButtons.OK)
            End Try
        Next

        ' Reloads from storage so both grid columns show the renewed overrides, formatted as on
        ' first load.
        LoadOverRideGrid()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub
End Class
