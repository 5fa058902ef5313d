<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ClearSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnClearNow As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtClearRetrievedDays As System.Windows.Forms.TextBox
    Friend WithEvents txtClearOverRideDays As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtClearRetrievedDays = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtClearOverRideDays = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnClearNow = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtClearRetrievedDays
        '
        Me.txtClearRetrievedDays.Location = New System.Drawing.Point(90, 20)
        Me.txtClearRetrievedDays.MaxLength = 4
        Me.txtClearRetrievedDays.Name = "txtClearRetrievedDays"
        Me.txtClearRetrievedDays.Size = New System.Drawing.Size(40, 20)
        Me.txtClearRetrievedDays.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Retrieved data:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(136, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Days"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(182, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(122, 48)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Note:  Selecting 0 days will remove all data."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 24)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "OverRide data:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtClearOverRideDays
        '
        Me.txtClearOverRideDays.Location = New System.Drawing.Point(90, 51)
        Me.txtClearOverRideDays.MaxLength = 4
        Me.txtClearOverRideDays.Name = "txtClearOverRideDays"
        Me.txtClearOverRideDays.Size = New System.Drawing.Size(40, 20)
        Me.txtClearOverRideDays.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(136, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Days"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClearNow
        '
        Me.btnClearNow.Location = New System.Drawing.Point(184, 83)
        Me.btnClearNow.Name = "btnClearNow"
        Me.btnClearNow.Size = New System.Drawing.Size(96, 23)
        Me.btnClearNow.TabIndex = 19
        Me.btnClearNow.Text = "Clear Now"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtClearRetrievedDays)
        Me.GroupBox1.Controls.Add(Me.txtClearOverRideDays)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.btnClearNow)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(310, 112)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Clear data older than:"
        '
        'ClearSettings
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ClearSettings"
        Me.Size = New System.Drawing.Size(342, 144)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
