''' <summary>
''' Dialog for entering a new macro's command and description; the caller checks DialogResult before
''' reading the text boxes.
''' </summary>
Public Class input_new_macro_cmd

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close tells a ShowDialog caller the entry was confirmed.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub input_new_macro_cmd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load replaces both boxes with prompt text, so values set before showing are lost.
        tb_cmd.Text = "Commnad to be executed"
        tb_def.Text = "Information or hint concerning the command"
    End Sub
End Class
