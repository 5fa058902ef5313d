' SecurityValueName describes one kind of stored value: its key, display labels, category and
' position, value type, display format, and quality rule and weight. SecurityValueNames keeps
' these in list order and also in a dictionary keyed by ValueName, so an item can be fetched by
' position or by name. GetSecurityValueNames reads the whole SecurityValueNames table into a new
' collection. Save writes every item back by trying an update first and inserting when no row
' matched. Helper methods total the quality weights and return one category's names sorted by
' Order.
Imports System.Data.OleDb

Public Class SecurityValueName
    Private _ValueName As String
    Private _FullName As String
    Private _GridHeaderName As String

    Private _Category As String
    Private _Order As Integer

    ''' <summary>
    ''' These are the two ValueType labels the class names; nothing in this class checks ValueType
    ''' against them.
    ''' </summary>
    Public Const ValueTypeNumber As String = "Number"
    Public Const ValueTypeString As String = "String"

    Private _ValueType As String
    Private _DisplayFormat As String
    Private _QualityRule As String
    Private _QualityWeight As Single

    Public Property ValueName() As String
        Get
            Return _ValueName
        End Get
        Set(ByVal Value As String)
            _ValueName = Value
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return _FullName
        End Get
        Set(ByVal Value As String)
            _FullName = Value
        End Set
    End Property

    Public Property GridHeaderName() As String
        Get
            Return _GridHeaderName
        End Get
        Set(ByVal Value As String)
            _GridHeaderName = Value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal Value As String)
            _Category = Value
        End Set
    End Property

    Public Property Order() As Integer
        Get
            Return _Order
        End Get
        Set(ByVal Value As Integer)
            _Order = Value
        End Set
    End Property

    Public Property ValueType() As String
        Get
            Return _ValueType
        End Get
        Set(ByVal Value As String)
            _ValueType = Value
        End Set
    End Property

    Public Property DisplayFormat() As String
        Get
            Return _DisplayFormat
        End Get
        Set(ByVal Value As String)
            _DisplayFormat = Value
        End Set
    End Property

    Public Property QualityRule() As String
        Get
            Return _QualityRule
        End Get
        Set(ByVal Value As String)
            _QualityRule = Value
        End Set
    End Property

    Public Property QualityWeight() As Single
        Get
            Return _QualityWeight
        End Get
        Set(ByVal Value As Single)
            _QualityWeight = Value
        End Set
    End Property
End Class

Public Class SecurityValueNames
    Inherits CollectionBase

    ''' <summary>
    ''' Add is the only method here that fills this dictionary, and the string-keyed Item reads from
    ''' it.
    ''' </summary>
    Private _ListHash As New Generic.Dictionary(Of String, SecurityValueName)

    Default Public ReadOnly Property Item(ByVal index As Integer) As SecurityValueName
        Get
            Return CType(List(index), SecurityValueName)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal ValueName As String) As SecurityValueName
        Get
            ' An unknown name makes the dictionary throw KeyNotFoundException rather than return
            ' Nothing.
            Return _ListHash(ValueName)
        End Get
    End Property

    Public Sub Add(ByVal ValueName As SecurityValueName)
        List.Add(ValueName)
        ' A second item with a ValueName already present makes Dictionary.Add throw
        ' ArgumentException.
        _ListHash.Add(ValueName.ValueName, ValueName)
    End Sub

    Public Function GetQualityWeightTotal() As Single
        Tracing.TraceLog(TraceLevel.Info)
        ' Total starts at zero, so an empty collection returns 0, and null weights loaded as 0 add
        ' nothing.
        Dim Total As Single

        For i As Integer = 0 To List.Count - 1
            Total += Item(i).QualityWeight
        Next

        Return Total
    End Function

    Private Shared Function SortByOrder(ByVal x As SecurityValueName, ByVal y As SecurityValueName) As Integer
        ' Sorting is ascending by Order, and List.Sort is not stable, so names with equal Order
        ' may come back in any relative order.
        Return x.Order.CompareTo(y.Order)
    End Function

    Public Function GetValueNamesByCategory(ByVal Category As String) As Generic.List(Of SecurityValueName)
        Dim ValueNames As New Generic.List(Of SecurityValueName)

        For Each Name As SecurityValueName In List
            ' Only names whose Category equals the argument are kept; the result is a new list,
            ' and the collection itself is not reordered.
            If Name.Category = Category Then
                ValueNames.Add(Name)
            End If
        Next

        ValueNames.Sort(AddressOf SortByOrder)
        Return ValueNames
    End Function

    Public Shared Function GetSecurityValueNames() As SecurityValueNames
        Tracing.TraceLog(TraceLevel.Info)
        ' The connection is opened before the Try, so a failure here leaves nothing to close.
        Dim DB As OleDbConnection = Util.OpenDB

        Dim List As New SecurityValueNames

        Try
            ' Order is bracketed because ORDER is a reserved SQL word.
            Dim Sql As String = "SELECT ValueName, FullName, GridHeaderName, Category, [Order], " & _
                "       ValueType, DisplayFormat, QualityRule, QualityWeight FROM SecurityValueNames "
            Dim Cmd As New OleDbCommand(Sql, DB)

            Dim DR As OleDbDataReader = Cmd.ExecuteReader

            Do While DR.Read

                Dim V As New SecurityValueName

                ' ToString turns a DBNull column into an empty string, so the text fields never
                ' hold Nothing.
                V.ValueName = DR("ValueName").ToString
                V.FullName = DR("FullName").ToString
                V.GridHeaderName = DR("GridHeaderName").ToString
                V.Category = DR("Category").ToString
                ' CInt of a DBNull throws InvalidCastException, so every row needs a non-null
                ' Order.
                V.Order = CInt(DR("Order"))
                V.ValueType = DR("ValueType").ToString
                V.DisplayFormat = DR("DisplayFormat").ToString


                V.QualityRule = DR("QualityRule").ToString
                ' A null weight becomes 0, so that row contributes nothing to
                ' GetQualityWeightTotal.
                If DR("QualityWeight") Is DBNull.Value Then
                    V.QualityWeight = 0
                Else
                    V.QualityWeight = CSng(DR("QualityWeight"))
                End If

                List.Add(V)
            Loop
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error loading Security Value Names, " & ex.Message)
            Throw
        Finally
            DB.Close()
        End Try

        Return List
    End Function

    Public Sub Save()
        Tracing.TraceLog(TraceLevel.Info)
        Dim DB As OleDbConnection = Nothing
        Try
            DB = Util.OpenDB

            ' One command is reused for every item, and its text and parameters are reset for each
            ' one.
            Dim Cmd As New OleDbCommand
            Cmd.Connection = DB

            Dim Sql_Update As String = "Update SecurityValueNames " & _
                "Set FullName = @FullName, GridHeaderName = @GridHeaderName, Category = @Category,  " & _
                "   [Order] = @Order, ValueType = @ValueType, DisplayFormat = @DisplayFormat,  " & _
                "   QualityRule = @QualityRule, QualityWeight = @QualityWeight WHERE ValueName = @ValueName "

            Dim Sql_Insert As String = "INSERT INTO SecurityValueNames (FullName, GridHeaderName, " & _
                "Category, [Order], ValueType, DisplayFormat, QualityRule, QualityWeight, ValueName) " & _
                "VALUES (@FullName, @GridHeaderName, @Category, @Order, @ValueType, @DisplayFormat, @QualityRule, @QualityWeight, @ValueName) "

            For Each Name As SecurityValueName In List
                Tracing.TraceLog(TraceLevel.Verbose, "Inserting SecValueName " & Name.ValueName)

                Cmd.CommandText = Sql_Update

                ' Clearing is needed because the command is reused; otherwise parameters from
                ' earlier items would pile up.
                Cmd.Parameters.Clear()

                ' OleDb binds parameters by position, not by name, so they are added in
                ' placeholder order; both statements put ValueName last so one parameter set
                ' serves the update and the insert.
                Cmd.Parameters.AddWithValue("@FullName", Name.FullName)
                Cmd.Parameters.AddWithValue("@GridHeaderName", Name.GridHeaderName)
                Cmd.Parameters.AddWithValue("@Category", Name.Category)


                Cmd.Parameters.AddWithValue("@Order", Name.Order)
                Cmd.Parameters.AddWithValue("@ValueType", Name.ValueType)


                Cmd.Parameters.AddWithValue("@DisplayFormat", Name.DisplayFormat)


                Cmd.Parameters.AddWithValue("@QualityRule", Name.QualityRule)
                Cmd.Parameters.AddWithValue("@QualityWeight", Name.QualityWeight)


                Cmd.Parameters.AddWithValue("@ValueName", Name.ValueName)

                ' Zero affected rows means no row has this ValueName yet, so the same parameters
                ' are reused for an insert; a name newly added to the collection takes this path.
                If Cmd.ExecuteNonQuery() = 0 Then
                    Cmd.CommandText = Sql_Insert
                    Cmd.ExecuteNonQuery()
                End If
            Next
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error saving to database, " & ex.Message)
            Throw
        Finally
            If DB IsNot Nothing Then DB.Close()
        End Try
    End Sub
End Class
