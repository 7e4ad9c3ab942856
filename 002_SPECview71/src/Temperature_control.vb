''' <summary>
''' Applies temperature settings to whichever spectrometer the shared GUI module marks as active. On
''' OK it sends a new reference temperature, switches the TEC on or off, stores the log auto-clear
''' limit and the readout interval, and then starts or stops the background temperature-reading
''' thread. These steps run in order inside one Try, so an exception shows a message and skips the
''' later steps, yet the dialog still closes with OK. Starting or stopping readout depends on the
''' interval check having set the continuous-measurement flag during the same click. The dialog
''' shares state with GUI through its flags, the manual reset event and the thread field.
''' </summary>
Public Class Temperature_control

    ''' <summary>
    ''' Set to True only by a valid readout interval and reset at load; when False, OK forces the
    ''' readout checkbox off instead of touching the thread.
    ''' </summary>
    Dim bool_measurement_continuous_temperature As Boolean = False
    Dim bool_temperature_regulation As Boolean = False
    ''' <summary>
    ''' Nominal value read at load; an OK that leaves the field at this value sends nothing. It is
    ''' not updated after a send.
    ''' </summary>
    Dim old_nominal_temperature As Single = 0.0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Try
            ' Regulation and readout are applied even if no new temperature was sent.
            set_nominal_temperature()
            start_stop_temperature_regulation()
            If GUI.bool_temperature_log = True Then
                check_temp_log_limit()
            End If
            check_temperature_readout_interval()

            start_stop_thread_temperature_measurement()
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        ' Reached after an exception or a rejected input too, so the caller always sees OK from
        ' this button.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Temperature_control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lb_actual_temp.Text = "Actual value [" + Chr(176) + "C]"
        lb_nominal_temp.Text = "Nominal value [" + Chr(176) + "C]"
        bool_measurement_continuous_temperature = False
        bool_temperature_regulation = False

        Try
            ' Text that does not parse leaves the previous value, 0.0 on a fresh instance, so then
            ' any nonzero entry counts as a change.
            old_nominal_temperature = Convert.ToSingle(tb_nominal_temp.Text)
        Catch ex As Exception

        End Try

    End Sub


    Private Sub set_nominal_temperature()
        Dim temperature_temp As Single = 0.0
        ' Text that does not parse is ignored without a message.
        If Single.TryParse(tb_nominal_temp.Text, temperature_temp) = True Then
            If temperature_temp <> old_nominal_temperature Then
                If GUI.bool_simple_mode Then
                    ' "0.#" sends one decimal, e.g. 12.34 becomes "12.3". Simple mode wins if both
                    ' mode flags are set.
                    GUI.instance_common_spectrometer.firmware_interface.set_reference_temperature(temperature_temp.ToString("0.#"), GUI.instance_common_spectrometer)
                ElseIf GUI.bool_extended_mode Then
                    ' If neither mode flag is set, the firmware receives nothing.
                    GUI.instance_nir_spectrometer.firmware_interface.set_reference_temperature(temperature_temp.ToString("0.#"), GUI.instance_nir_spectrometer)
                End If
            End If

        End If

    End Sub

    Private Sub start_stop_thread_temperature_measurement()

        If bool_measurement_continuous_temperature = True Then
            If cb_temp_readout_on.CheckState = CheckState.Unchecked Then

                ' Resetting first, then setting the flags, then Set wakes a thread blocked on the
                ' event so it can see the OFF flag and exit. Join then blocks the UI until it has
                ' finished.
                GUI.mre_temperature.Reset()
                GUI.bool_timed_temperature_possible = False
                GUI.bool_Temperature_reading_OFF = True
                GUI.mre_temperature.Set() 'allow it to run so it can break
                If GUI.thread_temperature_measurement.IsAlive = True Then
                    GUI.thread_temperature_measurement.Join() ' wait for it to stop
                End If

                GUI.tb_temperature_result.Visible = False
            ElseIf cb_temp_readout_on.CheckState = CheckState.Checked Then
                ' The flags are set before a new thread starts, which would otherwise stop at once on
                ' the OFF flag of an earlier readout.
                GUI.bool_timed_temperature_possible = True
                GUI.bool_Temperature_reading_OFF = False
                GUI.mre_temperature.Set()

                ' Existing threads see the flags above. A new thread is created only when the old
                ' one has exited, because a Thread object cannot be restarted.
                GUI.bool_timed_temperature_measurement_resume = True
                'no thread was running 
                If GUI.thread_temperature_measurement.IsAlive = False Then

                    'start a new thread
                    GUI.thread_temperature_measurement = New System.Threading.Thread(AddressOf GUI.getting_current_temperature_from_thread)

                    ' As a background thread it does not keep the process alive after the main
                    ' window closes.
                    GUI.thread_temperature_measurement.IsBackground = True
                    GUI.thread_temperature_measurement.Start()
                End If

                GUI.tb_temperature_result.Visible = True
            End If
        Else
            ' With no valid interval, the checkbox is cleared and any running thread is left as it
            ' is.
            cb_temp_readout_on.CheckState = CheckState.Unchecked
        End If

    End Sub

    Private Sub check_temperature_readout_interval()
        Dim interval_temp As Integer = 0
        If Int32.TryParse(tb_temperature_time_inteval.Text, interval_temp) Then
            ' Accepts 1 and above. For example, 0 or -5 shows the message and keeps the earlier
            ' interval and flag.
            If interval_temp >= 1 Then
                GUI.temperature_readout_interval = Convert.ToInt32(tb_temperature_time_inteval.Text)
                bool_measurement_continuous_temperature = True
            Else
                MsgBox("Readout interval should be greater than 1.", MsgBoxStyle.Information, "SPECview 7")
            End If
        Else
            MsgBox("Readout interval should be an integer. ", MsgBoxStyle.Information, "SPECview 7")
        End If
    End Sub

    Private Sub cb_temp_control_on_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_temp_control_on.CheckedChanged

        If cb_temp_control_on.CheckState = CheckState.Checked Then

            bool_temperature_regulation = True

        ElseIf cb_temp_control_on.CheckState = CheckState.Unchecked Then

            bool_temperature_regulation = False

        End If

    End Sub

    Private Sub start_stop_temperature_regulation()

        If cb_temp_control_on.CheckState = CheckState.Checked Then
            If GUI.bool_simple_mode Then
                ' The TEC state is sent on every OK, even when unchanged. Simple mode takes
                ' precedence over extended mode here as well.
                GUI.instance_common_spectrometer.firmware_interface.set_TEC_on_off("On", GUI.instance_common_spectrometer)
            ElseIf GUI.bool_extended_mode Then
                GUI.instance_nir_spectrometer.firmware_interface.set_TEC_on_off("On", GUI.instance_nir_spectrometer)
            End If

        ElseIf cb_temp_control_on.CheckState = CheckState.Unchecked Then
            If GUI.bool_simple_mode Then
                GUI.instance_common_spectrometer.firmware_interface.set_TEC_on_off("Off", GUI.instance_common_spectrometer)
            ElseIf GUI.bool_extended_mode Then
                GUI.instance_nir_spectrometer.firmware_interface.set_TEC_on_off("Off", GUI.instance_nir_spectrometer)

            End If

        End If

    End Sub


    Private Sub bt_show_log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_show_log.Click

        ' Disabled once the log window is shown; nothing in this class enables it again.
        bt_show_log.Enabled = False
        temperature_data_log.Show()

    End Sub

    Private Sub bt_clear_log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_clear_log.Click
        ' Rows are cleared directly in the log window's grid, whether or not that window is open.
        temperature_data_log.dgv_temperature_log.Rows.Clear()
    End Sub

    Private Sub chb_temp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chb_temp_log.CheckedChanged
        If chb_temp_log.CheckState = CheckState.Checked Then
            ' Read by the OK handler to decide whether the auto-clear limit is applied.
            GUI.bool_temperature_log = True

        ElseIf chb_temp_log.CheckState = CheckState.Unchecked Then
            GUI.bool_temperature_log = False
        End If

    End Sub

    Private Sub check_temp_log_limit()
        Dim limit_temp As Integer = 0
        ' Any integer is stored, including 0 or negative values.
        If Int32.TryParse(temp_log_auto_save.Text, limit_temp) Then
            GUI.limit_auto_clear_temp_log = Convert.ToInt32(temp_log_auto_save.Text)
        Else
            MsgBox("Illegal value in auto-backup limit of temperature log", MsgBoxStyle.Information, "SPECview 7")
        End If
    End Sub

    ''' <summary>
    ''' A hidden checkbox still has its state applied to the TEC when OK is pressed.
    ''' </summary>
    Public Sub ShowTempCtrl(ByVal tempCtrol As Boolean)
        If tempCtrol Then
            Me.cb_temp_control_on.Visible = True
        Else
            Me.cb_temp_control_on.Visible = False
        End If
    End Sub
End Class
