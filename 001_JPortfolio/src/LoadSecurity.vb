' Loads one security on demand from the symbol typed by the user. The symbol is upper-cased, then
' the Security object is fetched, refreshed and saved in that order. Any messages it gathers in
' Errors are shown together. The form closes afterwards whether the load succeeded or failed.
Imports JSecurity

Partial Public Class LoadSecurity

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnManualLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManualLoad.Click
        Me.Cursor = Cursors.WaitCursor
        Me.btnManualLoad.Text = "Loading..."
        ' Refresh repaints the button now, so "Loading..." shows before the blocking load starts.
        Me.btnManualLoad.Refresh()
        Try
            Dim oSecurity As Security = Security.GetSecurity(Me.txtManual.Text.ToUpper())
            oSecurity.RefreshValues()
            oSecurity.Save()
            ' RefreshValues and Save can finish without throwing and still record problems, so
            ' Errors is checked on success too.
            If oSecurity.Errors.Count > 0 Then
                Dim strMessage As String = ""
                For Each strError As String In oSecurity.Errors
                    strMessage = strMessage + strError + vbCrLf
                Next
                MessageBox.Show(strMessage, "Errors loading security", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, "Error loading security, " & ex.Message)
            MessageBox.Show("Error loading security, " & ex.Message, _
            "Error", MessageBoxButtons.OK)
        End Try
        ' This runs after the Try block on both paths, so the cursor is always reset before the
        ' form closes.
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub LoadSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
