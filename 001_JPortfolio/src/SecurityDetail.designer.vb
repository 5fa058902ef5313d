<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SecurityDetail
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstSymbols As System.Windows.Forms.ListBox
    Friend WithEvents ucGridPriceRatio As ValueGrid
    Friend WithEvents ucGridEarningsRatio As ValueGrid
    Friend WithEvents ucGridRatio As ValueGrid
    Friend WithEvents ucGridShares As ValueGrid
    Friend WithEvents ucGridEarnings As ValueGrid
    Friend WithEvents ucGridCompany As ValueGrid
    Friend WithEvents ucGridIncome As ValueGrid
    Friend WithEvents ucGridPrice As ValueGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstSymbols = New System.Windows.Forms.ListBox
        Me.mnuSymbols = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDeleteSecurity = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLoadSecurity = New System.Windows.Forms.ToolStripMenuItem
        Me.ucGridRank = New JPortfolio.ValueGrid
        Me.ucGridPriceRatio = New JPortfolio.ValueGrid
        Me.ucGridEarningsRatio = New JPortfolio.ValueGrid
        Me.ucGridRatio = New JPortfolio.ValueGrid
        Me.ucGridShares = New JPortfolio.ValueGrid
        Me.ucGridEarnings = New JPortfolio.ValueGrid
        Me.ucGridCompany = New JPortfolio.ValueGrid
        Me.ucGridIncome = New JPortfolio.ValueGrid
        Me.ucGridPrice = New JPortfolio.ValueGrid
        Me.mnuSymbols.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Symbols"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstSymbols
        '
        Me.lstSymbols.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstSymbols.ContextMenuStrip = Me.mnuSymbols
        Me.lstSymbols.DisplayMember = "Symbol"
        Me.lstSymbols.Location = New System.Drawing.Point(0, 23)
        Me.lstSymbols.Name = "lstSymbols"
        Me.lstSymbols.Size = New System.Drawing.Size(80, 654)
        Me.lstSymbols.TabIndex = 22
        Me.lstSymbols.ValueMember = "Symbol"
        '
        'mnuSymbols
        '
        Me.mnuSymbols.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoadSecurity, Me.mnuDeleteSecurity})
        Me.mnuSymbols.Name = "MenuSymbols"
        Me.mnuSymbols.ShowImageMargin = False
        Me.mnuSymbols.Size = New System.Drawing.Size(134, 70)
        '
        'mnuDeleteSecurity
        '
        Me.mnuDeleteSecurity.Name = "mnuDeleteSecurity"
        Me.mnuDeleteSecurity.Size = New System.Drawing.Size(133, 22)
        Me.mnuDeleteSecurity.Text = "&Delete Security"
        Me.mnuDeleteSecurity.ToolTipText = "Delete this security"
        '
        'mnuLoadSecurity
        '
        Me.mnuLoadSecurity.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuLoadSecurity.Name = "mnuLoadSecurity"
        Me.mnuLoadSecurity.Size = New System.Drawing.Size(133, 22)
        Me.mnuLoadSecurity.Text = "&Load Security"
        Me.mnuLoadSecurity.ToolTipText = "Load a new security"
        '
        'ucGridRank
        '
        Me.ucGridRank.Category = "Rank"
        Me.ucGridRank.Location = New System.Drawing.Point(86, 0)
        Me.ucGridRank.Name = "ucGridRank"
        Me.ucGridRank.Security = Nothing
        Me.ucGridRank.ShowQualityRank = False
        Me.ucGridRank.Size = New System.Drawing.Size(256, 130)
        Me.ucGridRank.TabIndex = 23
        Me.ucGridRank.Title = "Rank"
        '
        'ucGridPriceRatio
        '
        Me.ucGridPriceRatio.Category = "Price Ratio"
        Me.ucGridPriceRatio.Location = New System.Drawing.Point(610, 446)
        Me.ucGridPriceRatio.Name = "ucGridPriceRatio"
        Me.ucGridPriceRatio.Security = Nothing
        Me.ucGridPriceRatio.ShowQualityRank = False
        Me.ucGridPriceRatio.Size = New System.Drawing.Size(256, 164)
        Me.ucGridPriceRatio.TabIndex = 21
        Me.ucGridPriceRatio.Title = "Price Ratio"
        '
        'ucGridEarningsRatio
        '
        Me.ucGridEarningsRatio.Category = "Earnings Ratio"
        Me.ucGridEarningsRatio.Location = New System.Drawing.Point(610, 0)
        Me.ucGridEarningsRatio.Name = "ucGridEarningsRatio"
        Me.ucGridEarningsRatio.Security = Nothing
        Me.ucGridEarningsRatio.ShowQualityRank = False
        Me.ucGridEarningsRatio.Size = New System.Drawing.Size(256, 243)
        Me.ucGridEarningsRatio.TabIndex = 20
        Me.ucGridEarningsRatio.Title = "Earnings Ratio"
        '
        'ucGridRatio
        '
        Me.ucGridRatio.Category = "Ratio"
        Me.ucGridRatio.Location = New System.Drawing.Point(610, 248)
        Me.ucGridRatio.Name = "ucGridRatio"
        Me.ucGridRatio.Security = Nothing
        Me.ucGridRatio.ShowQualityRank = False
        Me.ucGridRatio.Size = New System.Drawing.Size(256, 193)
        Me.ucGridRatio.TabIndex = 19
        Me.ucGridRatio.Title = "Ratio"
        '
        'ucGridShares
        '
        Me.ucGridShares.Category = "Shares"
        Me.ucGridShares.Location = New System.Drawing.Point(348, 409)
        Me.ucGridShares.Name = "ucGridShares"
        Me.ucGridShares.Security = Nothing
        Me.ucGridShares.ShowQualityRank = False
        Me.ucGridShares.Size = New System.Drawing.Size(256, 168)
        Me.ucGridShares.TabIndex = 18
        Me.ucGridShares.Title = "Shares"
        '
        'ucGridEarnings
        '
        Me.ucGridEarnings.Category = "Earnings"
        Me.ucGridEarnings.Location = New System.Drawing.Point(348, 0)
        Me.ucGridEarnings.Name = "ucGridEarnings"
        Me.ucGridEarnings.Security = Nothing
        Me.ucGridEarnings.ShowQualityRank = False
        Me.ucGridEarnings.Size = New System.Drawing.Size(256, 228)
        Me.ucGridEarnings.TabIndex = 17
        Me.ucGridEarnings.Title = "Earnings"
        '
        'ucGridCompany
        '
        Me.ucGridCompany.Category = "Company"
        Me.ucGridCompany.Location = New System.Drawing.Point(86, 411)
        Me.ucGridCompany.Name = "ucGridCompany"
        Me.ucGridCompany.Security = Nothing
        Me.ucGridCompany.ShowQualityRank = False
        Me.ucGridCompany.Size = New System.Drawing.Size(256, 165)
        Me.ucGridCompany.TabIndex = 16
        Me.ucGridCompany.Title = "Company"
        '
        'ucGridIncome
        '
        Me.ucGridIncome.Category = "Income"
        Me.ucGridIncome.Location = New System.Drawing.Point(348, 238)
        Me.ucGridIncome.Name = "ucGridIncome"
        Me.ucGridIncome.Security = Nothing
        Me.ucGridIncome.ShowQualityRank = False
        Me.ucGridIncome.Size = New System.Drawing.Size(256, 165)
        Me.ucGridIncome.TabIndex = 15
        Me.ucGridIncome.Title = "Income"
        '
        'ucGridPrice
        '
        Me.ucGridPrice.Category = "Price"
        Me.ucGridPrice.Location = New System.Drawing.Point(86, 133)
        Me.ucGridPrice.Name = "ucGridPrice"
        Me.ucGridPrice.Security = Nothing
        Me.ucGridPrice.ShowQualityRank = False
        Me.ucGridPrice.Size = New System.Drawing.Size(256, 275)
        Me.ucGridPrice.TabIndex = 14
        Me.ucGridPrice.Title = "Price"
        '
        'SecurityDetail
        '
        Me.Controls.Add(Me.ucGridRank)
        Me.Controls.Add(Me.lstSymbols)
        Me.Controls.Add(Me.ucGridPriceRatio)
        Me.Controls.Add(Me.ucGridEarningsRatio)
        Me.Controls.Add(Me.ucGridRatio)
        Me.Controls.Add(Me.ucGridShares)
        Me.Controls.Add(Me.ucGridEarnings)
        Me.Controls.Add(Me.ucGridCompany)
        Me.Controls.Add(Me.ucGridIncome)
        Me.Controls.Add(Me.ucGridPrice)
        Me.Controls.Add(Me.Label1)
        Me.Name = "SecurityDetail"
        Me.Size = New System.Drawing.Size(872, 688)
        Me.mnuSymbols.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ucGridRank As ValueGrid
    Friend WithEvents mnuSymbols As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDeleteSecurity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoadSecurity As System.Windows.Forms.ToolStripMenuItem

End Class
