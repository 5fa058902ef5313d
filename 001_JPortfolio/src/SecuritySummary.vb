' Shows a summary grid with one row per stored security, skipping symbols that start with "^", and
' one column per value name in the summary display configuration. RefreshUC runs the whole rebuild
' in order. It refills the symbol-to-security dictionary, builds a DataTable schema with matching
' read-only grid columns, fills the rows, binds the table, and then shades cells by each value's
' quality. The dictionary is shared state: ColorCells looks securities up in it by the symbol
' shown in each row, so it must be filled before any colouring.
Option Explicit On 
Option Strict On

Imports JSecurity

Public Class SecuritySummary

    ''' <summary>
    ''' Keyed by symbol and rebuilt on each refresh; colouring reads it, so it must hold every
    ''' symbol that appears in the grid.
    ''' </summary>
    Dim _DisplayedSecurities As New Dictionary(Of String, Security)

    Private Sub SecuritySummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub RefreshUC()
        Tracing.TraceLog(TraceLevel.Info)
        ' Does nothing until the control has been created. Any failure in the steps below is
        ' logged and shown in a message box rather than propagated.
        If Not Me.Created Then Return
        Try
            Call GetDisplayedSecurities()
            Dim SummaryData As New DataTable()
            Call AddColumns(SummaryData)
            Call FillSummaryData(SummaryData)
            grdSummary.DataSource = SummaryData
            grdSummary.AutoResizeColumns()
            Call ColorCells()
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error loading Portfolio Summary, " & ex.Message)
            MessageBox.Show("Error loading Portfolio Summary, " & ex.Message, "Error", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub GetDisplayedSecurities()
        Tracing.TraceLog(TraceLevel.Info)

        ' Cleared first so a repeated refresh doesn't collide on Add. Add throws on a duplicate
        ' key, which the catch in RefreshUC then reports.
        _DisplayedSecurities.Clear()
        Dim SecuritySymbols As List(Of String) = Security.GetAllSymbols()
        For Each symbol As String In SecuritySymbols
            If symbol.StartsWith("^") Then
                ' skip indices
            Else
                Dim s As Security = Security.GetSecurity(symbol)
                _DisplayedSecurities.Add(symbol, s)
            End If
        Next

    End Sub

    Private Sub AddColumns(ByRef DT As DataTable)
        Tracing.TraceLog(TraceLevel.Info)

        ' Symbol goes at index 0 in both the table and the grid, and the remaining columns are
        ' added to both in the same order. FillSummaryData and ColorCells rely on a table column
        ' index matching the grid column index.
        grdSummary.Columns.Clear()
        DT.Columns.Add("Symbol", System.Type.GetType("System.String"))

        Dim column As New DataGridViewTextBoxColumn
        column.DataPropertyName = "Symbol"
        column.HeaderText = "Symbol"
        column.ReadOnly = True
        grdSummary.Columns.Insert(0, column)

        Dim SummaryDVN As SummaryDisplayValueNames = SummaryDisplayValueNames.GetSummaryDisplayValueNames()

        For ind As Integer = 0 To SummaryDVN.SummaryDisplayValueNames.Rows.Count - 1
            Dim ValueName As String = SummaryDVN.SummaryDisplayValueNames.Rows(ind)("ValueName").ToString
            Dim HeaderText As String = SecurityManagement.ValueNames(ValueName).GridHeaderName
            Dim ValueType As String = SecurityManagement.ValueNames(ValueName).ValueType
            Dim Format As String = SecurityManagement.ValueNames(ValueName).DisplayFormat

            Dim col As New DataColumn
            col.ColumnName = ValueName
            ' Only "Number" value names get a Double column. Others keep the DataColumn default of
            ' String, so numeric format strings take effect only on number columns.
            If ValueType = "Number" Then
                col.DataType = GetType(Double)
            End If
            DT.Columns.Add(col)

            column = New DataGridViewTextBoxColumn
            column.DataPropertyName = ValueName
            column.HeaderText = HeaderText
            column.DefaultCellStyle.Format = Format
            column.ReadOnly = True
            grdSummary.Columns.Add(column)
        Next
    End Sub

    Private Sub FillSummaryData(ByVal SummaryData As DataTable)
        Tracing.TraceLog(TraceLevel.Info)

        For Each sec As Security In _DisplayedSecurities.Values
            Dim Row As DataRow = SummaryData.NewRow()
            Row(0) = sec.Symbol

            For ind As Integer = 1 To SummaryData.Columns.Count - 1
                Dim ValueName As String = SummaryData.Columns(ind).ColumnName
                Dim ValueType As String = SecurityManagement.ValueNames(ValueName).ValueType
                ' A missing number is stored as DBNull, so the Double column receives no invalid
                ' value and the cell shows empty.
                If ValueType = "Number" Then
                    Dim FoundVal As Nullable(Of Double) = sec.Values.Value(ValueName, True)
                    If FoundVal.HasValue Then
                        Row(ind) = FoundVal
                    Else
                        Row(ind) = DBNull.Value
                    End If
                Else
                    Row(ind) = sec.Values.ValueAsString(ValueName, True)
                End If
            Next
            SummaryData.Rows.Add(Row)
        Next


    End Sub

    Private Sub ColorCells()
        Tracing.TraceLog(TraceLevel.Info)

        Dim dt As DataTable = DirectCast(grdSummary.DataSource, DataTable)
        For ControlRowIndex As Integer = 0 To grdSummary.Rows.Count - 1
            Dim ControlRow As DataGridViewRow = grdSummary.Rows(ControlRowIndex) ' the row in the control that we want to change color
            Dim Symbol As String = ControlRow.Cells(0).Value.ToString() ' the security in the row 
            For ColumnIndex As Integer = 1 To dt.Columns.Count - 1
                Dim col As DataColumn = dt.Columns(ColumnIndex)
                Dim valueName As String = col.ColumnName
                Dim s As Security = _DisplayedSecurities(Symbol)
                Dim Quality As Nullable(Of Single) = s.Values.Quality(valueName)

                Dim cellColor As Color
                If Not Quality.HasValue Then
                    cellColor = Color.White
                Else
                    ' Negative quality gives light coral, zero gives gold and positive gives light
                    ' green. For example, a quality of -0.5 shades the cell red and 2 shades it
                    ' green, while a value with no quality stays white.
                    Select Case Quality.Value
                        Case Is < (0)
                            cellColor = Color.LightCoral
                        Case 0
                            cellColor = Color.Gold
                        Case Is > 0
                            cellColor = Color.LightGreen
                    End Select

                End If
                ControlRow.Cells(ColumnIndex).Style.BackColor = cellColor
                ' The selection colour is set as well, so a selected cell keeps its quality shade.
                ControlRow.Cells(ColumnIndex).Style.SelectionBackColor = cellColor
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so shading is reapplied and each row's colours are looked up
    ''' again by the symbol it now shows.
    ''' </summary>
    Private Sub grdSummary_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSummary.Sorted
        Call ColorCells()
    End Sub
End Class
