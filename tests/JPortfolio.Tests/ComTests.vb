Imports JSecurity

Public Class ComTests
    Implements IDisposable

    Private Shared _Launched As List(Of Process)
    Private ReadOnly Sheet As New JSecurity.COM

    ''' <summary>
    ''' The copies of JPortfolio.exe from the test folder that are running (Mono names a launched
    ''' program after its runtime, so the command line tells them apart).
    ''' </summary>
    Private Shared Function RunningCopies() As List(Of Process)
        Dim Program As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JPortfolio.exe")
        Dim Found As New List(Of Process)
        For Each P As Process In Process.GetProcesses
            Try
                If IO.File.ReadAllText("/proc/" & P.Id & "/cmdline").Contains(Program) Then Found.Add(P)
            Catch ex As IO.IOException
            End Try
        Next
        Return Found
    End Function

    ''' <summary>
    ''' The first load of a symbol in this process launches JPortfolio: that happens here, before
    ''' any test of the class, and the copy is ended when each test is done.
    ''' </summary>
    Public Sub New()
        If _Launched Is Nothing Then
            RemoveAllStocks()
            LoadStock("IBM")
            LoadStock("F")
            LoadStock("MSFT")
            Dim Before As List(Of Process) = RunningCopies()
            Sheet.GetValueAsString("Price", "IBM")
            _Launched = RunningCopies().Where(Function(P) Not Before.Any(Function(B) B.Id = P.Id)).ToList
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each P As Process In _Launched
            If Not P.HasExited Then P.Kill()
        Next
    End Sub

    <Fact>
    Public Sub FirstLoadLaunchesJPortfolio()
        Assert.Single(_Launched)
        Dispose()
        Assert.True(_Launched(0).WaitForExit(5000))
    End Sub

    <Fact>
    Public Sub GetSecValueGivesTheNumber()
        Assert.Equal(150.25, Sheet.GetSecValue("Price", "IBM"))
        Assert.Equal(0.0, Sheet.GetSecValue("Unknown", "IBM"))
    End Sub

    <Fact>
    Public Sub GetValueAsStringGivesTheText()
        Assert.Equal("International Business Machines", Sheet.GetValueAsString("CompanyName", "IBM"))
        Assert.Equal("", Sheet.GetValueAsString("Unknown", "IBM"))
    End Sub

    <Fact>
    Public Sub GetQualityGivesTheQuality()
        Assert.Equal("-1", Sheet.GetQuality("SecurityRank", "F"))
        Assert.Equal("", Sheet.GetQuality("Unknown", "F"))
    End Sub

    <Fact>
    Public Sub JSecLoggingTurnsTheLogOnAndOff()
        Assert.Equal("Logging enabled to C:\JSecCOM.log", Sheet.JSecLogging(True))
        Assert.Equal(TraceLevel.Verbose, JSecurity.Tracing.mySwitch.Level)
        Assert.Equal("Logging disabled", Sheet.JSecLogging(False))
        Assert.Equal(TraceLevel.Error, JSecurity.Tracing.mySwitch.Level)
    End Sub

    <Fact>
    Public Sub SecondCallWithinTheCacheTimeAnswersFromTheCache()
        Assert.Equal("370.10", Sheet.GetValueAsString("Price", "MSFT"))
        Dim Stored As Security = Security.GetSecurity("MSFT")
        Stored.Values.AddUpdate("Price", "YahooCSV", "1")
        Stored.Save()
        Assert.Equal("370.10", Sheet.GetValueAsString("Price", "MSFT"))
    End Sub

End Class
