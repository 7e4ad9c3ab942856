''' <summary>
''' Dialog that takes the number of dark spectra for a noise measurement and accepts OK only when
''' that number is an integer of at least 3. On load it clears its acceptance flag and the Noise
''' module's UV-VIS/NIR selection flags.
''' </summary>
Public Class Noise_measurement
    ''' <summary>
    ''' Set by check_noise_statistic_count once the count passes; OK closes the dialog only while
    ''' this is True.
    ''' </summary>
    Dim bool_noise_statistic As Boolean = False

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles OK_Button.Click
        check_noise_statistic_count()

        If bool_noise_statistic Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub check_noise_statistic_count()
        Dim total_noise_measurement As Integer

        ' On a failed parse the warning is shown once and the count is not checked below.
        If Integer.TryParse(tb_noise.Text, total_noise_measurement) Then
            total_noise_measurement = Convert.ToInt32(tb_noise.Text)
        Else
            MsgBox("Minimum measurement count is 3", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Counts below 3 are refused because Noise computes the per-pixel standard deviation only
        ' from the third spectrum on.
        If total_noise_measurement < 3 Then
            MsgBox("Minimum measurement count is 3", MsgBoxStyle.Information)
        Else
            bool_noise_statistic = True
        End If
    End Sub

    Private Sub Noise_measurement_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Reset on every load so that a value accepted in an earlier showing cannot let OK through
        ' without a new check.
        bool_noise_statistic = False

        Noise.bool_nir_statistics = False
        Noise.bool_uv_vis_statistics = False

    End Sub
End Class
