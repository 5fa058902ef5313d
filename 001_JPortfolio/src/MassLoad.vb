''' <summary>
''' Bulk-adds securities typed or pasted as free text: Load splits the text into upper-cased
''' symbols, skips those already stored, then fetches and refreshes each new one and saves it only
''' when its SecurityRank beats the keep threshold. Progress shows in the status strip and the
''' status box, both repainted after each step.
''' </summary>
Public Class MassLoad

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Tracing.TraceLog(TraceLevel.Info)
        Me.Cursor = Cursors.WaitCursor

        Dim existingSymbols As List(Of String) = JSecurity.Security.GetAllSymbols
        Dim co As Integer
        Dim NewSymbol As String
        Dim Delim() As Char = {" "c, ","c, ":"c, ";"c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab, "'"c, ControlChars.Quote}
        ' Adjacent delimiters yield empty pieces, which the loop below drops, so "ibm, msft" gives
        ' IBM and MSFT.
        Dim Parsed() As String = txtSymbols.Text.Split(Delim)
        Dim SymbolList As New List(Of String)
        Dim Symbol As String
        Dim sec As JSecurity.Security
        Dim Added As Integer
        Dim Rank As System.Nullable(Of Double)
        Dim Value As Double
        For Each Symbol In Parsed
            Symbol = Symbol.Trim.ToUpper
            If Symbol.Length > 0 Then
                ' Only stored symbols are filtered, so a symbol typed twice is loaded twice.
                If Not existingSymbols.Contains(Symbol) Then SymbolList.Add(Symbol)
            End If
        Next Symbol


        For Each NewSymbol In SymbolList
            co += 1
            StatusStrip.Items.Item(0).Text = "Loading (" & co & " of " & SymbolList.Count & ") "
            StatusStrip.Refresh()

            txtStatus.AppendText("Loading " & NewSymbol & ControlChars.Tab)
            txtStatus.Select(txtStatus.Text.Length, 0)
            txtStatus.ScrollToCaret()
            txtStatus.Refresh()
            sec = JSecurity.Security.GetSecurity(NewSymbol)
            sec.RefreshValues()
            Rank = sec.Values.Value("SecurityRank", True)
            ' A stock without a rank counts as 0, so it is not kept.
            Value = Rank.GetValueOrDefault
            txtStatus.AppendText(Value.ToString)
            ' The test is strict: with a threshold of 50, a rank of exactly 50 is not saved.
            If Value > txtSecurityRankKeep.Value Then
                txtStatus.AppendText(ControlChars.Tab & "Saving")
                txtStatus.Refresh()
                Added += 1
                sec.Save()
            End If
            txtStatus.AppendText(ControlChars.CrLf)
            txtStatus.Refresh()
            ' Lets the form handle pending messages between symbols while the long loop runs.
            Application.DoEvents()

        Next NewSymbol
        StatusStrip.Items.Item(0).Text = "Load Complete, Added " & Added & " new securities"
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MassLoad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
