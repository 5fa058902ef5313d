' Loads every row of the SummaryDisplayValueNames table, sorted by its Order column, into the
' DataTable this class wraps. The shared GetSummaryDisplayValueNames factory is the only loader
' shown.
Imports System.Data.OleDb

Public Class SummaryDisplayValueNames

  
    Private _SummaryDisplayValueNames As New DataTable

    Property SummaryDisplayValueNames() As DataTable
        Get
            Return _SummaryDisplayValueNames
        End Get
        Set(ByVal Value As DataTable)
            _SummaryDisplayValueNames = Value
        End Set
    End Property

    Public Shared Function GetSummaryDisplayValueNames() As SummaryDisplayValueNames
        TraceLog(TraceLevel.Info)

        ' Connect to the database.
        Dim cn As OleDbConnection = Util.OpenDB()

        Dim mySummaryDisplayValueNames As New SummaryDisplayValueNames
        Try
            ' Open a DataSet and a DataAdapter.
            Dim da As OleDbDataAdapter
            Dim mySQL As String = "SELECT * FROM SummaryDisplayValueNames ORDER BY SummaryDisplayValueNames.Order"

            da = New OleDbDataAdapter(mySQL, cn)
            ' AddWithKey copies the table's primary key into the filled DataTable.
            da.MissingSchemaAction = MissingSchemaAction.AddWithKey

            ' Fill the dataset.
            da.Fill(mySummaryDisplayValueNames.SummaryDisplayValueNames)

        Catch ex As Exception
            TraceLog(TraceLevel.Error, "Error loading data, " & ex.Message)
            ' Unlike the security value loader, this rethrows load errors after logging them, and
            ' the connection is closed either way.
            Throw
        Finally
            ' Close connection.
            cn.Close()
        End Try

        Return mySummaryDisplayValueNames
    End Function


End Class
