''' <summary>
''' A user control that lists one security's values for one category in a grid, with an override
''' mark, an optional quality-weight column and rows coloured by quality. Loading the control,
''' assigning Security, or turning ShowQualityRank on rebuilds the grid from a fresh DataTable. The
''' rebuild does nothing until the control is created and Category is non-empty. Category does not
''' refresh on its own, so it must be set before Security. Editing a row raises GridChanged with
''' that row's value name and new text.
''' </summary>
Public Class ValueGrid

    Public Event GridChanged(ByVal ValueName As String, ByVal SecurityValue As String)

    Private _ShowQualityRank As Boolean
    Public Property ShowQualityRank() As Boolean
        Get
            Return _ShowQualityRank
        End Get
        Set(ByVal Value As Boolean)
            _ShowQualityRank = Value
            ' Hiding the column does not rebuild the grid; only showing it does.
            Me.DataGridView.Columns("QualityWeight").Visible = _ShowQualityRank
            If _ShowQualityRank = True Then RefreshGrid()
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.lblTitle.Text
        End Get
        Set(ByVal Value As String)
            Me.lblTitle.Text = Value
        End Set
    End Property

    Private _Category As String = ""
    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal Value As String)
            _Category = Value
        End Set
    End Property

    Private _Security As JSecurity.Security
    Public Property Security() As JSecurity.Security
        Get
            Return _Security
        End Get
        Set(ByVal Value As JSecurity.Security)
            _Security = Value
            ' Assigning Nothing clears the grid's data source, as long as the control exists and
            ' Category is set.
            RefreshGrid()
        End Set
    End Property

    Private Sub ValueGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Tracing.TraceLog(TraceLevel.Info)
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        Tracing.TraceLog(TraceLevel.Info)
        ' Before creation this returns silently, and the Load handler repeats the call once the
        ' control exists.
        If Me.Created = False Then Return
        ' An empty category leaves whatever the grid already shows.
        If Category.Length = 0 Then Return
        If _Security Is Nothing Then
            DataGridView.DataSource = Nothing
            Return
        End If

        'Populate ValueNames
        Dim dataTable As New DataTable()
        dataTable.Columns.Add("ValueName", Type.GetType("System.String"))
        dataTable.Columns.Add("FullName", Type.GetType("System.String"))
        dataTable.Columns.Add("SecurityValue", Type.GetType("System.String"))
        dataTable.Columns.Add("OverRide", Type.GetType("System.String"))
        dataTable.Columns.Add("QualityWeight", Type.GetType("System.String"))

        Dim ValueNames As List(Of JSecurity.SecurityValueName) = JSecurity.SecurityManagement.ValueNames.GetValueNamesByCategory(Category)
        Dim ValueName As JSecurity.SecurityValueName
        For Each ValueName In ValueNames
            Dim dataRow As DataRow = dataTable.NewRow()
            Dim SecurityValue As String = _Security.Values.ValueAsString(ValueName.ValueName, True)

            dataRow.Item("ValueName") = ValueName.ValueName
            dataRow.Item("FullName") = ValueName.FullName
            ' The column holds the formatted display text, so Data_Changing passes on that text
            ' rather than a raw value.
            dataRow.Item("SecurityValue") = JSecurity.SecurityValues.FormatSecurityValue(ValueName.ValueType, ValueName.DisplayFormat, SecurityValue)
            If _Security.Values.HaveOverRide(ValueName.ValueName) = True Then
                dataRow.Item("OverRide") = "X"
            End If
            Dim Weight As Single? = _Security.Values.QualityWeight(ValueName.ValueName)
            If Weight.HasValue Then
                ' The weight is scaled by 50 and shown without decimals, so 0.5 displays as "25".
                dataRow.Item("QualityWeight") = String.Format("{0:N0}", 50 * Weight.Value)
            Else
                dataRow.Item("QualityWeight") = ""
            End If
            dataTable.Rows.Add(dataRow)
        Next
        DataGridView.DataSource = dataTable

        ' Rows are matched to ValueNames by position, which assumes the grid shows table rows in
        ' their original order. Me.BackColor serves as a working variable, so the control's own
        ' background ends up in the last row's colour.
        For i As Integer = 0 To ValueNames.Count - 1
            Dim Quality As Single? = _Security.Values.Quality(ValueNames.Item(i).ValueName)
            If Quality.HasValue = False Then
                Me.BackColor = Color.White
            Else
                Dim QualityValue As Single = Quality.Value
                ' Negative quality is coral, zero is gold, positive is green, and no quality is
                ' white.
                If QualityValue < 0 Then
                    Me.BackColor = Color.LightCoral
                ElseIf QualityValue = 0 Then
                    Me.BackColor = Color.Gold
                ElseIf QualityValue > 0 Then
                    Me.BackColor = Color.LightGreen
                End If
            End If
            Me.DataGridView.Rows(i).DefaultCellStyle.BackColor = Me.BackColor
            Me.DataGridView.Rows(i).DefaultCellStyle.SelectionBackColor = Me.BackColor
        Next i

        ' The handler is attached only after filling, so building the rows raises no GridChanged;
        ' each rebuild hooks its own new table.
        AddHandler dataTable.RowChanged, AddressOf Data_Changing
    End Sub

    Private Sub Data_Changing(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        Tracing.TraceLog(TraceLevel.Info)
        Dim valueName As String = e.Row.Item("ValueName").ToString()
        Dim newSecurityValue As String = e.Row.Item("SecurityValue").ToString
        Tracing.TraceLog(TraceLevel.Info, "ValueName " + valueName + ", NewSecurityValue " + newSecurityValue)

        ' The values are captured now, and BeginInvoke raises the event later on the UI thread,
        ' after the row change finishes.
        BeginInvoke(Sub() RaiseEvent GridChanged(valueName, newSecurityValue))

    End Sub
End Class
