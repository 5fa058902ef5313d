' Lets the user view, change and apply two day thresholds for clearing old security data. On load
' the form fills its text boxes from the app settings; the clear button checks both boxes, passes
' them to SecurityManagement.ClearOldData and reports the count removed; Save writes the boxes
' back to the exe configuration. SecurityChanged is raised only when data was actually removed, so
' listeners can refresh.
Imports JSecurity
Imports System.Configuration

Partial Public Class ClearSettings

    Public Event SecurityChanged()

    Private Sub ClearSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Tracing.TraceLog(TraceLevel.Info)
        Try
            Dim iDays As Integer
            ' A non-numeric setting makes CInt throw; the empty Catch swallows it, and the boxes
            ' keep their designer text. If the first value fails, the second is never loaded.
            iDays = CInt(ConfigurationManager.AppSettings("ClearRetrievedDays"))
            txtClearRetrievedDays.Text = CStr(iDays)

            iDays = CInt(ConfigurationManager.AppSettings("ClearOverRideDays"))
            txtClearOverRideDays.Text = CStr(iDays)


        Catch
        End Try

    End Sub

    Private Sub btnClearNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearNow.Click
        Tracing.TraceLog(TraceLevel.Info)
        Dim iClearDays As Integer
        Try
            ' Each box is parsed separately, so the message names the field at fault and nothing
            ' is cleared until both parse.
            iClearDays = CInt(txtClearRetrievedDays.Text)
        Catch ex As Exception
            MessageBox.Show("Please enter a valid Clear Retrieved Days", "Invalid Clear Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        Dim iOverRideClearDays As Integer
        Try
            iOverRideClearDays = CInt(txtClearOverRideDays.Text)
        Catch ex As Exception
            MessageBox.Show("Please enter a valid Clear OverRide Days", "Invalid Clear Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        Try
            Dim iValues As Integer
            iValues = SecurityManagement.ClearOldData(iClearDays, iOverRideClearDays)
            ' A result of 0 raises no event, so listeners skip a needless refresh.
            If iValues > 0 Then
                RaiseEvent SecurityChanged()
            End If
            MessageBox.Show("Removed " & CStr(iValues) & " data values" _
            , "Removed Values", MessageBoxButtons.OK)
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, ex.Message)
            MessageBox.Show("Erroring clearing out values, " & ex.Message, "Error", MessageBoxButtons.OK)
        End Try

    End Sub

    Public Sub Save()
        Tracing.TraceLog(TraceLevel.Info)
        Try
            Dim oConfig As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
            ' Remove then Add replaces an existing key, and also creates it when it is absent. The
            ' box text is saved as typed, without the CInt check the clear button uses.
            oConfig.AppSettings.Settings.Remove("ClearRetrievedDays")
            oConfig.AppSettings.Settings.Add("ClearRetrievedDays", txtClearRetrievedDays.Text)
            oConfig.AppSettings.Settings.Remove("ClearOverRideDays")
            oConfig.AppSettings.Settings.Add("ClearOverRideDays", txtClearOverRideDays.Text)
            oConfig.Save(ConfigurationSaveMode.Modified)
            ' Without the refresh, later AppSettings reads in this process would still return the
            ' cached old values.
            ConfigurationManager.RefreshSection("appSettings")
        Catch ex As Exception
            Tracing.TraceLog(TraceLevel.Error, ex.Message)
            MessageBox.Show("Erroring saving configuration settings, " & ex.Message, "Error", MessageBoxButtons.OK)
        End Try
    End Sub
End Class
