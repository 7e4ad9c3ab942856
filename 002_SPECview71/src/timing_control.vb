''' <summary>
''' Edits two timing values held on GUI: loading copies them into the text boxes, OK parses the text
''' back into them, and Cancel closes the window without writing anything.
''' </summary>
Public Class timing_control

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Non-numeric text makes Convert.ToInt64 throw; if only the second box is bad, the first
        ' value has already been stored.
        GUI.LED_heating_time = Convert.ToInt64(tb_lamp_pre_heat.Text.ToString)
        GUI.delta_T_time = Convert.ToInt64(tb_time_interval.Text.ToString)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub timing_control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tb_lamp_pre_heat.Text = GUI.LED_heating_time.ToString()
        tb_time_interval.Text = GUI.delta_T_time.ToString
    End Sub

End Class
