''' <summary>
''' Help > About: the program's name and version, and a button that closes the dialog.
''' </summary>
Public Class About
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblVersion As New Label
    Friend WithEvents btnOK As New Button

    Public Sub New()
        MyBase.New()

        Me.Text = "About " & My.Application.Info.Title
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(260, 80)

        lblVersion.Location = New Point(12, 12)
        lblVersion.AutoSize = True
        lblVersion.Text = My.Application.Info.ProductName & " version " & My.Application.Info.Version.ToString

        btnOK.Location = New Point(173, 45)
        btnOK.Text = "OK"
        ' A dialog button's result closes the dialog that ShowDialog opened.
        btnOK.DialogResult = DialogResult.OK
        Me.AcceptButton = btnOK

        Me.Controls.Add(lblVersion)
        Me.Controls.Add(btnOK)
    End Sub

End Class
