Option Strict On

Imports JSecurity.Security
Imports System.Web
Imports System.Web.Caching
Imports System.Web.HttpServerUtility
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

<ComClass(COM.ClassId, COM.InterfaceId, COM.EventsId)> _
Public Class COM

    ''' <summary>
    ''' Changing these GUIDs breaks clients registered against the old ones.
    ''' </summary>
    Public Const ClassId As String = "2A59103A-45C2-4ADF-8462-70D7722A683E"
    Public Const InterfaceId As String = "E0FB2231-1184-4eb4-9A97-5098BBD6DD75"
    Public Const EventsId As String = "5BA2159C-E204-4bfc-B1B6-46A7C02B01E8"

    <ComRegisterFunction()> _
    Private Shared Sub RegisterFunction(ByVal t As Type)
        ' The Programmable subkey under the class's CLSID lets automation clients list this class.
        Registry.ClassesRoot.CreateSubKey("CLSID\{" + t.GUID.ToString().ToUpper() + "}\Programmable")
    End Sub

    <ComUnregisterFunction()> _
    Private Shared Sub UnregisterFunction(ByVal t As Type)
        ' DeleteSubKey throws if the key is already missing.
        Registry.ClassesRoot.DeleteSubKey("CLSID\{" + t.GUID.ToString().ToUpper() + "}\Programmable")
    End Sub

    ''' <summary>
    ''' Seconds, counted from loading rather than from last use.
    ''' </summary>
    Private CacheTimeout As Integer = 10

    Sub New()
        ' Every new instance sets the shared trace switch back to Error, turning off logging
        ' another instance enabled.
        JSecLogging(False)
    End Sub

    ''' <summary>
    ''' Return the value of a security value as a double
    ''' </summary>
    ''' <param name="ValueName">Name of value to look up</param>
    ''' <param name="Symbol">Ticker symbol to look up</param>
    ''' <returns>double of value or 0 if unable to convert 0</returns>
    Public Function GetSecValue(ByVal ValueName As String, ByVal Symbol As String) As Double
        Dim Value As Double
        Try
            ' Converting an empty or non-numeric string throws, so any lookup failure returns 0,
            ' the same as a stored zero.
            Value = CType(GetValueAsString(ValueName, Symbol), Double)
        Catch
            Value = Nothing
        End Try
        Return Value
    End Function

    ''' <summary>
    ''' Grab a value related to a ticker symbol as a string
    ''' </summary>
    ''' <param name="ValueName">Name of value to lookup</param>
    ''' <param name="Symbol">Ticker symbol to lookup</param>
    ''' <returns>String representing value or empty string is unable to determine</returns>
    Public Function GetValueAsString(ByVal ValueName As String, ByVal Symbol As String) As String
        Tracing.TraceLog(TraceLevel.Info, "", ValueName, Symbol)

        Dim RetVal As String

        ' Any failure, including a failed load, is logged and returned as an empty string.
        Try
            Dim CurSecurity As Security

            CurSecurity = GetCachedSecurity(Symbol)

            RetVal = CurSecurity.Values.ValueAsString(ValueName, True)
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Couldn't get value, " & ex.Message)
            RetVal = ""
        End Try
        Tracing.TraceLog(TraceLevel.Info, "returning " & RetVal)

        Return RetVal
    End Function

    ''' <summary>
    ''' Retrieve the quality (0 to 100) related to a ticker symbol as a string
    ''' </summary>
    ''' <param name="ValueName">Name of value to lookup</param>
    ''' <param name="Symbol">Ticker symbol to lookup</param>
    ''' <returns>String representing value or empty string is unable to determine</returns>
    Public Function GetQuality(ByVal ValueName As String, ByVal Symbol As String) As String
        Tracing.TraceLog(TraceLevel.Info, "", ValueName, Symbol)

        Dim RetVal As Nullable(Of Single)
        Try
            Dim CurSecurity As Security

            CurSecurity = GetCachedSecurity(Symbol)

            RetVal = CurSecurity.Values.Quality(ValueName)
            If RetVal.HasValue Then
                Tracing.TraceLog(TraceLevel.Info, "returning " & RetVal.ToString)
                Return RetVal.Value.ToString
            End If
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Couldn't get value, " & ex.Message)
        End Try
        Tracing.TraceLog(TraceLevel.Info, "returning nothing")
        Return ""
    End Function

    ''' <summary>
    ''' Enable/disable debug logging
    ''' </summary>
    Function JSecLogging(ByVal Enable As Boolean) As String
        Tracing.TraceLog(TraceLevel.Info)

        System.Diagnostics.Trace.AutoFlush = True

        ' The listener is added once per process by name; disabling only lowers the switch level
        ' and leaves the listener attached.
        If System.Diagnostics.Trace.Listeners("myTextListener") Is Nothing Then
            System.Diagnostics.Trace.Listeners.Add(New System.Diagnostics.TextWriterTraceListener("c:\JSecCOM.log", "myTextListener"))
        End If

        If Enable Then
            Tracing.mySwitch.Level = TraceLevel.Verbose
            Tracing.TraceLog(TraceLevel.Info, "enabling trace")
            Return "Logging enabled to C:\JSecCOM.log"
        Else
            Tracing.TraceLog(TraceLevel.Info, "disabling trace")
            Tracing.mySwitch.Level = TraceLevel.Error
            Return "Logging disabled"
        End If
    End Function

    Private Function GetCachedSecurity(ByVal Symbol As String) As Security
        Tracing.TraceLog(TraceLevel.Info, "", Symbol)

        ' HttpRuntime.Cache works without a web host and is shared by every COM instance in the
        ' process.
        Dim MyCache As Cache = HttpRuntime.Cache
        Dim MyCacheContents As Security

        ' Try to retrieve the list from the cache. 
        MyCacheContents = CType(MyCache(Symbol), Security)

        If Not MyCacheContents Is Nothing Then
            Tracing.TraceLog(TraceLevel.Info, "Security found in cache")
            Return MyCacheContents
        Else
            Tracing.TraceLog(TraceLevel.Info, "Security not found in cache")

            'Get if it's in the database, otherwise add it and refresh from the web
            Util.LoadJPortfolio()
            Try
                MyCacheContents = Security.GetSecurity(Symbol)
                If MyCacheContents Is Nothing Then
                    MyCacheContents = New Security
                    MyCacheContents.Symbol = Symbol
                    MyCacheContents.RefreshValues()
                End If
            Catch e As Exception
                Tracing.TraceLog(TraceLevel.Error, "Error loading security, " & e.Message, Symbol)
                ' A failure rethrows without caching anything, so the next call for the symbol
                ' retries the load.
                Throw

            End Try

            ' Insert the security entry into the cache with absolute expiration.
            MyCache.Add(Symbol, MyCacheContents, Nothing, Now.AddSeconds(CacheTimeout), _
                New TimeSpan(0), CacheItemPriority.Normal, Nothing)

            ' If another call cached this symbol meanwhile, Add keeps that entry, and this call
            ' still returns its own instance.
            Return MyCacheContents
        End If
    End Function

End Class
