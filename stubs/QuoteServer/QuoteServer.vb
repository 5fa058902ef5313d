' Stand-in for the quote sites that the JSecurity providers read, which can't be reached from
' here. Serves HTTP on this machine's loopback address, on the port of its setting, and renders
' each page from the symbol's row of quotes.csv. A column "page:label" of that file is the value
' that the page shows under label: the csv page joins its values with commas, the msn page holds
' the rank in data-rank="..", and every other page is a table of label and value cells (a value
' holding "|" fills several cells). A symbol not in quotes.csv gets 404 Not Found.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Text

Public Module QuoteServer

    Sub Main()
        Dim Port As Integer = CInt(ConfigurationManager.AppSettings("Port"))
        Console.WriteLine("Serving quotes on http://127.0.0.1:" & Port & "/{page}/{symbol}")
        Serve(Port)
    End Sub

    ''' <summary>
    ''' Answers requests for /page/symbol until the process ends.
    ''' </summary>
    Public Sub Serve(ByVal Port As Integer)
        Dim Lines() As String = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quotes.csv"))
        Dim Columns() As String = Lines(0).Split(","c)
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim Parts() As String = Uri.UnescapeDataString(Context.Request.Url.AbsolutePath).Trim("/"c).Split("/"c)
            Dim Row() As String = Nothing
            For Each Line As String In Lines
                If Parts.Length = 2 AndAlso Line.StartsWith(Parts(1) & ",", StringComparison.OrdinalIgnoreCase) Then Row = Line.Split(","c)
            Next
            If Row Is Nothing Then
                Context.Response.StatusCode = 404
            Else
                Dim Body() As Byte = Encoding.UTF8.GetBytes(Render(Parts(0), Columns, Row))
                Context.Response.OutputStream.Write(Body, 0, Body.Length)
            End If
            Context.Response.Close()
        Loop
    End Sub

    Private Function Render(ByVal Page As String, ByVal Columns() As String, ByVal Row() As String) As String
        Dim Values As New List(Of String)
        Dim Html As New StringBuilder("<html><body><table>")
        For i As Integer = 1 To Columns.Length - 1
            If Columns(i).StartsWith(Page & ":") Then
                Values.Add(Row(i))
                Html.Append("<tr><td>" & Columns(i).Substring(Page.Length + 1) & "</td><td>" & Row(i).Replace("|", "</td><td>") & "</td></tr>")
            End If
        Next
        If Page = "csv" Then Return String.Join(",", Values)
        If Page = "msn" Then Return "<html><body>" & If(Values(0) = "", "", "<div data-rank=""" & Values(0) & """>StockScouter</div>") & "</body></html>"
        Return Html.Append("</table></body></html>").ToString
    End Function

End Module
