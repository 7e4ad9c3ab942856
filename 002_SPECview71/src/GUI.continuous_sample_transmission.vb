' Runs continuous sample measurement on a background worker. Each cycle reads light from one
' spectrometer in simple mode, or from the UV-VIS and NIR spectrometers in parallel in extended
' mode. It then processes the readings, sleeps, draws transmission or absorbance on the ZedGraph
' chart, shows the cycle time and refreshes the temperature graph. The transmission dispatcher
' stores the series names in current_data_series before calling any curve-fit plot routine, and
' those routines read it, so that order must be kept. The transmission plot routines run on the
' worker thread and pass every chart call to the UI thread through Me.Invoke when InvokeRequired
' is true.
Imports ZedGraph
Imports System.Threading
Imports System.ComponentModel

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

#Region " Sample measurement in continuous mode "

    ''' <summary>
    ''' DoWork handler for bgwrk_sample, so it runs off the UI thread. The loop does not check
    ''' CancellationPending itself. It stops only when bool_continuous_mode or bool_LED_heating_time
    ''' becomes False at the top of a cycle, so a stop request waits for the current cycle,
    ''' including its sleep, to finish.
    ''' </summary>
    Private Sub sample_background_worker(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwrk_sample.DoWork

        ' Start time of the current cycle. It is given a value here so it is set before the loop,
        ' and it is overwritten at the start of every cycle.
        Dim delta_T As Date = Now

        ' The same flag guards the resume in the Finally block, so the pause and the resume stay
        ' paired as long as the flag does not change during the run.
        If bool_timed_temperature_possible Then
            pause_temperature_thread() 'pauses the temperature thread which conflicts with the command temperature thread.
        End If

        ' The loop condition needs this flag to be True. Clearing it first means the loop starts
        ' only if timing_maintainence sets it again after the LED heating time.
        bool_LED_heating_time = False
        timing_maintainence(LED_heating_time, bool_LED_heating_time)

        Try
            ' Both flags are read once per cycle. Clearing either one from elsewhere ends the loop
            ' after the cycle that is running, not in the middle of it.
            Do While bool_continuous_mode And bool_LED_heating_time

                ' The timestamp is taken before measuring, so the reported reaction time covers
                ' the measurement, processing, the sleep and plotting. For example, 120 ms of
                ' measuring, a 100 ms wait and 30 ms of plotting are reported as "Reaction time:
                ' 250 ms".
                delta_T = Now

                ' If neither mode flag is set, nothing is measured, but the cycle still sleeps,
                ' plots the existing buffers and updates the status and temperature.
                If bool_simple_mode Then
                    instance_common_spectrometer.firmware_interface.light_measurement(instance_common_spectrometer) 'returns y axis in analog counts
                    ' Processing uses the single common instance, so it reads the buffers that
                    ' light_measurement has just filled on that same object.
                    sample_measurement_data_processing(instance_common_spectrometer, ComSC30T)
                ElseIf bool_extended_mode Then

                    ' Both spectrometers measure at the same time, and Parallel.Invoke waits for both
                    ' before processing starts, so processing never sees half a reading. An exception
                    ' in either branch comes out of Parallel.Invoke and ends DoWork after the resume
                    ' and reset steps in the Finally block.
                    Parallel.Invoke(Sub()
                                        instance_uv_vis_spectrometer.firmware_interface.light_measurement(instance_uv_vis_spectrometer) 'returns y axis in analog counts
                                    End Sub, Sub()
                                                 instance_nir_spectrometer.firmware_interface.light_measurement(instance_nir_spectrometer) 'returns y axis in analog counts
                                             End Sub)
                    ' Processing begins only after the first Parallel.Invoke has returned, so
                    ' neither branch reads a buffer while its spectrometer is still being
                    ' measured. Each branch passes its own instance and its own SC30T argument.
                    Parallel.Invoke(Sub()
                                        sample_measurement_data_processing(instance_uv_vis_spectrometer, VIS_SC30T)
                                    End Sub, Sub()
                                                 sample_measurement_data_processing(instance_nir_spectrometer, NIR_SC30T)
                                             End Sub)

                End If

                Thread.Sleep(continuouswaitTime) 'if there is a delay in the termination of a program immediately when trying to close then ensure that this vairalbe is not too high.
                ' Transmission is checked first, so absorbance is drawn only when
                ' bool_transmission is False and bool_absorbance is True. If both are False,
                ' transmission is drawn.
                If bool_transmission Then
                    sample_plot_continuous_mode_transmission()
                ElseIf bool_absorbance Then
                    sample_plot_continuous_mode_absorbance()
                Else
                    sample_plot_continuous_mode_transmission()
                End If

                ' On the worker thread InvokeRequired is True once the form handle exists, so the
                ' label is updated on the UI thread. If it is False, no status text is written for
                ' this cycle.
                If Me.InvokeRequired Then
                    Dim d As New deleg_string_input_subroutine1(AddressOf event_handling_subroutine.UpdateStatusLabel)
                    Me.Invoke(d, New Object() {"Reaction time: " & (Now - delta_T).TotalMilliseconds.ToString & " ms"})
                End If

                ' The temperature graph is refreshed once per cycle, after the spectrum, so it
                ' updates at the same rate as the measurement loop.
                getting_current_temperature_zed_graph()
                ' Unlike the first call, this call passes delta_T_time. Its result in
                ' bool_LED_heating_time decides whether the next cycle runs.
                timing_maintainence(delta_T_time, bool_LED_heating_time)
            Loop

            ' This is reached only after the loop has ended. Setting e.Cancel makes the completed
            ' event report the run as cancelled rather than finished.
            If bgwrk_sample.CancellationPending Then
                e.Cancel = True
            End If
        Finally

            ' The Finally block runs on a normal exit and also when an exception leaves the loop,
            ' so the temperature thread is resumed in both cases.
            If bool_timed_temperature_possible Then
                resume_temperature_thread() 'resumes the temperature thread which conflicts with the command temperature thread.
            End If
            ' Resetting the trigger here means later code sees continuous mode as off, however the
            ' worker ended.
            continuous_measurement_triggered_by = Continuous_trigger.Off

            bool_transmission = True 'checks all the curve fit options for transmission and plot transmmission data without any curve fit
            bool_absorbance = False
            ' Leaving this False means a later run has to get it set again by timing_maintainence
            ' before its loop can start.
            bool_LED_heating_time = False
        End Try

    End Sub

#Region " transmission measurement "

    ''' <summary>
    ''' Gets the series name array on the UI thread, then calls exactly one curve-fit plot routine.
    ''' The tool flags are tested in the order Spline, MOA, Lagrange, SC30, SC30T, so the first flag
    ''' that is True wins. If none is set, the data is plotted without a curve fit.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_transmission()

        'The zed graph module plots the data and the y axis name on the graph
        If Me.InvokeRequired Then
            Dim d As New deleg_empty_function(AddressOf Zed_graph_module.ZED_format_for_sample_measurement)
            ' Invoke returns Object, so the result is cast back to a string array. It is kept in
            ' the shared field current_data_series, which the plot routines below read for their
            ' series names.
            current_data_series = DirectCast(Me.Invoke(d), String())
        Else
            current_data_series = Zed_graph_module.ZED_format_for_sample_measurement()
        End If

        If status_of_data_processing_tools.bool_Spline Then
            sample_plot_continuous_mode_transmission_with_spline()
        ElseIf status_of_data_processing_tools.bool_MOA Then
            sample_plot_continuous_mode_transmission_with_MOA()
        ElseIf status_of_data_processing_tools.bool_Lagrange Then
            sample_plot_continuous_mode_transmission_Lagrange()
        ElseIf status_of_data_processing_tools.bool_SC30 Then
            sample_plot_continuous_mode_transmission_SC30()
        ElseIf status_of_data_processing_tools.bool_SC30T Then
            sample_plot_continuous_mode_transmission_SC30T()
        Else
            sample_plot_continuous_mode_transmission_without_curve_fit()
        End If

    End Sub

    ''' <summary>
    ''' Plots the Lagrange result y_axis_plot_temp_transmission against the filtered x buffers.
    ''' Simple mode draws one curve. Extended mode either merges both spectrometers into plot_data_X
    ''' and plot_data_Y and draws one curve, or, in divided view, draws one curve for each
    ''' spectrometer.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_transmission_Lagrange()

        ' If neither x-axis flag is set in simple mode, nothing is drawn.
        If bool_simple_mode Then
            If bool_x_axis_in_pixel Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                End If
            ElseIf bool_x_axis_in_wavelength Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                End If
            End If
        ElseIf bool_extended_mode Then
            If Not dividedView Then
                If bool_x_axis_in_pixel Then
                    ' For a pixel axis, only the two y arrays go into the merge. The merged result
                    ' is read back from the fields plot_data_X and plot_data_Y just below.
                    data_binding_pixels(instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, instance_nir_spectrometer.y_axis_plot_temp_transmission)
                ElseIf bool_x_axis_in_wavelength Then
                    ' For a wavelength axis, both filtered wavelength arrays go into the merge
                    ' together with the y arrays, and the result lands in plot_data_X and
                    ' plot_data_Y.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, instance_nir_spectrometer.y_axis_plot_temp_transmission)
                End If
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else
                ' In divided view, each spectrometer is drawn with its own x array, in two
                ' separate calls. Both calls use current_data_series(0) as the series name.
                If bool_x_axis_in_pixel Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                    End If
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                    End If
                ElseIf bool_x_axis_in_wavelength Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                    End If
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Plots the SC30 transmission output against the wavelength buffer that has no filter suffix.
    ''' Curves are drawn only when the wavelength axis is selected and the pixel axis is not. In
    ''' simple mode, the pixel axis leaves the chart without a new curve.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_transmission_SC30()

        If bool_simple_mode Then
            ' Both conditions must hold: the pixel flag must be off and the wavelength flag must
            ' be on.
            If Not bool_x_axis_in_pixel Then
                If bool_x_axis_in_wavelength Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.transmission_output_with_SC30, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.transmission_output_with_SC30, current_data_series(0))
                    End If
                End If
            End If
        ElseIf bool_extended_mode Then
            ' plot_data_X and plot_data_Y are bound and drawn only on a wavelength axis. With the
            ' pixel axis nothing is drawn.
            If Not dividedView Then
                If Not bool_x_axis_in_pixel Then
                    If bool_x_axis_in_wavelength Then
                        data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30, instance_nir_spectrometer.transmission_output_with_SC30)
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                        End If
                    End If
                End If
            Else
                ' In divided view, the UV-VIS and NIR SC30 outputs are drawn as two curves, each
                ' with its own wavelength buffer.
                If Not bool_x_axis_in_pixel Then
                    If bool_x_axis_in_wavelength Then
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30, current_data_series(0))
                        End If
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.transmission_output_with_SC30, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.transmission_output_with_SC30, current_data_series(0))
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Plots the SC30T transmission output against x_axis_wavelengthSC30T_buffer, a separate set of
    ''' wavelength arrays from the one the other routines use. As with SC30, only a wavelength axis
    ''' produces a curve.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_transmission_SC30T()

        If bool_simple_mode Then
            If Not bool_x_axis_in_pixel Then
                If bool_x_axis_in_wavelength Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.transmission_output_with_SC30T, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.transmission_output_with_SC30T, current_data_series(0))
                    End If
                End If
            End If
        ElseIf bool_extended_mode Then
            If Not dividedView Then
                If Not bool_x_axis_in_pixel Then
                    If bool_x_axis_in_wavelength Then
                        ' The merge gets the SC30T wavelength arrays, so the combined curve uses
                        ' the same x values that SC30T processing produced for each spectrometer.
                        data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30T, instance_nir_spectrometer.transmission_output_with_SC30T)
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                        End If
                    End If
                End If
            Else
                ' Divided view here draws both spectrometers in a single Zed_plot_data2 call, not
                ' in two Zed_plot_data calls.
                If Not bool_x_axis_in_pixel Then
                    If bool_x_axis_in_wavelength Then
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                            ' Unlike the other routines, this passes the whole current_data_series
                            ' array rather than element 0, together with an empty string argument.
                            Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.transmission_output_with_SC30T, "", current_data_series})
                        Else
                            Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.transmission_output_with_SC30T, "", current_data_series)
                        End If
                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Same branching as the Lagrange routine. It also plots y_axis_plot_temp_transmission, but
    ''' against the unfiltered buffers x_axis_pixel_buffer and x_axis_wavelength_buffer.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_transmission_with_MOA()

        If bool_simple_mode Then
            If bool_x_axis_in_pixel Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                End If
            ElseIf bool_x_axis_in_wavelength Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                End If
            End If

        ElseIf bool_extended_mode Then
            If Not dividedView Then
                If bool_x_axis_in_pixel Then
                    ' For a pixel axis, only the y arrays go into the merge, and the result is
                    ' read from plot_data_X and plot_data_Y below.
                    data_binding_pixels(instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, instance_nir_spectrometer.y_axis_plot_temp_transmission)
                ElseIf bool_x_axis_in_wavelength Then
                    ' For a wavelength axis, the unfiltered wavelength buffers of both
                    ' spectrometers are merged with the y arrays.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, instance_nir_spectrometer.y_axis_plot_temp_transmission)
                End If
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else
                ' In divided view, each spectrometer gets its own Zed_plot_data call, and both
                ' calls use the series name current_data_series(0).
                If bool_x_axis_in_pixel Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                    End If
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                    End If
                ElseIf bool_x_axis_in_wavelength Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                    End If
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp_transmission, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp_transmission, current_data_series(0))
                    End If
                End If

            End If
        End If

    End Sub

#End Region




#End Region

End Class
