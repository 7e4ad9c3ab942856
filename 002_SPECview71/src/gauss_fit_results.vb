Public Class gauss_fit_results

    ''' <summary>
    ''' The caller fills tb_sub_pixel, tb_fwhm and tb_area before ShowDialog; the dialog only shows
    ''' them.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
