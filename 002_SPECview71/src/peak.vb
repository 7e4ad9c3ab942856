''' <summary>
''' Edits three peak parameters held in shared GUI fields: Load shows them as text, OK converts each
''' back and closes with OK, and Cancel leaves them unchanged.
''' </summary>
Public Class peak

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Each conversion throws on non-numeric text, and fields assigned before the failing one
        ' keep their new values.
        GUI.peak_sigma_to_avg = Convert.ToSingle(tb_sigma_to_avg.Text.ToString)
        GUI.peak_sigma = Convert.ToSingle(tb_sigma.Text.ToString)
        GUI.peak_smoothing_wd = Convert.ToInt32(tb_smoothing_width.Text.ToString)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub peak_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tb_sigma_to_avg.Text = GUI.peak_sigma_to_avg.ToString
        tb_sigma.Text = GUI.peak_sigma.ToString
        tb_smoothing_width.Text = GUI.peak_smoothing_wd.ToString
    End Sub
End Class
