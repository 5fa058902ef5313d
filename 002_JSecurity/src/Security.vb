' Security keeps one symbol together with its SecurityValues and a list of error messages.
' RefreshValues asks every provider for data on the symbol and merges each provider's name/value
' pairs into Values, passing the provider name along. It also gathers each provider's errors under
' that provider's name, then calls ReCalculate to run a Calculator over the same Values.
' GetSecurity builds an instance for a non-empty symbol, and Save hands persistence to Values. The
' shared helpers use OleDb against the SecurityValues table to delete a symbol's rows or to list
' distinct symbols.
Imports System.Data
Imports System.Data.OleDb

Public Class Security
    Private _Symbol As String = ""

    Private _Errors As New List(Of String)
    Public Values As New SecurityValues

    Public Property Symbol() As String
        Get
            Return _Symbol
        End Get
        Set(ByVal Value As String)
            ' Value must not be Nothing, because ToUpper is called on it. The upper-cased symbol
            ' is copied only into the Values object current at the time, so an object assigned to
            ' Values later, as GetSecurity does, does not receive it from here.
            _Symbol = Value.ToUpper
            Values.Symbol = _Symbol
        End Set
    End Property

    Public ReadOnly Property HasErrors() As Boolean
        Get
            If _Errors.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property Errors() As List(Of String)
        Get
            Return _Errors
        End Get
    End Property

    Public Sub RefreshValues()
        Tracing.TraceLog(TraceLevel.Info, "Symbol = " & _Symbol)
        ' Clearing first means Errors reflects only this refresh, not earlier ones.
        Errors.Clear()

        Try
            Dim Providers As Providers

            Providers = Providers.GetProviders

            ' A GetData failure is recorded as an error instead of thrown, so merging and
            ' recalculation still run over whatever the providers hold.
            Try
                Providers.GetData(_Symbol)
            Catch ex As Exception
                Tracing.TraceLog(TraceLevel.Warning, "Error getting information for " & _Symbol & ", " & ex.Message)
                _Errors.Add("Error loading security information, " & ex.Message)
            End Try

            Tracing.TraceLog(TraceLevel.Info, "MergeData")

            ' go thru each provider
            For Each P As Provider In Providers
                ' merge data into security
                For Each de As Generic.KeyValuePair(Of String, String) In P.Values
                    Dim ValueVal As String = de.Value
                    Dim ValueName As String = de.Key

                    ' Every pair is passed with its provider name, so the same value name coming
                    ' from two providers reaches AddUpdate twice, once per provider.
                    Values.AddUpdate(ValueName, P.ProviderName, ValueVal)
                Next

                ' merge errors
                For Each es As String In P.Errors
                    ' Each message is prefixed with its provider name; a provider named "A"
                    ' reporting "timeout" is stored as "A timeout".
                    _Errors.Add(P.ProviderName & " " & es)
                Next
            Next

            ' Recalculating after the merge means derived values are computed from the newly
            ' merged data.
            ReCalculate()
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Warning, "Error getting information for " & _Symbol & ", " & ex.Message)
            ' Failures outside GetData, such as in provider lookup or merging, are logged and
            ' rethrown to the caller.
            Throw
        End Try
    End Sub

    Public Sub Save()
        Values.Save()
    End Sub

    Public Sub ReCalculate()
        Dim Calc As New Calculator

        Calc.Symbol = _Symbol
        Calc.Values = Values

        Calc.Calculate()
    End Sub

    Public Shared Function GetSecurity(ByVal Symbol As String) As Security
        ' An empty symbol is rejected before any database work; a Nothing symbol would fail on
        ' Length instead.
        If Symbol.Length = 0 Then
            Tracing.TraceLog(TraceLevel.Error, "Empty symbol given")
            Throw New InvalidOperationException("Symbol must be supplied")
        End If

        Dim Security As New Security

        Security.Symbol = Symbol
        Security.Values = SecurityValues.GetSecurityValues(Symbol)

        Return Security
    End Function

    Public Shared Sub DeleteSecurity(ByVal Symbol As String)
        Tracing.TraceLog(TraceLevel.Info, "DeleteSecurity", Symbol)
        Dim DB As OleDbConnection = Nothing
        Try
            DB = Util.OpenDB

            ' The parameterized delete removes every row for the symbol, whatever its value name.
            Dim DeleteSQL As String = "DELETE FROM SecurityValues WHERE Symbol = @Symbol "
            Dim DeleteCmd As New OleDbCommand(DeleteSQL, DB)

            DeleteCmd.Parameters.AddWithValue("@Symbol", Symbol)
            DeleteCmd.ExecuteNonQuery()
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error deleting security, " & ex.Message)
            Throw
        Finally
            ' The connection is closed in Finally whether the delete succeeded or threw.
            If DB IsNot Nothing Then DB.Close()
        End Try
    End Sub

    Public Shared Function GetAllSymbols() As List(Of String)
        Tracing.TraceLog(TraceLevel.Info)
        Dim Symbols As New List(Of String)
        Dim DB As OleDbConnection = Nothing

        Try
            DB = Util.OpenDB()

            ' DISTINCT makes each symbol appear once however many value rows it has, and ORDER BY
            ' returns the list alphabetically.
            Dim SQL As String = "SELECT DISTINCT Symbol FROM SecurityValues ORDER BY Symbol"
            Dim Cmd As New OleDbCommand(SQL, DB)

            Dim DR As OleDbDataReader = Cmd.ExecuteReader

            Do While DR.Read()
                Symbols.Add(DR("Symbol").ToString)
            Loop
            DR.Close()
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error loading data, " & ex.Message)
            Throw
        Finally
            If DB IsNot Nothing Then DB.Close()
        End Try
        Return Symbols
    End Function

    Public Shared Function GetHeldSymbols() As List(Of String)
        Tracing.TraceLog(TraceLevel.Info)
        Dim Symbols As New List(Of String)
        Dim DB As OleDbConnection = Nothing

        Try
            DB = Util.OpenDB()

            ' A symbol counts as held when it has at least one row whose ValueName is
            ' UserSharesHeld.
            Dim SQL As String = "SELECT DISTINCT Symbol FROM SecurityValues WHERE ValueName = 'UserSharesHeld' ORDER BY Symbol"
            Dim Cmd As New OleDbCommand(SQL, DB)

            Dim DR As OleDbDataReader = Cmd.ExecuteReader

            Do While DR.Read()
                Symbols.Add(DR("Symbol").ToString)
            Loop
            DR.Close()
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error loading data, " & ex.Message)
            Throw
        Finally
            If DB IsNot Nothing Then DB.Close()
        End Try
        Return Symbols
    End Function
End Class
