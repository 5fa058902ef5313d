' Stand-in for System.Data.OleDb with the Jet provider, which Mono does not implement: the same
' class names, in the global namespace so that they take the place of System.Data's under the
' files' Imports System.Data.OleDb, doing Jet's part on SQLite through Mono.Data.Sqlite. It keeps
' what the code relies on: parameters bound by position, the column Order written after its
' table's name (a bare Order fails, as in Jet), and a missing database file failing to open
' instead of being created.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Enum OleDbType
    VarChar = 200
End Enum

Public Class OleDbParameter
    Public Property Value As Object
End Class

Public Class OleDbParameterCollection
    Inherits List(Of OleDbParameter)

    Public Function AddWithValue(ByVal ParameterName As String, ByVal Value As Object) As OleDbParameter
        Dim Parameter As New OleDbParameter With {.Value = Value}
        Add(Parameter)
        Return Parameter
    End Function

    Public Overloads Function Add(ByVal ParameterName As String, ByVal Type As OleDbType, ByVal Size As Integer) As OleDbParameter
        Return AddWithValue(ParameterName, Nothing)
    End Function
End Class

Public Class OleDbConnection
    Private _DataSource As String
    Private _Readers As New List(Of SqliteDataReader)
    Private _Commands As New List(Of SqliteCommand)
    Friend Sqlite As SqliteConnection

    Public Sub New(ByVal ConnectionString As String)
        Dim Builder As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
        _DataSource = Builder("Data Source").ToString
    End Sub

    Public Sub Open()
        If Not File.Exists(_DataSource) Then Throw New FileNotFoundException("Could not find file '" & _DataSource & "'.")
        Sqlite = New SqliteConnection("Data Source=" & _DataSource)
        Sqlite.Open()
    End Sub

    Friend Function Track(ByVal Reader As SqliteDataReader) As SqliteDataReader
        _Readers.Add(Reader)
        Return Reader
    End Function

    Friend Function Track(ByVal Command As SqliteCommand) As SqliteCommand
        _Commands.Add(Command)
        Return Command
    End Function

    ' Closing the connection ends the readers that the code left open on it, as Jet does, and
    ' releases the file: SQLite keeps it open while a command made on it is undisposed.
    Public Sub Close()
        For Each Reader As SqliteDataReader In _Readers
            Reader.Close()
        Next
        _Readers.Clear()
        For Each Command As SqliteCommand In _Commands
            Command.Dispose()
        Next
        _Commands.Clear()
        If Sqlite IsNot Nothing Then Sqlite.Close()
    End Sub
End Class

Public Class OleDbCommand
    Public Property CommandText As String
    Public Property Connection As OleDbConnection
    Public ReadOnly Property Parameters As New OleDbParameterCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
        Me.CommandText = CommandText
        Me.Connection = Connection
    End Sub

    ' Jet's SQL in SQLite's words: the n-th @name takes the n-th parameter, whatever its name, and
    ' the column Order after a table's name is quoted.
    Friend Function ToSqlite() As SqliteCommand
        Dim Position As Integer = -1
        Dim Sql As String = Regex.Replace(CommandText, "@\w+", Function(m)
                                                                   Position += 1
                                                                   Return "@p" & Position
                                                               End Function)
        Sql = Regex.Replace(Sql, "(?<=\.)Order\b", "[Order]")
        Dim Command As SqliteCommand = Connection.Track(New SqliteCommand(Sql, Connection.Sqlite))
        For i As Integer = 0 To Parameters.Count - 1
            Command.Parameters.AddWithValue("@p" & i, Parameters(i).Value)
        Next
        Return Command
    End Function

    Public Function ExecuteReader() As OleDbDataReader
        Return New OleDbDataReader(Connection.Track(ToSqlite.ExecuteReader()))
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return ToSqlite.ExecuteNonQuery()
    End Function

    Public Function ExecuteScalar() As Object
        Return ToSqlite.ExecuteScalar()
    End Function
End Class

Public Class OleDbDataReader
    Private _Reader As SqliteDataReader

    Friend Sub New(ByVal Reader As SqliteDataReader)
        _Reader = Reader
    End Sub

    Default Public ReadOnly Property Item(ByVal Name As String) As Object
        Get
            Return _Reader(Name)
        End Get
    End Property

    Public Function Read() As Boolean
        Return _Reader.Read()
    End Function

    Public Sub Close()
        _Reader.Close()
    End Sub
End Class

Public Class OleDbDataAdapter
    Public Property SelectCommand As OleDbCommand
    Public Property MissingSchemaAction As MissingSchemaAction = MissingSchemaAction.Add

    Public Sub New(ByVal SelectCommandText As String, ByVal Connection As OleDbConnection)
        SelectCommand = New OleDbCommand(SelectCommandText, Connection)
    End Sub

    Public Function Fill(ByVal Table As DataTable) As Integer
        Using Adapter As New SqliteDataAdapter(SelectCommand.ToSqlite)
            Adapter.MissingSchemaAction = MissingSchemaAction
            Return Adapter.Fill(Table)
        End Using
    End Function

    ' The INSERT, UPDATE and DELETE that Update runs come from the select, as OleDbCommandBuilder's do.
    Public Function Update(ByVal Table As DataTable) As Integer
        Using Adapter As New SqliteDataAdapter(SelectCommand.ToSqlite)
            Using Builder As New SqliteCommandBuilder(Adapter)
                Return Adapter.Update(Table)
            End Using
        End Using
    End Function
End Class

Public Class OleDbCommandBuilder
    Public Sub New(ByVal Adapter As OleDbDataAdapter)
    End Sub
End Class
