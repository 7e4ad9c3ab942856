' Plots dark and noise spectra, reads the detector temperature on a timed worker thread, and runs
' continuous dark and reference measurement loops as background workers. The timed thread is gated
' by mre_temperature and by the resume, started and finished flags. Each continuous worker calls
' pause_temperature_thread before its loop and resume_temperature_thread in its Finally, and reads
' the temperature itself once per cycle instead. Each cycle measures one spectrometer in simple
' mode, or UV/VIS and NIR together in extended mode, then processes the frames and waits. It then
' draws the plot and updates labels on the UI thread through Invoke.
Imports System.Threading

Partial Public Class GUI
    Inherits Form

#Region "Declaration"


#End Region

#Region "Graphical Updates"

    ''' <summary>
    ''' Draws the current dark frame on Chart1. The wavelength axis is always paired with
    ''' dark_output_from_spectrometer_restructured and the pixel axis with the raw
    ''' dark_output_from_spectrometer. In extended mode nir_noise picks the NIR instance over the
    ''' UV/VIS one. Only series_name(0) is used. The wavelength flag is tested first, so if both
    ''' axis flags were set the wavelength branch wins. If no mode flag is set, nothing is drawn but
    ''' the chart is still repainted.
    ''' </summary>
    Private Sub during_noise_measurement_plotting(ByRef series_name() As String, ByVal nir_noise As Boolean)
        If bool_x_axis_in_wavelength = True Then
            If bool_simple_mode Then

                Mschart_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.dark_output_from_spectrometer_restructured, series_name(0), Convert.ToDouble(instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_common_spectrometer.general_properties._pixel_per_line, 0)

            ElseIf bool_extended_mode Then
                If nir_noise Then
                    Mschart_plot_data(instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.dark_output_from_spectrometer_restructured, series_name(0), Convert.ToDouble(instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_nir_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_nir_spectrometer.general_properties._pixel_per_line, 0)
                Else
                    Mschart_plot_data(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer_restructured, series_name(0), Convert.ToDouble(instance_uv_vis_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_uv_vis_spectrometer.general_properties._pixel_per_line, 0)
                End If

            End If
        ElseIf bool_x_axis_in_pixel = True Then
            If bool_simple_mode Then

                Mschart_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.dark_output_from_spectrometer, series_name(0), Convert.ToDouble(instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_common_spectrometer.general_properties._pixel_per_line, 0)

            ElseIf bool_extended_mode Then
                If nir_noise Then
                    Mschart_plot_data(instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.dark_output_from_spectrometer, series_name(0), Convert.ToDouble(instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_nir_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_nir_spectrometer.general_properties._pixel_per_line, 1)
                Else
                    Mschart_plot_data(instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer, series_name(0), Convert.ToDouble(instance_uv_vis_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_uv_vis_spectrometer.general_properties._pixel_per_line, 0)
                End If

            End If
        End If

        ' Invalidate marks the chart dirty and Update repaints it at once instead of waiting for
        ' the message loop; since these touch a control, the method must be called on the UI
        ' thread.
        Chart1.Invalidate()
        Chart1.Update()

    End Sub


    ''' <summary>
    ''' Draws a computed noise array y_value against the chosen spectrometer's axis, selecting mode,
    ''' nir_noise and axis the same way as the dark plot above. In wavelength mode y_value first
    ''' goes through restructure_noise_output_array with the wavelength buffer, as the dark plot
    ''' uses a restructured array for that axis. The same array object is then plotted, so whatever
    ''' that call does to its elements is what is drawn. In pixel mode y_value is plotted as passed.
    ''' </summary>
    Private Sub after_noise_measurement_plotting(ByVal y_value() As Double, ByRef series_name() As String, ByVal nir_noise As Boolean)
        If bool_x_axis_in_wavelength = True Then
            If bool_simple_mode Then

                restructure_noise_output_array(instance_common_spectrometer.x_axis_wavelength_buffer, y_value)
                Mschart_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, y_value, series_name(0), Convert.ToDouble(instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_common_spectrometer.general_properties._pixel_per_line, 0)

            ElseIf bool_extended_mode Then
                If nir_noise Then
                    restructure_noise_output_array(instance_nir_spectrometer.x_axis_wavelength_buffer, y_value)
                    Mschart_plot_data(instance_nir_spectrometer.x_axis_wavelength_buffer, y_value, series_name(0), Convert.ToDouble(instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_nir_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_nir_spectrometer.general_properties._pixel_per_line, 0)
                Else
                    restructure_noise_output_array(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, y_value)
                    Mschart_plot_data(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, y_value, series_name(0), Convert.ToDouble(instance_uv_vis_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_uv_vis_spectrometer.general_properties._pixel_per_line, 0)
                End If

            End If
        ElseIf bool_x_axis_in_pixel = True Then
            If bool_simple_mode Then
                Mschart_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, y_value, series_name(0), Convert.ToDouble(instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_common_spectrometer.general_properties._pixel_per_line, 0)
            ElseIf bool_extended_mode Then
                If nir_noise Then
                    Mschart_plot_data(instance_nir_spectrometer.x_axis_pixel_buffer, y_value, series_name(0), Convert.ToDouble(instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_nir_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_nir_spectrometer.general_properties._pixel_per_line, 0)
                Else
                    Mschart_plot_data(instance_uv_vis_spectrometer.x_axis_pixel_buffer, y_value, series_name(0), Convert.ToDouble(instance_uv_vis_spectrometer.format_converted_comment_line_properties.maxmum_wavlength), Convert.ToDouble(instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength), instance_uv_vis_spectrometer.general_properties._pixel_per_line, 0)
                End If

            End If
        End If
        Chart1.Invalidate()
        Chart1.Update()

    End Sub
#End Region

#Region "Temperature monitoring"
    ''' <summary>
    ''' Body of the timed temperature thread; it loops while bool_timed_temperature_possible stays
    ''' True. Each pass blocks on mre_temperature while paused and waits
    ''' temperature_readout_interval seconds. It then reads the detector temperature (the common
    ''' instance in simple mode, only the NIR instance in extended mode) and logs it and updates the
    ''' label through Invoke. The thread ends when bool_Temperature_reading_OFF is seen during the
    ''' interval wait, or when a reading reaches the upper limit.
    ''' </summary>
    Friend Sub getting_current_temperature_from_thread()
        Dim log_date As Date
        Dim go_back_time As Date = Now
        Dim current_temperature As String = ""

        While bool_timed_temperature_possible
            ' Blocks here for as long as pause_temperature_thread keeps the event reset.
            mre_temperature.WaitOne()
            go_back_time = Now
            ' Spin wait: with an interval of 5 the loop ends about 5 s after go_back_time was
            ' taken. The WaitOne inside lets a pause stop the countdown part-way. The off switch
            ' is only checked in this loop, so it is not seen while the thread is blocked or
            ' measuring.
            Do While go_back_time.AddSeconds(GUI.temperature_readout_interval) > Now
                mre_temperature.WaitOne()
                If GUI.bool_Temperature_reading_OFF = True Then Exit Sub


            Loop
            ' These two flags tell pause_temperature_thread that a readout is under way, so it can
            ' wait for finished before returning.
            bool_timed_temperature_measurement_started = True
            bool_timed_temperature_measurement_finished = False

            ' The readout needs the resume flag as well as the mode. pause_temperature_thread
            ' clears that flag, so a pass that slipped past the interval wait just as a pause
            ' began skips the firmware call. The extra WaitOne blocks here if the event was reset
            ' after the interval wait. When neither branch runs, current_temperature and log_date
            ' keep their values from the previous pass.
            If bool_simple_mode And bool_timed_temperature_measurement_resume Then
                mre_temperature.WaitOne()
                instance_common_spectrometer.firmware_interface.temperature_measurement(instance_common_spectrometer, current_temperature)
                log_date = Now
            ElseIf bool_extended_mode And bool_timed_temperature_measurement_resume Then
                mre_temperature.WaitOne()

                ' Extended mode reports only the NIR spectrometer's temperature; the UV/VIS
                ' instance is not read here.
                instance_nir_spectrometer.firmware_interface.temperature_measurement(instance_nir_spectrometer, current_temperature)

                log_date = Now
            End If

            ' Both UI updates go through Invoke and happen only when InvokeRequired is True, which
            ' holds on this worker thread. Invoke blocks until the UI thread has run the delegate.
            If GUI.bool_temperature_log = True Then
                If Me.InvokeRequired = True Then
                    Dim deleg As New deleg_date_input_subroutine(AddressOf append_temperature_data_log)
                    Me.Invoke(deleg, log_date, current_temperature)
                End If
            End If
            If Me.InvokeRequired = True Then
                Dim deleg As New deleg_text_update_delegeate(AddressOf temperature_result_update)
                Me.Invoke(deleg, current_temperature & "  °C")
            End If

            ' The value is parsed from the returned string, and the limit test uses >=, so a
            ' reading of 49.0 already warns while 48.9 passes. The message box blocks this thread
            ' until dismissed, and then the sub exits. That ends timed readout and leaves started
            ' True and finished False, so a later pause_temperature_thread waits its full 2 s.
            If Convert.ToSingle(current_temperature) >= 49 Then

                MsgBox("Caution: detector temperature: " & current_temperature & " goes near to upper limit-device can be destroyed!", vbInformation, GUI.module_name)

                Exit Sub

            Else
                ' Normal end of a readout: clearing started and setting finished lets a waiting
                ' pause_temperature_thread return at once.
                bool_timed_temperature_measurement_started = False
                bool_timed_temperature_measurement_finished = True
            End If

        End While
    End Sub
    ''' <summary>
    ''' One-off temperature readout used inside the continuous loops while the timed thread is
    ''' paused. It does nothing unless bool_timed_temperature_possible is True, and it neither waits
    ''' on mre_temperature nor checks the resume flag. It logs and updates the label the same way as
    ''' the thread above. On a reading over the limit it only warns and returns, so the calling loop
    ''' keeps running.
    ''' </summary>
    Private Sub getting_current_temperature_zed_graph()
        Dim log_date As Date
        Dim go_back_time As Date = Now
        Dim current_temperature As String = ""
        If bool_timed_temperature_possible = True Then
            ' The empty Do loop busy-waits temperature_readout_interval seconds from entry,
            ' holding the calling worker's thread; with an interval of 2, each continuous cycle
            ' takes at least 2 s longer. Do...Loop While tests after the first pass, so an
            ' interval of 0 or less returns at once.
            Do

            Loop While go_back_time.AddSeconds(GUI.temperature_readout_interval) > Now
            If bool_simple_mode Then

                instance_common_spectrometer.firmware_interface.temperature_measurement(instance_common_spectrometer, current_temperature)

                log_date = Now
            ElseIf bool_extended_mode Then

                instance_nir_spectrometer.firmware_interface.temperature_measurement(instance_nir_spectrometer, current_temperature)

                log_date = Now
            End If
            If GUI.bool_temperature_log = True Then
                If Me.InvokeRequired = True Then

                    Dim deleg As New deleg_date_input_subroutine(AddressOf append_temperature_data_log)
                    Me.Invoke(deleg, log_date, current_temperature)
                End If
            End If

            If Me.InvokeRequired = True Then
                Dim deleg As New deleg_text_update_delegeate(AddressOf temperature_result_update)
                Me.Invoke(deleg, current_temperature & "  °C")

            End If

            ' Strict > here: a reading of 49.0 does not warn, 49.1 does.
            If Convert.ToSingle(current_temperature) > 49 Then

                MsgBox("Caution: detector temperature: " & current_temperature & " goes near to upper limit-device can be destroyed!", vbInformation, GUI.module_name)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops the timed thread before a continuous measurement. Resetting the event first makes the
    ''' thread block at its next WaitOne, and clearing resume makes it skip a readout it has not yet
    ''' started. If a readout is under way (started True), this spins until finished becomes True or
    ''' 2 s pass. A readout taking 300 ms returns after about 300 ms; one that never finishes
    ''' returns after 2 s. With no readout under way it returns at once.
    ''' </summary>
    Private Sub pause_temperature_thread()
        mre_temperature.Reset()
        bool_timed_temperature_measurement_resume = False
        Dim start_time As DateTime = Now
        If bool_timed_temperature_measurement_started = True Then
            While (Now - start_time).TotalSeconds < 2
                If bool_timed_temperature_measurement_finished = True Then Exit Sub
            End While
        End If
    End Sub

    ''' <summary>
    ''' Releases every WaitOne in the timed thread and re-enables readouts. It is called from the
    ''' continuous workers' Finally blocks, so it runs even when a loop fails.
    ''' </summary>
    Private Sub resume_temperature_thread()
        mre_temperature.Set()
        bool_timed_temperature_measurement_resume = True
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, reached via Invoke. Each call adds one row of short date, long time
    ''' and temperature text, then scrolls to the newest row. Once the row count passes
    ''' limit_auto_clear_temp_log, auto_save_temperature_log gets a name built from the reading's
    ''' time and the grid is emptied. With a limit of 1000, the save happens when row 1001 is added,
    ''' and the grid then starts again from zero rows.
    ''' </summary>
    Private Sub append_temperature_data_log(ByVal log_date As Date, ByVal current_temperature As String)

        temperature_data_log.dgv_temperature_log.Rows.Add(log_date.Date.ToShortDateString, log_date.ToLongTimeString, current_temperature)
        temperature_data_log.dgv_temperature_log.FirstDisplayedScrollingRowIndex = temperature_data_log.dgv_temperature_log.RowCount - 1

        If temperature_data_log.dgv_temperature_log.Rows.Count > GUI.limit_auto_clear_temp_log Then

            ' The date is written with '_' as the other backups are: a short date may hold '/', which a
            ' file name cannot.
            auto_save_temperature_log(log_date.ToString("yyyy_MM_dd") & "_" & log_date.ToString("HH.mm.ss"))
            temperature_data_log.dgv_temperature_log.Rows.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Fills the temperature window. The nominal value comes from the firmware's reference
    ''' temperature. The actual value is read straight into tb_actual_temp.Text through the
    ''' measurement call's second argument, as current_temperature is in the timed thread. Simple
    ''' mode uses the common instance, extended mode the NIR one. The TEC controls are offered only
    ''' when the electronic type string contains "BIM" (a case-sensitive match); otherwise they are
    ''' unticked and hidden.
    ''' </summary>
    Private Sub update_controls_on_temperature_window()
        If bool_simple_mode Then
            Temperature_control.tb_nominal_temp.Text = instance_common_spectrometer.firmware_interface.get_reference_temperature(instance_common_spectrometer)
        ElseIf bool_extended_mode Then
            Temperature_control.tb_nominal_temp.Text = instance_nir_spectrometer.firmware_interface.get_reference_temperature(instance_nir_spectrometer)
        End If
        If bool_simple_mode Then

            instance_common_spectrometer.firmware_interface.temperature_measurement(instance_common_spectrometer, Temperature_control.tb_actual_temp.Text)


            If instance_common_spectrometer.general_properties._electronic_type_and_version.Contains("BIM") = True Then
                activate_or_deactivate_TEC_control_window(True)
            Else
                activate_or_deactivate_TEC_control_window(False)
            End If
        ElseIf bool_extended_mode Then
            instance_nir_spectrometer.firmware_interface.temperature_measurement(instance_nir_spectrometer, Temperature_control.tb_actual_temp.Text)


            If instance_nir_spectrometer.general_properties._electronic_type_and_version.Contains("BIM") = True Then
                activate_or_deactivate_TEC_control_window(True)
            Else
                activate_or_deactivate_TEC_control_window(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' With _bool True the device's TEC status decides the panel: "On" shows it and ticks the box,
    ''' while "Off" unticks and hides it. "On" is tested first, so a text holding both counts as on,
    ''' and a text holding neither leaves the controls as they are. With _bool False the box is
    ''' unticked and the panel hidden without asking the device.
    ''' </summary>
    Private Sub activate_or_deactivate_TEC_control_window(ByVal _bool As Boolean)
        If _bool = True Then
            Dim TEC_status As String = ""
            If bool_simple_mode Then
                TEC_status = instance_common_spectrometer.firmware_interface.get_TEC_on_off(instance_common_spectrometer)
            ElseIf bool_extended_mode Then
                TEC_status = instance_nir_spectrometer.firmware_interface.get_TEC_on_off(instance_nir_spectrometer)
            End If

            If TEC_status.Contains("On") = True Then
                Temperature_control.ShowTempCtrl(True)
                Temperature_control.cb_temp_control_on.CheckState = CheckState.Checked
            ElseIf TEC_status.Contains("Off") = True Then

                Temperature_control.cb_temp_control_on.CheckState = CheckState.Unchecked
                Temperature_control.ShowTempCtrl(False)

            End If
        Else

            Temperature_control.cb_temp_control_on.CheckState = CheckState.Unchecked
            Temperature_control.ShowTempCtrl(False)

        End If

    End Sub
#End Region

#Region "CONTINIOUS MEASURMENT"
    ''' <summary>
    ''' DoWork handler, so it runs on a pool thread and reaches controls only through Invoke. It
    ''' pauses the timed temperature thread, clears bool_LED_heating_time and lets
    ''' timing_maintainence set it using LED_heating_time; the loop runs only if that call leaves
    ''' the flag True. Each cycle measures, processes, sleeps, plots, shows the cycle time, reads
    ''' the temperature and calls timing_maintainence again with delta_T_time. The loop stops when
    ''' bool_continuous_mode or the flag turns False.
    ''' </summary>
    Private Sub dark_background_worker(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwrk_dark.DoWork
        Dim start_time As DateTime = Now
        If bool_timed_temperature_possible = True Then

            pause_temperature_thread()
        End If
        bool_LED_heating_time = False

        Call timing_maintainence(GUI.LED_heating_time, bool_LED_heating_time)

        Try
            While bool_continuous_mode = True And bool_LED_heating_time = True

                start_time = Now

                If bool_simple_mode Then
                    instance_common_spectrometer.firmware_interface.dark_measurement(instance_common_spectrometer)
                    Call dark_measurement_data_processing(instance_common_spectrometer)

                ElseIf bool_extended_mode Then
                    ' Parallel.Invoke runs both device reads at once and returns only when both
                    ' are done, so processing never starts on a frame still being read. The second
                    ' call likewise processes the two instances side by side and finishes both
                    ' before plotting.
                    Parallel.Invoke(Sub()
                                        instance_uv_vis_spectrometer.firmware_interface.dark_measurement(instance_uv_vis_spectrometer)

                                    End Sub,
                                    Sub()
                                        instance_nir_spectrometer.firmware_interface.dark_measurement(instance_nir_spectrometer)

                                    End Sub)


                    Parallel.Invoke(Sub()
                                        dark_measurement_data_processing(instance_uv_vis_spectrometer)

                                    End Sub,
                                    Sub()
                                        dark_measurement_data_processing(instance_nir_spectrometer)

                                    End Sub)


                End If

                ' continuouswaitTime is in milliseconds. The status text measures from start_time
                ' after plotting, so it includes measurement, processing, this sleep and plotting:
                ' 150 ms of work plus a 200 ms wait shows about 350 ms.
                Thread.Sleep(GUI.continuouswaitTime)
                dark_plot_continuous_mode()
                If Me.InvokeRequired = True Then
                    Dim deleg As New deleg_string_input_subroutine1(AddressOf UpdateStatusLabel)
                    Me.Invoke(deleg, "Reaction time: " & ((Now - start_time).TotalMilliseconds.ToString & " ms"))
                End If

                ' When timed temperature is possible, this call spins for
                ' temperature_readout_interval seconds, so each cycle lasts at least that much
                ' longer than the reported reaction time.
                getting_current_temperature_zed_graph()

                Call timing_maintainence(GUI.delta_T_time, bool_LED_heating_time)


            End While

            ' CancellationPending is checked only after the loop has ended, not inside it. Setting
            ' e.Cancel marks the run as cancelled for RunWorkerCompleted.
            If bgwrk_dark.CancellationPending Then

                e.Cancel = True

            End If
        Finally
            ' The Finally runs on normal exit and on exceptions alike. So the timed thread is
            ' resumed, the trigger is reset to Off and the heating flag is cleared for the next
            ' start.
            If bool_timed_temperature_possible = True Then resume_temperature_thread()
            continuous_measurement_triggered_by = Continuous_trigger.Off

            bool_LED_heating_time = False
        End Try

    End Sub

    ''' <summary>
    ''' Builds the series on the UI thread through ZED_format_for_dark_measurement, since Invoke
    ''' hands back its return value, and stores it in current_data_series before drawing the dark
    ''' frame. Each draw goes through Invoke when called off the UI thread and directly otherwise,
    ''' so the method works from both. As elsewhere, pixel axes use the raw dark array and
    ''' wavelength axes the restructured one.
    ''' </summary>
    Private Sub dark_plot_continuous_mode()

        If Me.InvokeRequired = True Then

            Dim deleg As New deleg_empty_function(AddressOf ZED_format_for_dark_measurement)
            Me.current_data_series = Me.Invoke(deleg)

        Else
            Me.current_data_series = ZED_format_for_dark_measurement()

        End If

        If bool_simple_mode Then
            If bool_x_axis_in_pixel Then
                If Me.InvokeRequired = True Then

                    Dim deleg As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(deleg, instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.dark_output_from_spectrometer, Me.current_data_series(0))

                Else
                    Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.dark_output_from_spectrometer, Me.current_data_series(0))

                End If

            ElseIf bool_x_axis_in_wavelength Then
                If Me.InvokeRequired = True Then
                    Dim deleg As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(deleg, instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.dark_output_from_spectrometer_restructured, Me.current_data_series(0))

                Else
                    Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.dark_output_from_spectrometer_restructured, Me.current_data_series(0))
                End If

            End If

        ElseIf bool_extended_mode Then
            ' Combined view: data_binding_pixels or data_binding_wavelength runs on the calling
            ' thread, then plot_data_X and plot_data_Y are drawn as one curve with series 0. If
            ' neither axis flag is set, whatever those two already hold is drawn. Divided view:
            ' Zed_plot_data2 gets each spectrometer's axis and data separately, an empty string
            ' and the whole series array.
            If dividedView = False Then
                If bool_x_axis_in_pixel Then
                    data_binding_pixels(instance_uv_vis_spectrometer.dark_output_from_spectrometer, instance_nir_spectrometer.dark_output_from_spectrometer)
                ElseIf bool_x_axis_in_wavelength Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer_restructured, instance_nir_spectrometer.dark_output_from_spectrometer_restructured)

                End If

                If Me.InvokeRequired = True Then
                    Dim deleg As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(deleg, plot_data_X, plot_data_Y, Me.current_data_series(0))

                Else
                    Zed_plot_data(plot_data_X, plot_data_Y, Me.current_data_series(0))

                End If
            ElseIf dividedView = True Then
                If bool_x_axis_in_pixel Then
                    If Me.InvokeRequired = True Then
                        Dim deleg As New deleg_zed_plot_data2(AddressOf Zed_plot_data2)
                        Me.Invoke(deleg, instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.dark_output_from_spectrometer, "", Me.current_data_series)
                    Else
                        Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.dark_output_from_spectrometer, "", Me.current_data_series)
                    End If
                ElseIf bool_x_axis_in_wavelength Then
                    If Me.InvokeRequired = True Then
                        Dim deleg As New deleg_zed_plot_data2(AddressOf Zed_plot_data2)
                        Me.Invoke(deleg, instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.dark_output_from_spectrometer_restructured, "", Me.current_data_series)
                    Else
                        Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.dark_output_from_spectrometer_restructured, "", Me.current_data_series)
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reference counterpart of dark_background_worker, with the same pause, heating-time, cycle
    ''' and Finally structure. It uses light_measurement and reference_measurement_data_processing,
    ''' passing ComSC30T for the common instance and VIS_SC30T or NIR_SC30T for the extended pair.
    ''' </summary>
    Private Sub reference_background_worker(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwrk_reference.DoWork

        Dim start_time As DateTime = Now

        If bool_timed_temperature_possible = True Then pause_temperature_thread()

        bool_LED_heating_time = False
        Call timing_maintainence(GUI.LED_heating_time, bool_LED_heating_time)

        Try
            While bool_continuous_mode = True And bool_LED_heating_time = True

                start_time = Now

                If bool_simple_mode Then

                    instance_common_spectrometer.firmware_interface.light_measurement(instance_common_spectrometer)
                    Call reference_measurement_data_processing(instance_common_spectrometer, ComSC30T)
                ElseIf bool_extended_mode Then
                    ' As in the dark worker, the two reads finish together before the two
                    ' processing calls start, and both of those finish before the wait and plot.
                    Parallel.Invoke(Sub()
                                        instance_uv_vis_spectrometer.firmware_interface.light_measurement(instance_uv_vis_spectrometer)

                                    End Sub,
                                    Sub()
                                        instance_nir_spectrometer.firmware_interface.light_measurement(instance_nir_spectrometer)

                                    End Sub)


                    Parallel.Invoke(Sub()
                                        reference_measurement_data_processing(instance_uv_vis_spectrometer, VIS_SC30T)

                                    End Sub,
                                    Sub()
                                        reference_measurement_data_processing(instance_nir_spectrometer, NIR_SC30T)

                                    End Sub)


                End If

                Thread.Sleep(GUI.continuouswaitTime)
                reference_plot_continuous_mode()
                If Me.InvokeRequired = True Then
                    Dim deleg As New deleg_string_input_subroutine1(AddressOf UpdateStatusLabel)
                    Me.Invoke(deleg, "Reaction time: " & ((Now - start_time).TotalMilliseconds.ToString & " ms"))
                End If
                getting_current_temperature_zed_graph()
                Call timing_maintainence(GUI.delta_T_time, bool_LED_heating_time)
            End While
            If bgwrk_reference.CancellationPending Then
                e.Cancel = True
            End If
        Finally
            If bool_timed_temperature_possible = True Then resume_temperature_thread()
            continuous_measurement_triggered_by = Continuous_trigger.Off

            bool_LED_heating_time = False
        End Try

    End Sub

    ''' <summary>
    ''' Gets the series on the UI thread, then picks exactly one drawing routine. The first set flag
    ''' in the order Spline, MOA, Lagrange, SC30, SC30T wins, so with Spline and SC30 both set only
    ''' the spline plot is drawn. With none set, the reference is drawn without a curve fit.
    ''' </summary>
    Private Sub reference_plot_continuous_mode()
        If Me.InvokeRequired = True Then

            Dim deleg As New deleg_empty_function(AddressOf ZED_format_for_reference_measurement)

            Me.current_data_series = Me.Invoke(deleg)

        Else
            Me.current_data_series = ZED_format_for_reference_measurement()
        End If
        'display processing results
        If status_of_data_processing_tools.bool_Spline Then
            reference_plot_continuous_mode_with_spline()
        ElseIf status_of_data_processing_tools.bool_MOA Then
            reference_plot_continuous_mode_with_MOA()
        ElseIf status_of_data_processing_tools.bool_Lagrange Then
            reference_plot_continuous_mode_with_Lagrange()
        ElseIf status_of_data_processing_tools.bool_SC30 Then
            reference_plot_continuous_mode_with_SC30()
        ElseIf status_of_data_processing_tools.bool_SC30T Then
            reference_plot_continuous_mode_with_SC30T()
        Else
            reference_plot_continuous_mode_without_curve_fit()
        End If

    End Sub

#End Region

End Class
