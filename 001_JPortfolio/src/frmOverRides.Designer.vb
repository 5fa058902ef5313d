<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOverRides
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnRenew As System.Windows.Forms.Button
    Friend WithEvents MainTable As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ValueName As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ProviderValue As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents OverRideValue As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Symbol As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdOverRides As System.Windows.Forms.DataGridView
    Friend WithEvents LastUpdate As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents btnClose As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOverRides))
        Me.grdOverRides = New System.Windows.Forms.DataGridView()
        Me.MainTable = New System.Windows.Forms.DataGridTableStyle()
        Me.Symbol = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.ValueName = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.ProviderValue = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.OverRideValue = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.LastUpdate = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.btnRenew = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.grdOverRides, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdOverRides
        '
        Me.grdOverRides.AllowUserToAddRows = False
        Me.grdOverRides.AllowUserToResizeRows = False
        Me.grdOverRides.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdOverRides.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdOverRides.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.grdOverRides.Location = New System.Drawing.Point(16, 8)
        Me.grdOverRides.Name = "grdOverRides"
        Me.grdOverRides.ReadOnly = True
        Me.grdOverRides.RowHeadersWidth = 40
        Me.grdOverRides.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdOverRides.ShowCellErrors = False
        Me.grdOverRides.ShowRowErrors = False
        Me.grdOverRides.Size = New System.Drawing.Size(576, 384)
        Me.grdOverRides.TabIndex = 0
        '
        'MainTable
        '
        Me.MainTable.DataGrid = Nothing
        Me.MainTable.HeaderForeColor = System.Drawing.SystemColors.ControlText
        '
        'Symbol
        '
        Me.Symbol.Format = ""
        Me.Symbol.FormatInfo = Nothing
        Me.Symbol.Width = -1
        '
        'ValueName
        '
        Me.ValueName.Format = ""
        Me.ValueName.FormatInfo = Nothing
        Me.ValueName.Width = -1
        '
        'ProviderValue
        '
        Me.ProviderValue.Format = ""
        Me.ProviderValue.FormatInfo = Nothing
        Me.ProviderValue.Width = -1
        '
        'OverRideValue
        '
        Me.OverRideValue.Format = ""
        Me.OverRideValue.FormatInfo = Nothing
        Me.OverRideValue.Width = -1
        '
        'LastUpdate
        '
        Me.LastUpdate.Format = ""
        Me.LastUpdate.FormatInfo = Nothing
        Me.LastUpdate.Width = -1
        '
        'btnRenew
        '
        Me.btnRenew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRenew.Location = New System.Drawing.Point(176, 408)
        Me.btnRenew.Name = "btnRenew"
        Me.btnRenew.Size = New System.Drawing.Size(112, 23)
        Me.btnRenew.TabIndex = 1
        Me.btnRenew.Text = "Renew OverRides"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(328, 408)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(112, 23)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Close"
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "Symbol"
        Me.Column1.HeaderText = "Symbol"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 66
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "ValueName"
        Me.Column2.HeaderText = "ValueName"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 87
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "ProviderValue"
        Me.Column3.HeaderText = "Provider Value"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 101
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "OverRideValue"
        Me.Column4.HeaderText = "Override Value"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 102
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "LastUpdate"
        Me.Column5.HeaderText = "Last Update"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 90
        '
        'frmOverRides
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(608, 456)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRenew)
        Me.Controls.Add(Me.grdOverRides)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOverRides"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Security OverRides"
        CType(Me.grdOverRides, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
