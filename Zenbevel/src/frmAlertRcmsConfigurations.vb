''' <summary>
''' Dialog that loads the alert schedule (daily time, week day and month day) from system
''' configuration into its controls, and on OK saves them back through the data layer before
''' reloading the configuration cache. OK closes only when all three writes succeed; Cancel closes
''' without saving.
''' </summary>
Public Class frmAlertRcmsConfigurations

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Not updateKeys() Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

        ' Runs after Close and reloads the cached configuration so later reads see the saved
        ' values.
        ModUtlGlobalFunctions.AddSystemConfigurationListToHashTable()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmAlertRcmsConfigurations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbWeekDay.SelectedIndex = 0
        cmbMonthDay.SelectedIndex = 0
        ' Today's date is prefixed so CDate yields a full DateTime from the stored time text.
        dtpAlertDailyTime.Value = CDate(Date.Today & " " & Utility.Utility.GetSystemConfigurationValue("Alert_daily_time"))

        cmbWeekDay.Text = Utility.Utility.GetSystemConfigurationValue("AlertWeekDay")
        cmbMonthDay.Text = Utility.Utility.GetSystemConfigurationValue("AlertMonthDay")
    End Sub

    Public Function updateKeys() As Boolean
        Try
            Dim dao As New DAL.SystemConfigurationDAL()
            dao.UpdateRCMSKey("Alert_daily_time", dtpAlertDailyTime.Text)
            dao.UpdateRCMSKey("AlertMonthDay", cmbMonthDay.Text)
            dao.UpdateRCMSKey("AlertWeekDay", cmbWeekDay.Text)
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
End Class
