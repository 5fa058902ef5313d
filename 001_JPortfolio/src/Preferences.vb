''' <summary>
''' Dialog built around the ucClearSettings control. OK saves that control's settings and closes the
''' form, while Cancel closes it without saving. The control's SecurityChanged event is raised again
''' from this form, so its owner only needs to subscribe here.
''' </summary>
Public Class Preferences

#Region "Variables"

#End Region

#Region "Properties"
#End Region

#Region "Public Methods"

#End Region

#Region "Protected Overrides"

#End Region

#Region "Private Methods"

#End Region

    Public Event SecurityChanged()

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ucClearSettings.Save()

        Me.Close()

    End Sub

    Private Sub Preferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ucClearSettings_SecurityChanged() Handles ucClearSettings.SecurityChanged
        RaiseEvent SecurityChanged()
    End Sub
End Class
