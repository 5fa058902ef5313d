<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

#Region "Form Designer generated code"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabSummary As System.Windows.Forms.TabPage
    Friend WithEvents TabDetails As System.Windows.Forms.TabPage
    Friend WithEvents mnuLoadSecurity As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefreshData As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOverrides As System.Windows.Forms.MenuItem
    Friend WithEvents stsBar As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewQualityRank As System.Windows.Forms.MenuItem
    Friend WithEvents ucSecuritySummary As SecuritySummary
    Friend WithEvents ucSecurityDetail As SecurityDetail
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPreferences As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQualityRules As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMassLoadSecurities As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuLoadSecurity = New System.Windows.Forms.MenuItem
        Me.mnuRefreshData = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuViewQualityRank = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuOverrides = New System.Windows.Forms.MenuItem
        Me.mnuQualityRules = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuPreferences = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.tabSummary = New System.Windows.Forms.TabPage
        Me.ucSecuritySummary = New JPortfolio.SecuritySummary
        Me.TabDetails = New System.Windows.Forms.TabPage
        Me.ucSecurityDetail = New JPortfolio.SecurityDetail
        Me.stsBar = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.mnuMassLoadSecurities = New System.Windows.Forms.MenuItem
        Me.TabControl.SuspendLayout()
        Me.tabSummary.SuspendLayout()
        Me.TabDetails.SuspendLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem3, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLoadSecurity, Me.mnuMassLoadSecurities, Me.mnuRefreshData, Me.MenuItem5, Me.mnuFileExit})
        Me.MenuItem1.Text = "&File"
        '
        'mnuLoadSecurity
        '
        Me.mnuLoadSecurity.Index = 0
        Me.mnuLoadSecurity.Text = "&Load Security..."
        '
        'mnuRefreshData
        '
        Me.mnuRefreshData.Index = 2
        Me.mnuRefreshData.Text = "Refresh Provider Data..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 4
        Me.mnuFileExit.Text = "E&xit"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewQualityRank, Me.MenuItem7, Me.mnuOverrides, Me.mnuQualityRules, Me.MenuItem8, Me.mnuPreferences})
        Me.MenuItem3.Text = "&View"
        '
        'mnuViewQualityRank
        '
        Me.mnuViewQualityRank.Enabled = False
        Me.mnuViewQualityRank.Index = 0
        Me.mnuViewQualityRank.Text = "View Quality Rank Detail"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "-"
        '
        'mnuOverrides
        '
        Me.mnuOverrides.Index = 2
        Me.mnuOverrides.Text = "OverRides..."
        '
        'mnuQualityRules
        '
        Me.mnuQualityRules.Index = 3
        Me.mnuQualityRules.Text = "Quality Rules && Weights..."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        Me.MenuItem8.Text = "-"
        '
        'mnuPreferences
        '
        Me.mnuPreferences.Index = 5
        Me.mnuPreferences.Text = "Preferences..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpAbout})
        Me.MenuItem2.Text = "&Help"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 0
        Me.mnuHelpAbout.Text = "&About"
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl.Controls.Add(Me.tabSummary)
        Me.TabControl.Controls.Add(Me.TabDetails)
        Me.TabControl.Location = New System.Drawing.Point(8, 8)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(896, 675)
        Me.TabControl.TabIndex = 0
        '
        'tabSummary
        '
        Me.tabSummary.Controls.Add(Me.ucSecuritySummary)
        Me.tabSummary.Location = New System.Drawing.Point(4, 22)
        Me.tabSummary.Name = "tabSummary"
        Me.tabSummary.Size = New System.Drawing.Size(888, 649)
        Me.tabSummary.TabIndex = 0
        Me.tabSummary.Text = "Summary"
        '
        'ucSecuritySummary
        '
        Me.ucSecuritySummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ucSecuritySummary.Location = New System.Drawing.Point(8, 5)
        Me.ucSecuritySummary.Name = "ucSecuritySummary"
        Me.ucSecuritySummary.Size = New System.Drawing.Size(872, 635)
        Me.ucSecuritySummary.TabIndex = 0
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.ucSecurityDetail)
        Me.TabDetails.Location = New System.Drawing.Point(4, 22)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Size = New System.Drawing.Size(888, 649)
        Me.TabDetails.TabIndex = 1
        Me.TabDetails.Text = "Details"
        '
        'ucSecurityDetail
        '
        Me.ucSecurityDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ucSecurityDetail.Location = New System.Drawing.Point(8, 5)
        Me.ucSecurityDetail.Name = "ucSecurityDetail"
        Me.ucSecurityDetail.Size = New System.Drawing.Size(872, 630)
        Me.ucSecurityDetail.TabIndex = 0
        '
        'stsBar
        '
        Me.stsBar.Location = New System.Drawing.Point(0, 671)
        Me.stsBar.Name = "stsBar"
        Me.stsBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.stsBar.ShowPanels = True
        Me.stsBar.Size = New System.Drawing.Size(912, 24)
        Me.stsBar.TabIndex = 1
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 447
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Width = 447
        '
        'mnuMassLoadSecurities
        '
        Me.mnuMassLoadSecurities.Index = 1
        Me.mnuMassLoadSecurities.Text = "&Mass Load Securities..."
        '
        'Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(912, 695)
        Me.Controls.Add(Me.stsBar)
        Me.Controls.Add(Me.TabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu
        Me.Name = "Main"
        Me.Text = "JPortfolio Manager"
        Me.TabControl.ResumeLayout(False)
        Me.tabSummary.ResumeLayout(False)
        Me.TabDetails.ResumeLayout(False)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
