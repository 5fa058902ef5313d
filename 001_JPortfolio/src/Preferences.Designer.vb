<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferences
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.tpAutoClear = New System.Windows.Forms.TabPage()
        Me.ucClearSettings = New JPortfolio.ClearSettings()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tpAutoClear.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpAutoClear
        '
        Me.tpAutoClear.Controls.Add(Me.ucClearSettings)
        Me.tpAutoClear.Location = New System.Drawing.Point(4, 22)
        Me.tpAutoClear.Name = "tpAutoClear"
        Me.tpAutoClear.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAutoClear.Size = New System.Drawing.Size(550, 296)
        Me.tpAutoClear.TabIndex = 0
        Me.tpAutoClear.Text = "Auto Clear"
        Me.tpAutoClear.UseVisualStyleBackColor = True
        '
        'ucClearSettings
        '
        Me.ucClearSettings.Location = New System.Drawing.Point(6, 6)
        Me.ucClearSettings.Name = "ucClearSettings"
        Me.ucClearSettings.Size = New System.Drawing.Size(330, 170)
        Me.ucClearSettings.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpAutoClear)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(558, 322)
        Me.TabControl1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(489, 349)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(392, 349)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Preferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 388)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Preferences"
        Me.Text = "Preferences"
        Me.tpAutoClear.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tpAutoClear As System.Windows.Forms.TabPage
    Friend WithEvents ucClearSettings As JPortfolio.ClearSettings
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
