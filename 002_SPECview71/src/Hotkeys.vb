''' <summary>
''' Fills the window's labels when it loads, listing each action name beside the key or key
''' combination shown for it.
''' </summary>
Public Class Hotkeys

    Private Sub Hotkeys_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lb_f4.Text = "Noise - SD"
        lb_ctrl_f4.Text = "Noise - SNR"
        lb_f5.Text = "Dark"
        lb_f6.Text = "Reference"
        lb_f7.Text = "Sample"
        lb_f8.Text = "Irradiance"
        lb_f9.Text = "Continuous mode - Stop"
        lb_ctrl_f9.Text = "Continuous mode - Start"
        ' Each key label pairs with the action label of the same name minus the _k suffix, so
        ' changing a hotkey means updating both texts.
        lb_f4_k.Text = "F4"
        lb_ctrl_f4_k.Text = "Ctrl + F4"
        lb_f5_k.Text = "F5"
        lb_f6_k.Text = "F6"
        lb_f7_k.Text = "F7"
        lb_f8_k.Text = "F8"
        lb_f9_k.Text = "F9"
        lb_ctrl_f9_k.Text = "Ctrl + F9"
    End Sub
End Class
