<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValueGrid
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView = New System.Windows.Forms.DataGridView
        Me.lblTitle = New System.Windows.Forms.Label
        Me.ValueName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FullName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SecurityValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OverRide = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.QualityWeight = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView
        '
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.AllowUserToDeleteRows = False
        Me.DataGridView.AllowUserToResizeRows = False
        Me.DataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ValueName, Me.FullName, Me.SecurityValue, Me.OverRide, Me.QualityWeight})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView.Location = New System.Drawing.Point(0, 13)
        Me.DataGridView.MultiSelect = False
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.RowHeadersVisible = False
        Me.DataGridView.RowTemplate.Height = 19
        Me.DataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView.Size = New System.Drawing.Size(256, 203)
        Me.DataGridView.TabIndex = 1
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(256, 14)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Grid Title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ValueName
        '
        Me.ValueName.DataPropertyName = "ValueName"
        Me.ValueName.HeaderText = "ValueName"
        Me.ValueName.Name = "ValueName"
        Me.ValueName.ReadOnly = True
        Me.ValueName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ValueName.Visible = False
        Me.ValueName.Width = 50
        '
        'FullName
        '
        Me.FullName.DataPropertyName = "FullName"
        Me.FullName.HeaderText = "Value Name"
        Me.FullName.MinimumWidth = 50
        Me.FullName.Name = "FullName"
        Me.FullName.ReadOnly = True
        Me.FullName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FullName.Width = 150
        '
        'SecurityValue
        '
        Me.SecurityValue.DataPropertyName = "SecurityValue"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.SecurityValue.DefaultCellStyle = DataGridViewCellStyle2
        Me.SecurityValue.HeaderText = "Value"
        Me.SecurityValue.Name = "SecurityValue"
        Me.SecurityValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SecurityValue.Width = 90
        '
        'OverRide
        '
        Me.OverRide.DataPropertyName = "OverRide"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.OverRide.DefaultCellStyle = DataGridViewCellStyle3
        Me.OverRide.HeaderText = "O"
        Me.OverRide.Name = "OverRide"
        Me.OverRide.ReadOnly = True
        Me.OverRide.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.OverRide.Width = 10
        '
        'QualityWeight
        '
        Me.QualityWeight.DataPropertyName = "QualityWeight"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.QualityWeight.DefaultCellStyle = DataGridViewCellStyle4
        Me.QualityWeight.HeaderText = "Wgt"
        Me.QualityWeight.Name = "QualityWeight"
        Me.QualityWeight.ReadOnly = True
        Me.QualityWeight.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.QualityWeight.Visible = False
        Me.QualityWeight.Width = 30
        '
        'DisplayGrid
        '
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.DataGridView)
        Me.Name = "DisplayGrid"
        Me.Size = New System.Drawing.Size(256, 216)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents SecValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FullName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecurityValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OverRide As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QualityWeight As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
