Public Class GDC_settings_dialog
    ''' <summary>
    ''' Fields are checked one by one. A valid field is saved in GUI, and a rejected field keeps its
    ''' previous value. The Gauss kernel is then rebuilt and the dialog always closes with OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        check_input_values()
        reload_GDC_param()
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub check_input_values()
        Dim intValue As Integer = 0
        Dim sngValue As Single = 0
        If Not Integer.TryParse(tb_iter.Text, intValue) Then
            MsgBox("Invalid input - " & vbTab & "GDC iterations", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.iGDC_iter = intValue
        End If
        If Not Single.TryParse(tb_slit_width.Text, sngValue) Then
            MsgBox("Invalid input - " & vbTab & "GDC slit width", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.fGDC_slit_width = sngValue
        End If
        If Not Integer.TryParse(tb_smooth_algo.Text, intValue) Then
            MsgBox("Invalid input - " & vbTab & "GDC smoothing algorithm", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.iGDC_smooth_algo = intValue
        End If
        If Not Integer.TryParse(tb_smooth_width.Text, intValue) Then
            MsgBox("Invalid input - " & vbTab & "GDC smoothing width", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.iGDC_smooth_width = intValue
        End If
        GUI.bool_GDC_moving_average = chb_moving_average.Checked
    End Sub

    ''' <summary>
    ''' Rebuilds the Gauss kernel (the slit function) from GUI.fGDC_slit_width, taken as the full
    ''' width at half maximum in pixels. The kernel spans three standard deviations on each side of
    ''' its centre, so its length is always odd, and it is scaled to a sum of 1. Example: the
    ''' default width 2.8565 gives a standard deviation of 1.213 and a kernel of 9 values.
    ''' </summary>
    Friend Sub reload_GDC_param()
        Dim sigma As Double = GUI.fGDC_slit_width / (2 * Math.Sqrt(2 * Math.Log(2)))
        Dim half_length As Integer = CInt(Math.Ceiling(3 * sigma))
        Dim kernel(0 To 2 * half_length) As Single
        Dim kernel_sum As Double = 0

        For index As Integer = 0 To kernel.Length - 1
            kernel(index) = CSng(Math.Exp(-((index - half_length) ^ 2) / (2 * sigma ^ 2)))
            kernel_sum += kernel(index)
        Next
        For index As Integer = 0 To kernel.Length - 1
            kernel(index) = CSng(kernel(index) / kernel_sum)
        Next

        GUI.fGDC_slit = kernel
        GUI.iGDC_slit_len = kernel.Length
    End Sub

    Private Sub GDC_settings_dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These use the current culture, as TryParse does, so unchanged values read back the same.
        tb_iter.Text = GUI.iGDC_iter.ToString
        tb_slit_width.Text = GUI.fGDC_slit_width.ToString
        tb_smooth_algo.Text = GUI.iGDC_smooth_algo.ToString
        tb_smooth_width.Text = GUI.iGDC_smooth_width.ToString
        chb_moving_average.Checked = GUI.bool_GDC_moving_average
    End Sub
End Class
