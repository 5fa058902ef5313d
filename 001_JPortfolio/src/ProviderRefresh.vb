' Refreshes stored security data from a form. On load it starts a 30-minute timer, purges old data
' using day counts from app settings, then walks every symbol, refreshing and saving each security
' and writing errors to a log text box. The shared isLoading flag lets the Cancel button or
' closing the form stop the loop between symbols. Application.DoEvents inside the loop is what
' lets those events run during a load. After each pass, held values are recalculated.
Imports JSecurity


Public Class ProviderRefresh
    Inherits System.Windows.Forms.Form


#Region " Sub Form initialization "

    Sub New()
        MyBase.New()

        '
        ' Required by Windows Form Designer
        '
        InitializeComponent()

    End Sub

#End Region

    'this timer controls the refresh/loading of data
    Private WithEvents Timer As New System.Windows.Forms.Timer()
    Private isLoading As Boolean = False

#Region " Loader and Closing Events "

    Private Sub ProviderRefresh_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Tracing.TraceLog(TraceLevel.Info)

        ' 1,800,000 ms is 30 minutes between timed refreshes.
        Timer.Interval = 1800000
        Timer.Start()
        ' Showing the form before the load starts lets the symbol and log boxes paint while it
        ' runs.
        Me.Show()

        ClearOldData()
        LoadData()

    End Sub

    ''' <summary>
    ''' Clearing isLoading ends a running load at its next check after DoEvents.
    ''' </summary>
    Private Sub ProviderRefresh_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Timer.Stop()
        isLoading = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The current symbol still finishes, because the loop only checks the flag after each
        ' symbol.
        isLoading = False
        btnCancel.Enabled = False
    End Sub

#End Region

    Private Sub ClearOldData()
        Dim RetrievedDays, OverRidenDays As Integer
        ' The string settings are converted to Integer implicitly, outside the Try, so a
        ' non-numeric value is not caught here.
        RetrievedDays = System.Configuration.ConfigurationManager.AppSettings("ClearRetrievedDays")
        OverRidenDays = System.Configuration.ConfigurationManager.AppSettings("ClearOverRideDays")

        Try
            Dim removed As Integer = JSecurity.SecurityManagement.ClearOldData(RetrievedDays, OverRidenDays)
            LogLine("Removed " & removed & " old data values from the system")
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, ex.Message)
            MsgBox("Error clearing Retrieved data, " & ex.Message)
        End Try
    End Sub

    Private Sub Timer_Tick(ByVal myObject As Object, ByVal EventArgs As EventArgs) _
    Handles Timer.Tick
        Tracing.TraceLog(TraceLevel.Info)
        ' Stop the timer while loading, because DoEvents in the loop could otherwise let another
        ' tick start a nested load. Restarting afterwards begins a fresh 30-minute wait, unless
        ' the form was closed during the load.
        Timer.Stop()
        LoadData()
        If Me.Visible Then Timer.Start()
    End Sub

    Private Sub LoadData()
        Tracing.TraceLog(TraceLevel.Info)

        btnCancel.Enabled = True
        isLoading = True

        Dim symbols As Generic.List(Of String) = JSecurity.Security.GetAllSymbols()


        For i As Integer = 0 To symbols.Count - 1
            Dim symbol As String = symbols(i)


            txtSymbol.Text = symbol
            txtSymbol.Refresh()

            Try
                Dim sec As JSecurity.Security = JSecurity.Security.GetSecurity(symbol)
                ' A symbol with no stored security gets a new record, which Save then creates.
                If sec Is Nothing Then
                    sec = New JSecurity.Security()
                    sec.Symbol = symbol
                End If
                sec.RefreshValues()
                sec.Save()

                ' Per-security errors are logged, but the loop continues.
                If sec.Errors.Count > 0 Then
                    LogLine("Errors loading " & symbol & vbCrLf)
                    For Each errorMessage As String In sec.Errors
                        LogLine("   " & errorMessage & vbCrLf)
                    Next
                End If

            Catch ex As Exception
                Tracing.TraceLog(TraceLevel.Error, ex.Message)
                LogLine("Error loading data for security, " & ex.Message)
            End Try
            ' Pending UI events run here, including Cancel and Close, which can clear isLoading.
            Application.DoEvents()


            If Not isLoading Then
                Tracing.TraceLog(TraceLevel.Info, "Loading canceled")
                Exit For
            End If
        Next

        ' This also runs after a cancel, so held values reflect whatever was refreshed.
        JSecurity.SecurityManagement.ReCalculateHeld()

        isLoading = False
        btnCancel.Enabled = False
        txtSymbol.Text = ""
    End Sub

    Private Sub LogLine(ByVal S As String)
        txtErrors.Text &= S
        ' Messages that already end in vbCrLf are not given a second line break.
        If Not S.EndsWith(vbCrLf) Then
            txtErrors.Text &= vbCrLf
        End If
        ' Moving the caret to the end and scrolling keeps the newest line in view.
        txtErrors.SelectionStart = txtErrors.Text.Length
        txtErrors.ScrollToCaret()
    End Sub
End Class
