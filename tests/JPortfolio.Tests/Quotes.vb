Imports JSecurity

''' <summary>
''' The quote server stand-in runs in the test process, on the port that the Providers rows name.
''' </summary>
Module Quotes

    Private _Server As Threading.Thread

    Sub StartServer()
        If _Server IsNot Nothing Then Return
        _Server = New Threading.Thread(Sub() QuoteServer.QuoteServer.Serve(8642)) With {.IsBackground = True}
        _Server.Start()
        For i As Integer = 1 To 50
            Try
                Using Client As New Net.Sockets.TcpClient("127.0.0.1", 8642)
                    Return
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Loads a stock from the providers and stores it, as File > Load Security does.
    ''' </summary>
    Function LoadStock(ByVal Symbol As String) As Security
        StartServer()
        Dim Stock As Security = Security.GetSecurity(Symbol)
        Stock.RefreshValues()
        Stock.Save()
        Return Stock
    End Function

    ''' <summary>
    ''' Every source (provider name, Calc, OverRide) that a stored stock has values from.
    ''' </summary>
    Function Sources(ByVal Symbol As String) As List(Of String)
        Dim Found As New List(Of String)
        For Each Row As DataRow In Security.GetSecurity(Symbol).Values.SecurityValues.Rows
            If Not Found.Contains(Row("Source").ToString) Then Found.Add(Row("Source").ToString)
        Next
        Return Found
    End Function

End Module
