' Holds every stored value row for one security symbol in an in-memory DataTable, which
' GetSecurityValues loads and Save writes back through a command builder built on the same symbol
' query. AddUpdate keeps at most one row per value name and source, where the source is an
' override, a calculated value, or anything else, which counts as fetched. ValueAsString and Value
' resolve a name in the order override (when asked for), calc, then fetched. AddUpdate,
' UpdateQuality, Remove and ClearOldData change only the in-memory rows, so Save must follow for
' the database to change. Shared helpers query across all symbols and format values for display.
Option Strict On

Imports System.Data.OleDb
Imports System.Diagnostics

Public Class SecurityValues

    ''' <summary>
    ''' Filters by symbol only. Save reuses this text as is, so the command builder derives its
    ''' commands from it, while GetSecurityValues appends an ORDER BY straight after the trailing
    ''' space.
    ''' </summary>
    Private Const SecurityValuesSQL As String = _
                       "SELECT Symbol, Source, ValueName, SecurityValue, Quality, " & _
                                 "QualityWeight, LastUpdate " & _
                          "FROM SecurityValues " & _
                         "WHERE Symbol = @Symbol "

    ''' <summary>
    ''' These two source tags rank ahead of any other Source string in ValueAsString; every other
    ''' string is treated as a fetched value.
    ''' </summary>
    Public Const SourceOverRide As String = "OverRide"
    Public Const SourceCalc As String = "Calc"

    Private _Symbol As String
    ''' <summary>
    ''' Its columns come from the fill in GetSecurityValues, so a new instance has no columns until
    ''' it is filled or replaced through SecurityValues.
    ''' </summary>
    Private _SecurityValues As New DataTable

    Property Symbol() As String
        Get
            Return _Symbol
        End Get
        Set(ByVal Value As String)
            _Symbol = Value
        End Set
    End Property

    ReadOnly Property Count() As Integer
        Get
            Return _SecurityValues.Rows.Count
        End Get
    End Property
    Property SecurityValues() As DataTable
        Get
            Return _SecurityValues
        End Get
        Set(ByVal Value As DataTable)
            _SecurityValues = Value
        End Set
    End Property

    ReadOnly Property ValueName(ByVal Index As Integer) As String
        Get
            Return _SecurityValues.Rows(Index).Item("ValueName").ToString
        End Get
    End Property

    ReadOnly Property ValueAsString(ByVal ValueName As String, _
                          ByVal UseOverRide As Boolean) As String
        Get
            TraceLog(TraceLevel.Info, "", ValueName, UseOverRide)
            ' Select returns the rows for this name from every source and skips rows already
            ' marked deleted by Remove.
            Dim myValueRows() As DataRow = _SecurityValues.Select("ValueName='" & ValueName & "'")
            If myValueRows.Length = 0 Then
                TraceLog(TraceLevel.Info, "could not find value", ValueName)
                Return ""
            Else
                Dim myOverRideValue As String = ""      ' initialize to nothings
                Dim myCalcValue As String = ""
                Dim myFetchValue As String = ""
                Dim mySource As String

                ' If two rows carry the same source, the later one wins, because each assignment
                ' overwrites the last.
                For i As Integer = 0 To myValueRows.Length - 1
                    mySource = myValueRows(i).Item("Source").ToString
                    If mySource = SourceOverRide Then
                        myOverRideValue = myValueRows(i).Item("SecurityValue").ToString
                    ElseIf mySource = SourceCalc Then
                        myCalcValue = myValueRows(i).Item("SecurityValue").ToString
                    Else        ' must be fetched value
                        myFetchValue = myValueRows(i).Item("SecurityValue").ToString
                    End If
                Next

                'pick which value to return
                If UseOverRide Then
                    ' An empty override counts as absent and falls through. For example, with
                    ' override "", calc "12" and fetched "10", the result is "12".
                    If Not myOverRideValue = "" Then
                        Return myOverRideValue   ' over ride value is filled in
                    End If
                End If

                ' use calc value before value from retrieval
                If Not myCalcValue = "" Then
                    Return myCalcValue      ' calc value
                Else
                    ' This is empty when there is no fetched row. So a name whose only row is an
                    ' override returns "" when UseOverRide is False.
                    Return myFetchValue     ' fetched value
                End If
            End If

        End Get
    End Property

    ReadOnly Property Value(ByVal ValueName As String, _
                       ByVal UseOverRide As Boolean) As Double?
        Get
            TraceLog(TraceLevel.Verbose, "", ValueName, UseOverRide)
            Dim myDoubleValue As Double

            Dim myResult As Double?     ' assume we return nothing

            ' Any value type other than Number gives Nothing without reading the rows.
            If Not SecurityManagement.ValueNames(ValueName).ValueType = "Number" Then
                Return myResult
            Else
                ' TryParse uses the current culture. An empty or non-numeric string gives Nothing
                ' rather than zero.
                If Double.TryParse(ValueAsString(ValueName, UseOverRide), myDoubleValue) Then
                    Return myDoubleValue
                Else
                    Return myResult
                End If
            End If
        End Get
    End Property


    ReadOnly Property Quality(ByVal ValueName As String) As System.Nullable(Of Single)
        Get
            TraceLog(TraceLevel.Verbose, "", ValueName)
            ' Only the first matching row is read. UpdateQuality writes the same quality to every
            ' row of the name, so any source's row gives the same answer.
            Dim myValueRows() As DataRow = _SecurityValues.Select("ValueName='" & ValueName & "'")
            Dim myQuality As Single?
            If myValueRows.Length = 0 Then
                TraceLog(TraceLevel.Verbose, "could not find value", ValueName)
                Return myQuality
            Else
                If myValueRows(0).Item("Quality") Is DBNull.Value Then
                    Return myQuality
                Else
                    Return CType(myValueRows(0).Item("Quality"), Single?)
                End If
            End If
        End Get
    End Property


    ReadOnly Property QualityWeight(ByVal ValueName As String) As System.Nullable(Of Single)
        Get
            TraceLog(TraceLevel.Verbose, "", ValueName)
            ' This uses the same first-row rule as Quality; DBNull and a missing name both give
            ' Nothing.
            Dim myValueRows() As DataRow = _SecurityValues.Select("ValueName='" & ValueName & "'")
            Dim myWeight As Single?
            If myValueRows.Length = 0 Then
                TraceLog(TraceLevel.Verbose, "could not find value", ValueName)
                Return myWeight
            Else
                If myValueRows(0).Item("QualityWeight") Is DBNull.Value Then
                    Return myWeight
                Else
                    Return CType(myValueRows(0).Item("QualityWeight"), Single?)
                End If
            End If
        End Get
    End Property

    Sub AddUpdate(ByVal ValueName As String, _
                  ByVal Source As String, _
                  ByVal SecurityValue As String)
        TraceLog(TraceLevel.Info, "", ValueName, Source, SecurityValue)

        ' Matching on both name and source means that a second call with the same pair overwrites
        ' the existing row instead of adding another.
        Dim myRows() As DataRow = _SecurityValues.Select("ValueName='" & ValueName & _
                                                       "' AND Source='" & Source & "'")

        ' we can currently only store up to 50 chars for SecurityValues
        If Not SecurityValue Is Nothing AndAlso _
            SecurityValue.Length > 50 Then
            ' For example, a 60-character value keeps its first 50 characters, while Nothing
            ' passes through unchanged.
            SecurityValue = SecurityValue.Substring(0, 50)
        End If

        If myRows.Length = 0 Then
            ' Quality and QualityWeight stay unset on a new row until UpdateQuality is called for
            ' the name.
            Dim myNewRow As DataRow = _SecurityValues.NewRow

            myNewRow("Symbol") = _Symbol
            myNewRow("Source") = Source
            myNewRow("ValueName") = ValueName
            myNewRow("SecurityValue") = SecurityValue
            ' LastUpdate is local time, and ClearOldData measures its age windows against it.
            myNewRow("LastUpdate") = Now

            _SecurityValues.Rows.Add(myNewRow)
        Else
            myRows(0).Item("SecurityValue") = SecurityValue
            myRows(0).Item("LastUpdate") = Now
        End If
    End Sub


    Sub UpdateQuality(ByVal ValueName As String, _
                      ByVal Quality As System.Nullable(Of Single), _
                      ByVal QualityWeight As System.Nullable(Of Single))
        TraceLog(TraceLevel.Info, "", ValueName, Quality)

        ' update all rows (for this value) 
        Dim myRows() As DataRow = _SecurityValues.Select("ValueName='" & ValueName & _
                                                       "' ")

        ' Passing Nothing writes DBNull, so a call that omits one of the two values erases that
        ' column rather than keeping it.
        For Each myRow As DataRow In myRows
            If Quality.HasValue Then
                myRow.Item("Quality") = Quality.Value
            Else
                myRow.Item("Quality") = DBNull.Value
            End If
            If QualityWeight.HasValue Then
                myRow.Item("QualityWeight") = QualityWeight.Value
            Else
                myRow.Item("QualityWeight") = DBNull.Value
            End If
        Next

    End Sub

    Sub Remove(ByVal ValueName As String, _
               ByVal Source As String)
        TraceLog(TraceLevel.Info, "", ValueName, Source)

        Dim myRows() As DataRow = _SecurityValues.Select("ValueName='" & ValueName & _
                                                       "' AND Source='" & Source & "'")

        If myRows.Length > 0 Then
            TraceLog(TraceLevel.Verbose, "Removed", ValueName, Source)
            ' Delete marks the row so that Save issues a delete. Only the first match is affected,
            ' which is the only one when rows come from AddUpdate.
            myRows(0).Delete()
        End If
    End Sub
    Function HaveOverRide(ByVal ValueName As String) As Boolean

        TraceLog(TraceLevel.Info, "", ValueName)
        Dim myRows() As DataRow = _SecurityValues.Select("ValueName='" & ValueName & "' AND Source='" & _
                        SourceOverRide & "'")

        ' This is True for any override row, even one whose value is empty, though ValueAsString
        ' would ignore such a value.
        If myRows.Length = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    Sub AddUpdateOverRide(ByVal ValueName As String, ByVal SecurityValue As String)
        TraceLog(TraceLevel.Info, "", ValueName, SecurityValue)

        AddUpdate(ValueName, SourceOverRide, SecurityValue)
    End Sub

    Sub RemoveOverRide(ByVal ValueName As String)
        TraceLog(TraceLevel.Info, "", ValueName)

        Remove(ValueName, SourceOverRide)
    End Sub

    Public Shared Function GetOverRides() As DataTable
        TraceLog(TraceLevel.Info)

        Dim cn As OleDbConnection = Util.OpenDB()

        Dim myDataAdapter As OleDbDataAdapter
        Dim myDataTable As New DataTable

        ' This reads across all symbols, not just the instance's rows, and renames the value
        ' column to OverRideValue.
        Dim mySQL As String = "SELECT Symbol, ValueName, SecurityValue as OverRideValue, LastUpdate " & _
                                "FROM SecurityValues " & _
                               "WHERE Source = 'OverRide' " & _
                               "ORDER BY Symbol, ValueName "
        ' The connection is closed even when the fill throws, and the exception still reaches the
        ' caller.
        Try
            myDataAdapter = New OleDbDataAdapter(mySQL, cn)
            myDataAdapter.Fill(myDataTable)
        Finally
            cn.Close()
        End Try

        Return myDataTable
    End Function


    Public Shared Function FormatSecurityValue(ByVal ValueType As String, ByVal Format As String, ByVal SecurityValue As String) As String
        TraceLog(TraceLevel.Info, "", ValueType, Format, SecurityValue)

        ' Returning here keeps the Number branch from converting an empty string.
        If SecurityValue = "" Then
            Return ""
        End If

        Try
            Select Case ValueType
                Case "Number"
                    ' Format goes into a composite format item, so Format "0.00" with "3.14159"
                    ' gives "3.14" in the current culture. Text that CDbl cannot convert lands in
                    ' the Catch and comes back unchanged.
                    Return String.Format("{0:" & Format & "}", CDbl(SecurityValue))
                Case "String"
                    Return SecurityValue
                Case Else
                    TraceLog(TraceLevel.Warning, "unknown ValueType ", ValueType)
                    Return SecurityValue
            End Select

        Catch ex As Exception
            TraceLog(TraceLevel.Warning, "Couldn't format value, " & ex.Message)
            Return SecurityValue
        End Try
    End Function

    Public Function ClearOldData(ByVal RetrievedClearDays As Integer, _
                                 ByVal OverRideClearDays As Integer) As Integer
        TraceLog(TraceLevel.Info, "", RetrievedClearDays, OverRideClearDays)

        ' For example, with RetrievedClearDays 30, non-override rows last updated more than 30
        ' days ago match. Override rows use their own window from OverRideClearDays.
        Dim myRetrievedExpirationDate As Date = Now.AddDays(-RetrievedClearDays)
        Dim myOverRideExpirationDate As Date = Now.AddDays(-OverRideClearDays)

        ' find all rows that need to be removed
        ' (Last update older than clear days and not an override value) 
        ' OR
        ' (last update older than the over ride clear days)
        ' The dates are written in the invariant culture, which is how the filter reads them.
        Dim myClearSql As String = "(LastUpdate < #" & myRetrievedExpirationDate.ToString(Globalization.CultureInfo.InvariantCulture) & "#    AND Source <> '" & _
                                 SourceOverRide & "')      OR                                          " & _
                                    "(LastUpdate < #" & myOverRideExpirationDate.ToString(Globalization.CultureInfo.InvariantCulture) & "#     AND Source = '" & _
                                 SourceOverRide & "')      "
        Dim myRemoveRows As DataRow() = _SecurityValues.Select(myClearSql)

        If myRemoveRows.Length = 0 Then
            Return 0
        Else
            ' remove old data
            For Each row As DataRow In myRemoveRows
                ' Each match is removed by its name and source, so it goes through the same
                ' first-current-row deletion as Remove.
                Remove(row.Item("ValueName").ToString, _
                       row.Item("Source").ToString)
            Next

            ' The count is of rows matched by the filter; none leave the database until Save runs.
            Return myRemoveRows.Length
        End If

    End Function

    ''' <summary>
    ''' Load errors are only logged, so the caller still gets an instance carrying this symbol,
    ''' possibly with no rows.
    ''' </summary>
    Friend Shared Function GetSecurityValues(ByVal Symbol As String) As SecurityValues
        TraceLog(TraceLevel.Info, "", Symbol)

        Dim cn As OleDbConnection = Util.OpenDB()

        Dim mySecurityValues As New SecurityValues
        mySecurityValues.Symbol = Symbol

        Try
            Dim myDataAdapter As New OleDbDataAdapter(SecurityValuesSQL & _
                                                      "ORDER BY ValueName", cn)
            myDataAdapter.SelectCommand.Parameters.AddWithValue("@Symbol", Symbol)
            ' AddWithKey brings in the table's primary key, which the in-memory table and the
            ' command builder in Save use to identify rows.
            myDataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            myDataAdapter.Fill(mySecurityValues.SecurityValues)
        Catch ex As Exception
            TraceLog(TraceLevel.Error, "Error loading main security values from DB, " & ex.Message)
        End Try

        cn.Close()

        Return mySecurityValues

    End Function

    ''' <summary>
    ''' _Symbol must match the loaded rows, since the select text with this symbol is what the
    ''' command builder reads.
    ''' </summary>
    Friend Sub Save()
        TraceLog(TraceLevel.Info)

        Dim cn As OleDbConnection = Util.OpenDB()

        Dim da As New OleDbDataAdapter(SecurityValuesSQL, cn)
        da.SelectCommand.Parameters.Add("@Symbol", OleDbType.VarChar, 50).Value = _Symbol

        Dim myBuilder As New OleDbCommandBuilder(da)

        Try
            da.Update(_SecurityValues)
            ' Clears any remaining row states after a successful update so a later Save does not
            ' resend them; on failure the states stay and the error is rethrown.
            _SecurityValues.AcceptChanges()
        Catch ex As Exception
            TraceLog(TraceLevel.Error, "Error saving to database, " & ex.Message)
            Throw
        Finally
            ' Close connection.
            cn.Close()
        End Try
    End Sub

    Public Shared Function GetTotalSharesHeldValue() As System.Single
        TraceLog(TraceLevel.Info)


        'select total of UserSharesHeldValue 
        Dim mySQL As String = "SELECT SUM(SecurityValue) FROM SecurityValues WHERE ValueName = 'UserSharesHeldValue' "

        Dim cn As OleDbConnection = Util.OpenDB()
        Try
            Dim myCommand As New OleDbCommand(mySQL, cn)
            ' With no matching rows the sum is DBNull and CSng throws; after any caught error the
            ' function ends without a Return and yields 0.
            Return CSng(myCommand.ExecuteScalar)
        Catch ex As Exception
            TraceLog(TraceLevel.Error, "Error loading main security values from DB, " & ex.Message)
        Finally

            cn.Close()
        End Try

    End Function

End Class
