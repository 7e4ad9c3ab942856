''' <summary>
''' Enables the GUI form's tbar_data_log control whenever this form is closed.
''' </summary>
Public Class data_logger

    Private Sub data_logger_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Forms.GUI.tbar_data_log.Enabled = True
    End Sub
End Class
