' Main application window. On load it sets up tracing, exits if another copy of the program is
' already running, loads the security value names into SecurityManagement, checks the command line
' for a refresh request, and then fills the summary control. The menu items open modal dialogs.
' After the load, mass-load and refresh dialogs close, both the summary and detail controls are
' redrawn. The overrides, quality rules and preferences dialogs trigger the same redraw by raising
' their SecurityChanged event.
#Region "Imports"

Imports JSecurity
Imports JSecurity.SecurityValueNames
Imports JSecurity.Logging
Imports JSecurity.Tracing
Imports JSecurity.PortfolioValueNames

Imports System.IO

#End Region

#Region "Public Class Main"

Public Class Main

    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'set up logging and tracing
        TraceLog(TraceLevel.Info)

        'check to see if another copy of app is running
        If IsRunning() Then
            End
        End If
        ' The form is shown before the load steps, so it is already visible when CheckCommandLine
        ' minimizes it or opens the refresh dialog over it.
        Me.Show()

        'initialize master array of securityvaluenames
        Try
            ' ValueNames must be set before CheckCommandLine and RefreshUC run. Any exception from
            ' these three steps shows a message and ends the application.
            SecurityManagement.ValueNames = JSecurity.SecurityValueNames.GetSecurityValueNames()

            CheckCommandLine()
            ucSecuritySummary.RefreshUC()
        Catch ex As System.Exception
            TraceLog(TraceLevel.Error, "Error loading Portfolio/SecurityValueNames")
            MsgBox("Error starting application, " & ex.Message)
            End
        End Try


    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim frmAbout As New About

        frmAbout.ShowDialog(Me)
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub

#Region "Private Functions"

    '--------------------------------------------------------------------------------
    'check if this instance is already runing (only want 1 instance of program running)
    Private Function IsRunning() As Boolean
        Dim ps() As Process
        ' The running module's file name, without its extension, is used to find other processes
        ' with the same name. For example, JPortfolio.exe becomes JPortfolio.
        Dim psName As String = Process.GetCurrentProcess.MainModule.ModuleName

        psName = Path.GetFileNameWithoutExtension(psName)

        ps = Process.GetProcessesByName(psName)
        ' The current process is always in the list, so a count of two or more means another copy
        ' is running.
        If ps.Length > 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    '--------------------------------------------------------------------------------
    Private Sub CheckCommandLine()
        Dim sCommand As String
        Dim strArray() As String
        Dim strDelimiter As String = " "

        TraceLog(TraceLevel.Info)

        'check command line for a refresh option (called by scheduling)
        sCommand = Microsoft.VisualBasic.Command()
        ' Only the first space-separated token is checked, without regard to case. For example,
        ' "/refresh now" and "REFRESH" both enter refresh mode.
        strArray = sCommand.Split(strDelimiter.ToCharArray)

        If strArray.Length = 0 Then
        ElseIf strArray(0).ToUpper = "/REFRESH" Or _
                strArray(0).ToUpper = "REFRESH" Then
            'in refresh mode - do not need to display main window
            TraceLog(TraceLevel.Info, "Entering refresh mode")
            Me.WindowState = FormWindowState.Minimized
            ' Runs the same path as the Refresh Data menu item. Nothing is passed for sender and e
            ' because the handler does not use them.
            mnuRefreshData_Click(Nothing, Nothing)

        End If

    End Sub
#End Region

#Region "Menu Event Handlers"

    Private Sub mnuLoadSecurity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadSecurity.Click
        Dim ucLoad As New LoadSecurity

        ucLoad.ShowDialog(Me)
        ' This dialog has no change event, so both views are refreshed each time it closes.
        SecurityChanged()

    End Sub

    Private Sub mnuMassLoadSecurities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMassLoadSecurities.Click
        Dim frmLoad As New MassLoad

        frmLoad.ShowDialog(Me)
        SecurityChanged()
    End Sub

    Private Sub mnuRefreshData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefreshData.Click
        Dim frmProvider As New ProviderRefresh

        frmProvider.ShowDialog(Me)
        SecurityChanged()
    End Sub

    Private Sub mnuOverrides_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOverrides.Click
        Dim ucOverRides As New frmOverRides

        ' These dialogs report changes through their SecurityChanged event, so the views refresh
        ' only when the dialog raises it.
        AddHandler ucOverRides.SecurityChanged, AddressOf Me.SecurityChanged

        ucOverRides.ShowDialog(Me)
    End Sub

    Private Sub mnuQualityRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQualityRules.Click
        Dim frmRules As New QualityRulesWeights

        AddHandler frmRules.SecurityChanged, AddressOf Me.SecurityChanged

        frmRules.ShowDialog(Me)
    End Sub

    Private Sub mnuViewQualityRank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewQualityRank.Click
        Dim blnShow As Boolean

        ' Flips the checked state, and the new state decides whether the detail control shows
        ' quality ranks.
        mnuViewQualityRank.Checked = (Not mnuViewQualityRank.Checked)
        blnShow = mnuViewQualityRank.Checked

        ucSecurityDetail.ShowQualityRanks = blnShow

    End Sub

    Private Sub mnuPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPreferences.Click
        Dim frmPref As New Preferences

        AddHandler frmPref.SecurityChanged, AddressOf Me.SecurityChanged

        frmPref.ShowDialog(Me)

    End Sub
#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Changes made in the detail control only need the summary refreshed.
    ''' </summary>
    Private Sub ucSecurityDetail_SecurityChanged() Handles ucSecurityDetail.SecurityChanged
        'tell user control to refresh
        ucSecuritySummary.RefreshUC()

    End Sub

    Private Sub SecurityChanged()
        ucSecuritySummary.RefreshUC()
        ucSecurityDetail.RefreshUC()
    End Sub

    Private Sub TabControl_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl.Selected
        ' The quality-rank menu item is enabled only while the second tab is selected. Other tabs
        ' disable it but leave its checked state and ShowQualityRanks as they were.
        If e.TabPage Is TabControl.TabPages(1) Then
            mnuViewQualityRank.Enabled = True
        Else
            mnuViewQualityRank.Enabled = False
        End If

    End Sub

#End Region


End Class

#End Region
