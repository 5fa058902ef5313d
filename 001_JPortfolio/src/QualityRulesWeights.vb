''' <summary>
''' Lets the user edit quality weights held in the shared ValueNames collection and see their
''' combined total as a percentage, which is recomputed on load and after every cell edit. Saving
''' persists the collection, then recalculates all securities while showing progress in the status
''' strip. It then raises SecurityChanged and closes the form. A save error is reported, but the
''' recalculation, the event and the close still run.
''' </summary>
Public Class QualityRulesWeights

    Public Event SecurityChanged()

#Region " Form Events "

#Region " Load "

    Private Sub QualityRulesWeights_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Tracing.TraceLog(TraceLevel.Info)

        Try
            ' Columns come from the designer, so automatic generation is off to keep the data
            ' source from adding its own.
            Me.grdValueNames.AutoGenerateColumns = False
            Me.grdValueNames.DataSource = JSecurity.SecurityManagement.ValueNames
            ' The designer leaves out the default width, which Mono shows as 5 pixels.
            Me.Column6.Width = 100
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error loading fundamental weights, " & ex.Message)
            MessageBox.Show("Error loading fundamental weights, " & ex.Message, "Error", MessageBoxButtons.OK)
        End Try
        ' Runs outside the Try, so the total is computed even after a load error.
        CountTotalWeight()
    End Sub

#End Region

#Region " Cell Value Changed "

    Private Sub grdValueNames_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdValueNames.CellValueChanged
        CountTotalWeight()
    End Sub

    Private Sub CountTotalWeight()
        Tracing.TraceLog(TraceLevel.Info)

        ' The "p" format multiplies by 100, so a total of 0.85 shows as about 85.00 %.
        txtTotalPercent.Text = String.Format("{0:p}", JSecurity.SecurityManagement.ValueNames.GetQualityWeightTotal())
    End Sub

#End Region

#Region " Save "

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Tracing.TraceLog(TraceLevel.Info)

        Cursor = Cursors.WaitCursor
        Try
            StatusStrip.Items(0).Text = "Saving..."
            ' Refresh forces a repaint, because the UI thread stays busy during Save.
            StatusStrip.Refresh()
            JSecurity.SecurityManagement.ValueNames.Save()
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error saving weights, " & ex.Message)
            MessageBox.Show("Error saving weights, " & ex.Message, "Error", MessageBoxButtons.OK)
        End Try

        ' The handler is attached only for the recalculation, so progress reaches this form only
        ' while that call runs.
        AddHandler JSecurity.SecurityManagement.ReCalcStatus, AddressOf ReCalcStatus
        JSecurity.SecurityManagement.ReCalculateAll()
        RemoveHandler JSecurity.SecurityManagement.ReCalcStatus, AddressOf ReCalcStatus

        'raise changed event
        RaiseEvent SecurityChanged()

        Cursor = Cursors.Default

        'Close the form
        Close()
    End Sub

    Private Sub ReCalcStatus(ByVal Symbol As String, ByVal Count As Integer, ByVal Total As Integer)
        ' For example, Count 3, Total 40 and Symbol "ABC" give "Recalcing (3 of 40) ABC".
        StatusStrip.Items(0).Text = "Recalcing (" & Count & " of " & Total & ") " & Symbol
        StatusStrip.Refresh()
    End Sub
#End Region

#Region " Close "

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'Close the form
        Close()
    End Sub

#End Region

#End Region

End Class
