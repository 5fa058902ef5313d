Partial Public Class LoadSecurity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents btnManualLoad As System.Windows.Forms.Button
    Friend WithEvents txtManual As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnManualLoad = New System.Windows.Forms.Button
        Me.txtManual = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnManualLoad
        '
        Me.btnManualLoad.Location = New System.Drawing.Point(166, 35)
        Me.btnManualLoad.Name = "btnManualLoad"
        Me.btnManualLoad.Size = New System.Drawing.Size(86, 23)
        Me.btnManualLoad.TabIndex = 6
        Me.btnManualLoad.Text = "Load"
        '
        'txtManual
        '
        Me.txtManual.Location = New System.Drawing.Point(56, 36)
        Me.txtManual.Name = "txtManual"
        Me.txtManual.Size = New System.Drawing.Size(104, 20)
        Me.txtManual.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Symbol:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 23)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Enter the symbol of the security to load."
        '
        'LoadSecurity
        '
        Me.AcceptButton = Me.btnManualLoad
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(260, 77)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnManualLoad)
        Me.Controls.Add(Me.txtManual)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoadSecurity"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load Security"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
