' Builds and runs the set of active data providers. GetProviders reads each active row of the
' Providers table, creates the class named in TypeName by reflection, sets its ProviderName and
' calls Load. Because of that, a bad type name or an unknown provider aborts the whole list.
' GetData then asks each provider in turn for one symbol, turning any exception into an entry in
' that provider's Errors so the remaining providers still run.
Imports System.Data.OleDb

Public Class Providers
    Inherits CollectionBase

    Public Sub Add(ByVal Prov As Provider)
        List.Add(Prov)
    End Sub

    ' grab data from the specific item
    Default Public Property Item(ByVal index As Integer) As Provider
        Get
            Return CType(List.Item(index), Provider)
        End Get
        Set(ByVal Value As Provider)
            List.Item(index) = Value
        End Set
    End Property

    Public Shared Function GetProviders() As Providers
        TraceLog(TraceLevel.Info, "")

        Dim DB As OleDbConnection = OpenDB()
        Dim Dr As OleDbDataReader
        Dim P As New Providers

        Dim SQL As String
        SQL = "SELECT ProviderName, TypeName" _
            & " FROM Providers WHERE Active = True "

        Dim Cmd As New OleDbCommand(SQL, DB)
        Try
            Dr = Cmd.ExecuteReader

            While Dr.Read

                Dim ProviderName As String = Dr("ProviderName").ToString

                Dim ProviderTypeString As String = Dr("TypeName").ToString
                ' Type.GetType returns Nothing for an unknown name; types outside this assembly
                ' and mscorlib need an assembly-qualified name.
                Dim ProviderType As Type = Type.GetType(ProviderTypeString)
                If ProviderType Is Nothing Then
                    TraceLog(TraceLevel.Error, "Could not find provider type " & ProviderTypeString)
                    Throw New Exception("Could not find provider type " & ProviderTypeString)
                End If

                Dim ProviderObject As Provider = CType(Activator.CreateInstance(ProviderType), Provider)
                If ProviderObject Is Nothing Then
                    TraceLog(TraceLevel.Error, "Error creating provider class " & ProviderTypeString)
                    Throw New Exception("Error creating provider class " & ProviderTypeString)
                End If

                ' Set before Load, which looks up this provider's configuration by name.
                ProviderObject.ProviderName = ProviderName
                ProviderObject.Load()

                P.Add(ProviderObject)
            End While
        Finally
            DB.Close()
        End Try

        Return P
    End Function

    Public Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)
        For Each Prov As Provider In List
            Try
                Prov.GetData(Symbol)
            Catch ex As Exception
                TraceLog(TraceLevel.Error, "Error getting providers data for " & Symbol & ", " & ex.Message)
                Prov.Errors.Add("Error getting data, " & ex.Message)
                Continue For
            End Try
        Next
    End Sub
End Class
