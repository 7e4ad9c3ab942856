''' <summary>
''' Re-enables the show-log button on Temperature_control when this log window closes, so the log
''' can be reopened.
''' </summary>
Public Class temperature_data_log

    Private Sub temperature_data_log_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Temperature_control.bt_show_log.Enabled = True
    End Sub
End Class
