Option Strict On

Imports System.IO
Imports System.Diagnostics
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic


Imports System.Data.OleDb
Imports HtmlAgilityPack
Imports System.Web

Module Util


    Function GetDLLDirectory() As String
        Dim myDLLDirectory As String = [Assembly].GetExecutingAssembly.CodeBase
        TraceLog(TraceLevel.Verbose, "ExecutingAssembly " & myDLLDirectory)

        ' CodeBase is a URI, so it is converted to a local path. The result always ends with a
        ' separator so that file names can be appended directly.
        myDLLDirectory = Path.GetDirectoryName(New Uri(myDLLDirectory).LocalPath) & Path.DirectorySeparatorChar
        TraceLog(TraceLevel.Verbose, "Returning " & myDLLDirectory)

        Return myDLLDirectory
    End Function


    ' starts jportfolio if it has not been launched yet
    Friend Sub LoadJPortfolio()
        TraceLog(TraceLevel.Info)


        ' A Static local keeps the flag for the life of the process, so later calls return at
        ' once.
        Static LaunchAppActive As Boolean

        If LaunchAppActive Then
            Exit Sub      ' already launched the app
        End If

        TraceLog(TraceLevel.Info, "Launching application")

        Try
            Shell(GetDLLDirectory() & "JPortfolio.exe", AppWinStyle.MinimizedNoFocus)
        Catch e As Exception
            Try
                ' This fallback path is relative to the assembly folder and passes a /Refresh
                ' argument that the first path does not.
                Shell(GetDLLDirectory() & "../../JPortfolio/Bin/JPortfolio.exe /Refresh", AppWinStyle.MinimizedNoFocus)
            Catch ex2 As Exception
                TraceLog(TraceLevel.Error, "Error launching " & GetDLLDirectory() & "JPortfolio.exe, " & e.Message)
            End Try
        End Try
        ' The flag is set even when both launches fail, so no retry happens later.
        LaunchAppActive = True    ' mark to not launch more than once
    End Sub


    'pass "February 15", returns 2
    Function FindMonth(ByVal Value As String) As Integer
        TraceLog(TraceLevel.Info, "", Value)
        Dim Months As String() = {"jan", "feb", "mar", "apr", _
                                  "may", "jun", "jul", "aug", _
                                  "sep", "oct", "nov", "dec"}

        Value = Value.Trim.ToLower
        For i As Integer = 0 To 11
            ' The first abbreviation found anywhere in the lowered text wins, checked from January
            ' on. "February 15" gives 2, and text with no month gives 0.
            If InStr(Value, Months(i)) <> 0 Then
                TraceLog(TraceLevel.Info, "returning " & CStr(i + 1))
                Return i + 1
            End If
        Next

        TraceLog(TraceLevel.Warning, "Month not found in " & Value)
        Return 0
    End Function

    Public Function OpenDB() As OleDbConnection
        TraceLog(TraceLevel.Info)

        Dim myConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;OLE DB Services=-1;" & _
                                           "Data Source="
               

        Dim myDirectory As String = Util.GetDLLDirectory
        Dim myRelativeDirectory As String = "../../JSecurity/"
        Dim myFile As String = "JSecurity.mdb"

        Dim myDBDirectory As String

        ' The assembly folder is searched first, then ../../JSecurity/ under it. If neither holds
        ' the file, the assembly folder is used anyway and the open fails there.
        If File.Exists(myDirectory & myFile) Then
            'check this directory first
            myDBDirectory = myDirectory                                   ' found it
        ElseIf File.Exists(myDirectory & myRelativeDirectory & myFile) Then
            myDBDirectory = myDirectory & myRelativeDirectory      ' found it here
        Else
            myDBDirectory = myDirectory                      ' just pass back the directory
        End If
        Dim cn As OleDbConnection

        Try
            cn = New OleDbConnection(myConnectionString & myDBDirectory & myFile & ";")
            cn.Open()
        Catch ex As Exception
            TraceLog(TraceLevel.Error, "Unable to open database at " & myDBDirectory & ", " & ex.Message)

            ' The error is rethrown after logging, so callers see the failure and get no
            ' connection.
            Throw ex
        End Try

        TraceLog(TraceLevel.Info, "complete")
        Return cn
    End Function

End Module
