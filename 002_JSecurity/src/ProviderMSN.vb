' Reads one rank number from a downloaded page without parsing HTML. It finds the XPath text as a
' plain marker and takes up to five characters after it. Those are cut at the first double quote,
' and the integer is stored under the first configured value name. A missing marker returns with
' no error.
Imports System.Data.OleDb

Public Class ProviderMSN

    Inherits Provider

    Public Overrides Sub Load()
        LoadProviderInfo()
    End Sub

    Public Overrides Sub GetData(ByVal Symbol As String)
        TraceLog(TraceLevel.Info, "", Symbol)

        _Errors.Clear()

        Dim Search As String
        Dim Position As Integer
        Dim InputString As String
        InputString = ProviderMSN.GetURI( _
            URI.Replace("{Symbol}", Symbol))

        Search = XPath

        Position = InputString.IndexOf(Search)
        If Position = -1 Then
            Exit Sub
        End If

        ' Math.Min keeps the slice inside the string when the marker sits near the end; e.g.
        ' following text 7" x yields "7".
        Dim s As String = InputString.Substring(Position + Search.Length, Math.Min(5, InputString.Length - Position - Search.Length))

        Dim x As Integer = s.IndexOf("""")
        If x <> -1 Then s = s.Substring(0, x)

        Dim Rank As Integer
        If Integer.TryParse(s, Rank) Then
            Values.Add(ProviderValueList.Rows(0)("ValueName").ToString, Rank.ToString)
        Else
            _Errors.Add("Could not find StockScouterRank")
        End If
    End Sub

End Class
