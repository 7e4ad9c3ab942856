''' <summary>
''' Dialog that lets the user pick the differentiation window size from a combo box and stores the
''' choice in GUI.differentiation_window_size when OK is pressed.
''' </summary>
Public Class diff_settings
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        ' With no selection, the existing window size is kept.
        If cmb_window.SelectedItem IsNot Nothing Then
            GUI.differentiation_window_size = Convert.ToInt32(cmb_window.SelectedItem.ToString)
        End If
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub diff_settings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Only sizes 3, 5, 7 and 9 map to combo indices 0 to 3. Any other stored size leaves
        ' nothing selected, so OK then keeps that size.
        Select Case GUI.differentiation_window_size
            Case 3
                cmb_window.SelectedIndex = 0
            Case 5
                cmb_window.SelectedIndex = 1
            Case 7
                cmb_window.SelectedIndex = 2
            Case 9
                cmb_window.SelectedIndex = 3
        End Select
    End Sub
End Class
