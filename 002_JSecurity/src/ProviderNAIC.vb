' Reads values for a symbol from a local Jet database whose file path is held in URI, rather than
' from the web. GetData opens the file and fetches the Company row whose Ticker equals the symbol.
' For each configured value it then reads the column named by SearchName and passes it through
' ApplyRules. A failed open or an absent symbol becomes an Errors entry instead of an exception.
Imports System.Data.OleDb

Public Class ProviderNAIC
    Inherits Provider

    Public Overrides Sub Load()
        LoadProviderInfo()
    End Sub

    Public Overrides Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)

        _Errors.Clear()

        Dim NAIC As OleDbConnection
        Try
            NAIC = OpenNAICDatabase(URI)
        Catch ex As Exception
            TraceLog(TraceLevel.Info, "Couldn't open NAIC database")
            _Errors.Add("Couldn't open NAIC database")
            Exit Sub
        End Try

        Dim SQL As String
        SQL = "SELECT * FROM Company WHERE Ticker = @Symbol "

        Try
            Dim Cmd As New OleDbCommand(SQL, NAIC)
            Cmd.Parameters.AddWithValue("@Symbol", Symbol)
            Dim Dr As OleDbDataReader = Cmd.ExecuteReader
            ' For symbols starting with "^", an absent row records no error.
            If Not Dr.Read Then
                TraceLog(TraceLevel.Info, "Couldn't find symbol " & Symbol & " in NAIC")
                If Not Symbol.StartsWith("^") Then _Errors.Add("Could not find symbol")
                NAIC.Close()
                Exit Sub
            End If

            Dim dr2 As DataRow
            For Each dr2 In ProviderValueList.Rows

                Dim searchname As String = dr2("SearchName").ToString
                ' Null columns are skipped silently, whereas a non-null field that ApplyRules
                ' empties is reported below.
                If Dr(searchname) Is System.DBNull.Value Then Continue For

                Dim stringdata As String = Dr(searchname).ToString
                Dim rules As String = dr2("Rules").ToString
                Dim value As String = ApplyRules(stringdata, rules)
                If value = "" Then
                    _Errors.Add("Field " & searchname & " does not have a valid value")
                Else
                    Dim valuename As String = dr2("ValueName").ToString
                    Values.Add(valuename, value)
                End If

            Next

            Dr.Close()
        Finally
            NAIC.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a Jet 4.0 connection string from the path and returns the open connection, which
    ''' GetData closes in its Finally block.
    ''' </summary>
    Private Function OpenNAICDatabase(ByVal Filename As String) As OleDbConnection
        TraceLog(TraceLevel.Info)

        Dim constr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
            & Filename & ";"

        Try
            Dim dbase As New OleDbConnection(constr)
            dbase.Open()
            Return dbase
        Catch ex As Exception
            TraceLog(TraceLevel.Error, "Unable to open database at " & Filename & ", " & ex.Message)
            Throw ex
        End Try

    End Function

End Class
