' Handles three kinds of measurement on the main form: it plots absorbance results, runs and
' processes irradiance measurements, and runs dark-based noise measurements. Simple mode works on
' instance_common_spectrometer, and extended mode works on the UV/VIS and NIR instances. Each
' measurement routine first pauses the temperature thread. It then starts acquisition on
' thread_measurement while the UI thread steps the progress bar and prepares current_data_series.
' After joining that thread, it processes the data, plots it and resumes the temperature thread.
' Irradiance processing subtracts dark from light, applies the gains, optionally runs the SC30T
' and SC30 steps, fits a spline and applies calibration.
Imports System.Threading


Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    '****************************************************
    '****************************************************
    '   Variables


    '****************************************************
    '****************************************************
    ' General device handling functions
    '****************************************************
    '****************************************************


    '****************************************************
    '****************************************************
    ' Absorbance measurement functions
    '****************************************************
    '****************************************************

    '****************************************************
    '   Specifies the abosrbance absorbance_measurement_plotting_function with the SC30T option (x-axis in wavelength and SC30T)

    Private Sub absorbance_measurement_plotting_with_SC30(ByRef series_name() As String)

        ' In pixel mode nothing is plotted: a message is shown and the routine returns. If neither
        ' axis flag is set, the routine does nothing at all.
        If bool_x_axis_in_wavelength Then
            If bool_simple_mode Then
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.absorbance_output_with_SC30)
            ElseIf bool_extended_mode Then

                ' Without divided view, both devices are merged into one series; plot then reads
                ' plot_data_X and plot_data_Y, so the binding call must come first. With divided
                ' view, plot2 draws the two devices from their own buffers.
                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30, instance_nir_spectrometer.absorbance_output_with_SC30)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.absorbance_output_with_SC30)
                End If

            End If
        ElseIf bool_x_axis_in_pixel Then
            MsgBox("No plotting in pixel of SC30T possible!", MsgBoxStyle.Information, "specview 7.2")
            Exit Sub
        End If
    End Sub

    '****************************************************
    '   Specifies the abosrbance absorbance_measurement_plotting_function with the MOA option

    Private Sub absorbance_measurement_plotting_with_MOA(ByRef series_name() As String)

        If bool_simple_mode Then
            ' The same temporary absorbance array is paired with both the pixel x-axis and the
            ' wavelength x-axis, and the plotting routine receives the flag True.
            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp_absorbance, instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp_absorbance, True)
        ElseIf bool_extended_mode Then
            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp_absorbance, instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp_absorbance, True)
        End If

    End Sub

    '****************************************************
    '   Specifies the abosrbance absorbance_measurement_plotting_function with the spline curve fit option

    Private Sub absorbance_measurement_plotting_with_spline(ByRef series_name() As String)

        If bool_simple_mode Then
            ' Spline results are paired with the filtered x buffers, not the full ones, so both
            ' arrays of each pair have matching lengths only if the spline was computed on the
            ' filtered axis.
            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.absorbance_output_with_spline, instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.absorbance_output_with_spline, True)
        ElseIf bool_extended_mode Then
            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.absorbance_output_with_spline, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.absorbance_output_with_spline, instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.absorbance_output_with_spline, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.absorbance_output_with_spline, True)
        End If

    End Sub

    '****************************************************
    '   Specifies the abosrbance absorbance_measurement_plotting_function without any curve fit

    Private Sub absorbance_measurement_plotting_without_any_curve_fit(ByRef series_name() As String)

        If bool_x_axis_in_wavelength Then

            If bool_simple_mode Then
                ' Wavelength mode plots the restructured absorbance array, while the pixel branch
                ' below plots the unrestructured one.
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.absorbance_output_from_spectrometer_restructured)
            ElseIf bool_extended_mode Then

                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_from_spectrometer_restructured, instance_nir_spectrometer.absorbance_output_from_spectrometer_restructured)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.absorbance_output_from_spectrometer_restructured)
                End If

            End If


        ElseIf bool_x_axis_in_pixel Then

            If bool_simple_mode Then
                plot(series_name(0), instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.absorbance_output_from_spectrometer)
            ElseIf bool_extended_mode Then

                If dividedView = False Then
                    ' Pixel binding takes only the two y arrays; the merged x values come back
                    ' through plot_data_X.
                    data_binding_pixels(instance_uv_vis_spectrometer.absorbance_output_from_spectrometer, instance_nir_spectrometer.absorbance_output_from_spectrometer)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.absorbance_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.absorbance_output_from_spectrometer)
                End If

            End If


        End If
    End Sub

    '****************************************************
    '****************************************************
    ' Irradiance measurement functions
    '****************************************************
    '****************************************************


    '****************************************************
    '   Execute irradiance measurement for a standard view submenu selection

    Private Sub execute_irradiance_measurement()

        ' Clears the received-byte display; the value is set again after acquisition.
        total_bytes_result_update("")

        ' The temperature thread stays paused for the whole measurement. It is resumed at the end
        ' and on the extended-mode error exit.
        If bool_timed_temperature_possible Then
            pause_temperature_thread()
        End If

        If bool_simple_mode Then              '#### SIMPLE MODE ####
            Refresh_pgb()
            pgb_step1()

            ' Acquisition runs on a worker thread so the UI thread can advance the progress bar
            ' and build the chart series meanwhile. The Join further down guarantees the light
            ' data is complete before processing starts.
            thread_measurement = New Thread(Sub() instance_common_spectrometer.firmware_interface.light_measurement(instance_common_spectrometer))
            thread_measurement.Start()

            pgb_step2()

            If bool_working_in_Mschart Then
                ' current_data_series is rebuilt only when working in MSChart; otherwise the
                ' earlier value is reused for plotting and for the datatable row.
                current_data_series = mschart_format_for_irradiance_measurement()
            End If

            thread_measurement.Join()
            pgb_step3()

            ' Simple mode passes the ComSC30T wrapper; extended mode uses VIS_SC30T and NIR_SC30T
            ' instead.
            irradiance_measurement_data_processing(instance_common_spectrometer, ComSC30T)

            total_bytes_result_update(instance_common_spectrometer.hardware_interface.total_bytes_received.ToString)

        ElseIf bool_extended_mode Then               '#### EXTENDED MODE ####

            Refresh_pgb()
            pgb_step1()

            ' Parallel.Invoke returns only when both device measurements have finished. Joining
            ' thread_measurement therefore waits for both spectrometers.
            thread_measurement = New Thread(Sub() Parallel.Invoke(Sub() instance_uv_vis_spectrometer.firmware_interface.light_measurement(instance_uv_vis_spectrometer), Sub() instance_nir_spectrometer.firmware_interface.light_measurement(instance_nir_spectrometer)))
            thread_measurement.Start()

            pgb_step2()

            If bool_working_in_Mschart Then
                current_data_series = mschart_format_for_irradiance_measurement()
            End If

            thread_measurement.Join()

            pgb_step3()

            Try
                ' Parallel.Invoke gathers any exception from either device into one
                ' AggregateException. It is caught here, the error is shown, and the routine ends
                ' without plotting or logging.
                Parallel.Invoke(Sub() irradiance_measurement_data_processing(instance_uv_vis_spectrometer, VIS_SC30T), Sub() irradiance_measurement_data_processing(instance_nir_spectrometer, NIR_SC30T))
            Catch ex As Exception
                ' GetBaseException returns the innermost exception, so the message of the failing
                ' device call is shown rather than the generic aggregate text.
                MsgBox(ex.GetBaseException().Message)
                If bool_timed_temperature_possible Then
                    resume_temperature_thread()
                End If
                Exit Sub
            End Try

            ' The byte count shown is the sum of the two device counters.
            total_bytes_result_update((instance_uv_vis_spectrometer.hardware_interface.total_bytes_received + instance_nir_spectrometer.hardware_interface.total_bytes_received).ToString)

        End If

        pgb_step4()

        ' Plotting and the datatable append both use the series prepared before the Join.
        irradiance_measurement_plotting(current_data_series)

        ' >>> APPEND parameters_to_excel_table <<<
        append_parameters_to_datatable(bool_simple_mode, current_data_series, status_of_data_processing_tools)

        If bool_timed_temperature_possible Then
            resume_temperature_thread()
        End If

    End Sub

    '****************************************************
    ' This subroutine controls the execution of data processing steps

    Private Sub irradiance_measurement_data_processing(ByRef spectrometer_instance As spectrometer_communication, ByRef mySC30TWrap As SC30TWrapper)

        ' Gains become one divisor applied further down. For example, high digital gain (5) with
        ' analog gain 2 divides every count by 10, so 1000 counts become 100.
        Dim digital_gain_factor As Double = 0
        Dim analog_gain_factor As Double = 0

        If spectrometer_instance.high_digital_gain = True Then
            digital_gain_factor = 5
        ElseIf spectrometer_instance.low_digital_gain = True Then
            digital_gain_factor = 1
        End If

        analog_gain_factor = Convert.ToDouble(spectrometer_instance.analog_gain)

        ' Positive determination of irradiance
        For i = 0 To spectrometer_instance.dark_output_from_spectrometer.Length - 1
            ' ReDim Preserve grows the result one element per iteration, so the irradiance array
            ' ends with the length of the dark array. The light array must be at least that long,
            ' or indexing fails.
            ReDim Preserve spectrometer_instance.irradiance_output_from_spectrometer(i)
            spectrometer_instance.irradiance_output_from_spectrometer(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)
        Next

        ' Defective pixel interpolation runs only when the electronic type string contains "BIM",
        ' and it acts on the raw difference before any restructuring or scaling.
        If spectrometer_instance.general_properties._electronic_type_and_version.Contains("BIM") Then
            NIR_defective_pixel_interpolation(spectrometer_instance, spectrometer_instance.irradiance_output_from_spectrometer)
        End If


        ' Restructuring UV/VIS array for data processing (SC30, spline curve fit, MOA)!
        If bool_x_axis_in_wavelength = True Then
            ' Restructuring happens before the gain division below, and that division touches only
            ' irradiance_output_from_spectrometer. Any path reading the restructured array (SC30,
            ' and the spline when SC30 is off) therefore sees values not divided by the gains.
            restructure_measurement_array_for_wavelength_mode(spectrometer_instance, spectrometer_instance.irradiance_output_from_spectrometer, spectrometer_instance.irradiance_output_from_spectrometer_restructured)
        End If

        ' Gain facor settings
        For j = 0 To spectrometer_instance.irradiance_output_from_spectrometer.Length - 1
            ' Each element is divided by the combined digital times analog gain. For example, a
            ' difference of 500 with gains 1 and 5 becomes 100.
            spectrometer_instance.irradiance_output_from_spectrometer(j) = spectrometer_instance.irradiance_output_from_spectrometer(j) / (digital_gain_factor * analog_gain_factor)
        Next


        ' --------------- SC30T processing ----------------------------------------------------------------------

        ' Calculation takes place: Divided View state is checked in sc30T_calculation!!
        If status_of_data_processing_tools.bool_SC30T = True AndAlso bool_x_axis_in_wavelength = True Then
            ' SC30T needs wavelength mode and the SC30T tool enabled, and it receives the
            ' gain-normalized raw array together with this device's wrapper.
            spectrometer_instance.irradiance_output_with_SC30T = sc30T_calculation(mySC30TWrap, spectrometer_instance, spectrometer_instance.irradiance_output_from_spectrometer, True, sc30T_alpha2, SC30TSet.Default.DoFactorize, "Irradiance")
        End If


        '--------------- SC30 processing ----------------------------------------------------------------------

        If bool_x_axis_in_wavelength = True And status_of_data_processing_tools.bool_SC30 = True Then
            ' SC30 works on the restructured array with the device's SC30 dataset and the shared
            ' correction factor, column width and iteration settings.
            spectrometer_instance.irradiance_output_with_SC30 = sc30_calculation(spectrometer_instance.irradiance_output_from_spectrometer_restructured, spectrometer_instance.SC30_dataset, sc30_dia_corr_factor, sc30_dia_col_width, sc30_dia_iteration)
        End If

        '---------------- Spline curve fitting ------------------------------------------------------------------

        If bool_x_axis_in_wavelength = True Then


            ' temp_value records that the spline flag was forced on, so the user's setting is
            ' restored afterwards. In effect a spline is always computed in wavelength mode,
            ' whatever the checkbox says.
            Dim temp_value As Boolean = False
            'If not done by default, enable spline temporarily for the calculation
            If status_of_data_processing_tools.bool_Spline = False Then

                status_of_data_processing_tools.bool_Spline = True
                temp_value = True
            End If

            ' With SC30 enabled, the spline is fitted to the SC30 output; otherwise it is fitted
            ' to the restructured data. Both results are resampled onto
            ' irradiance_wavelength_buffer, which later serves as the plot's x-axis.
            If status_of_data_processing_tools.bool_SC30 = True And status_of_data_processing_tools.bool_Spline = True Then
                spectrometer_instance.irradiance_output_with_spline = new_spline_interpolation(spectrometer_instance.x_axis_wavelength_buffer, spectrometer_instance.irradiance_output_with_SC30, spectrometer_instance.irradiance_wavelength_buffer)
            ElseIf status_of_data_processing_tools.bool_Spline = True Then
                spectrometer_instance.irradiance_output_with_spline = new_spline_interpolation(spectrometer_instance.x_axis_wavelength_buffer, spectrometer_instance.irradiance_output_from_spectrometer_restructured, spectrometer_instance.irradiance_wavelength_buffer)
            End If

            If temp_value = True Then
                status_of_data_processing_tools.bool_Spline = False
            End If

        End If

        ' Calibration is applied only in wavelength mode and when the spline result and the
        ' calibration buffer have the same length. Otherwise the spline values stay uncalibrated.
        If bool_x_axis_in_wavelength = True AndAlso spectrometer_instance.irradiance_output_with_spline.Length = spectrometer_instance.irradiance_calibration_buffer.Length Then

            ' Each value is divided by calibration times integration time times 0.01, then
            ' multiplied by 10000. For example, spline 50, calibration 2 and integration time 100
            ' give 50 / 2 = 25, and 25 × 10000 = 250000.
            For i = 0 To spectrometer_instance.irradiance_output_with_spline.Length - 1
                'Division by integration time
                spectrometer_instance.irradiance_output_with_spline(i) = spectrometer_instance.irradiance_output_with_spline(i) / (spectrometer_instance.irradiance_calibration_buffer(i) * spectrometer_instance.integration_time * (10 ^ -2))
                spectrometer_instance.irradiance_output_with_spline(i) *= 10000
            Next

        End If

    End Sub

    '****************************************************
    ' Specifies the irradiance Plotting Function

    Private Sub irradiance_measurement_plotting(ByRef series_name() As String)

        ' Irradiance is always plotted through the spline path, whichever processing tools are
        ' enabled.
        irradiance_measurement_plotting_with_spline(series_name)

    End Sub

    '****************************************************
    ' Specifies the irradiance Plotting Function with the spline curve fit option

    Private Sub irradiance_measurement_plotting_with_spline(ByRef series_name() As String)

        If bool_x_axis_in_wavelength Then

            If bool_simple_mode Then
                ' The x-axis is irradiance_wavelength_buffer, the grid the spline was resampled
                ' onto, so x and y lengths agree.
                plot(series_name(0), instance_common_spectrometer.irradiance_wavelength_buffer, instance_common_spectrometer.irradiance_output_with_spline)
            ElseIf bool_extended_mode Then

                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.irradiance_wavelength_buffer, instance_nir_spectrometer.irradiance_wavelength_buffer, instance_uv_vis_spectrometer.irradiance_output_with_spline, instance_nir_spectrometer.irradiance_output_with_spline)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.irradiance_wavelength_buffer, instance_uv_vis_spectrometer.irradiance_output_with_spline, instance_nir_spectrometer.irradiance_wavelength_buffer, instance_nir_spectrometer.irradiance_output_with_spline)
                End If

            End If

        ElseIf bool_x_axis_in_pixel Then

            'No plotting in pixel of irradiance possible!

        End If

    End Sub

    '****************************************************
    '****************************************************
    ' Noise measurement functions
    '****************************************************
    '****************************************************


    '****************************************************
    '   Execute ripple measurement

    Private Sub execute_noise_measurement(ByVal nir_noise As Boolean)

        ' A noise measurement acquires dark spectra. In extended mode only one device is measured,
        ' chosen by nir_noise.
        total_bytes_result_update("")

        If bool_timed_temperature_possible Then
            pause_temperature_thread()

        End If

        If bool_simple_mode Then

            Refresh_pgb()

            pgb_step1()
            ' The BASkit path runs two dark_measurement12 calls, with arguments 1 and 2, strictly
            ' one after the other, each joined at once. Acquisition is therefore finished before
            ' pgb_step2, and the later Join on thread_measurement returns immediately.
            If isBASkit Then
                thread_measurement = New Thread(Sub() instance_common_spectrometer.firmware_interface.dark_measurement12(instance_common_spectrometer, 1, baskit_integratTime_blue))
                thread_measurement.Start()
                thread_measurement.Join()
                Dim t1 As New Thread(Sub() instance_common_spectrometer.firmware_interface.dark_measurement12(instance_common_spectrometer, 2, baskit_integratTime_blue))
                t1.Start()
                t1.Join()
            Else
                ' On the normal path the dark measurement overlaps the progress-bar step and chart
                ' formatting until the Join below.
                thread_measurement = New Thread(Sub() instance_common_spectrometer.firmware_interface.dark_measurement(instance_common_spectrometer))
                thread_measurement.Start()
            End If
            pgb_step2()

            If bool_working_in_Mschart Then
                current_data_series = mschart_format_for_dark_measurement()
            End If

            thread_measurement.Join()
            pgb_step3()
            ' Processing runs only after the Join, so the dark buffers are complete.
            dark_measurement_data_processing(instance_common_spectrometer)

            total_bytes_result_update(instance_common_spectrometer.hardware_interface.total_bytes_received.ToString)


        ElseIf bool_extended_mode Then                                                      'Acquisition in Extended Mode

            Refresh_pgb()

            pgb_step1()

            ' nir_noise selects the NIR instance; otherwise the UV/VIS instance is measured, and
            ' the same choice drives processing and the byte count below.
            If nir_noise = True Then
                thread_measurement = New Thread(Sub() instance_nir_spectrometer.firmware_interface.dark_measurement(instance_nir_spectrometer))
                thread_measurement.Start()
            Else
                thread_measurement = New Thread(Sub() instance_uv_vis_spectrometer.firmware_interface.dark_measurement(instance_uv_vis_spectrometer))
                thread_measurement.Start()
            End If

            pgb_step2()

            If bool_working_in_Mschart Then
                current_data_series = mschart_format_for_dark_measurement()
            End If

            thread_measurement.Join()

            pgb_step3()

            If nir_noise = True Then
                dark_measurement_data_processing(instance_nir_spectrometer)
                total_bytes_result_update(instance_nir_spectrometer.hardware_interface.total_bytes_received.ToString)
            Else

                dark_measurement_data_processing(instance_uv_vis_spectrometer)
                total_bytes_result_update(instance_uv_vis_spectrometer.hardware_interface.total_bytes_received.ToString)

            End If

        End If

        pgb_step4()

        ' nir_noise is passed on so plotting uses the same device that was measured.
        during_noise_measurement_plotting(current_data_series, nir_noise)

        If bool_timed_temperature_possible Then
            resume_temperature_thread()

        End If

    End Sub

    '****************************************************
    ' This subroutine is related to the GUI update of the noise results

    Private Sub update_noise_results(ByVal snr_or_sd As Boolean, ByVal i As Integer)

        ' With snr_or_sd False, lb_order1 shows ripple and lb_order2 shows rms noise; with True,
        ' lb_order2 shows SNR and lb_order1 is cleared. The tooltip on lb_order1 is not changed in
        ' the SNR case.
        If snr_or_sd = False Then

            ToolTip1.SetToolTip(lb_order1, "Ripple = Final value (Min/Max)")
            ToolTip1.SetToolTip(lb_order2, "Noise = Final value (Min/Max)")

            ' Final values use two decimals and min/max use one; an rms of 3.456 with min 2.04 and
            ' max 4.96 displays as "3.46  (2.0 / 5.0)".
            lb_order2.Text = "Noise [ rms ] = " & String.Format("{0:F2}", Noise.rms) & Space(2) & "(" & String.Format("{0:F1}", Noise.rms_min) & " / " & String.Format("{0:F1}", Noise.rms_max) & ")"
            lb_order1.Text = "Ripple [ rms ] = " & String.Format("{0:F2}", Noise.ripple_mean) & Space(2) & "(" & String.Format("{0:F1}", Noise.ripple_min) & " / " & String.Format("{0:F1}", Noise.ripple_max) & ")"

        Else

            ToolTip1.SetToolTip(lb_order2, "SNR = Final value (Min/Max)")
            lb_order2.Text = "SNR [ rms ] = " & String.Format("{0:F2}", Noise.snr_rms) & Space(2) & "(" & String.Format("{0:F1}", Noise.snr_rms_min) & " / " & String.Format("{0:F1}", Noise.snr_rms_max) & ")"

            lb_order1.Text = ""

        End If

        ' i is shown unchanged as the count of results so far.
        lb_noise2.Text = "Count = " & i.ToString
        ' Control.Update forces an immediate repaint, so the labels refresh even while the UI
        ' thread is busy and not handling paint messages.
        lb_noise2.Update()

        lb_order2.Update()
        lb_order1.Update()

    End Sub

End Class
