' Draws live absorbance and irradiance spectra, and fits a Gaussian to a series chosen from the MS
' chart. Spectra come from one spectrometer in simple mode or from a UV-Vis and NIR pair in
' extended mode. A background worker repeatedly measures, processes, waits and redraws, so every
' plotting routine checks InvokeRequired and moves the drawing onto the UI thread with Me.Invoke.
' In extended mode the two instruments are either merged into the shared plot_data_X and
' plot_data_Y arrays and drawn as one series, or drawn separately when dividedView is set. The
' plot routines read current_data_series, so it must be prepared before they run.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Logging
Imports Microsoft.VisualBasic.FileIO
Imports System.IO.IsolatedStorage
Imports System.IO.Ports
Imports System.Threading
Imports System.Math
Imports System.ComponentModel

Partial Public Class GUI

#Region "Declarations"
    Inherits System.Windows.Forms.Form

    '   with the uv-vis spectrometer
    '   with the nir spectrometer

#End Region

#Region "Continuous sampling: Irradiance and Absorbance"

#Region "continuous_sampling_absorbance"

    ''' <summary>
    ''' Plots y_axis_plot_temp_absorbance against either the pixel or the wavelength buffer,
    ''' choosing instrument and layout from the mode flags. In simple mode nothing is drawn if
    ''' neither axis flag is set.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_absorbance_with_MOA()

        ' Simple mode uses only instance_common_spectrometer, so X and Y always come from the same
        ' object.
        If bool_simple_mode Then

            If bool_x_axis_in_pixel = True Then
                ' Invoke is synchronous, so the calling thread waits until Zed_plot_data has
                ' finished on the UI thread before it goes on.
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                Else
                    Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                End If
            ElseIf bool_x_axis_in_wavelength = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                Else
                    Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                End If
            End If

        ElseIf bool_extended_mode Then
            ' Merged view: whichever axis branch runs fills plot_data_X and plot_data_Y, and the
            ' single plot call below draws them.
            If dividedView = False Then

                If bool_x_axis_in_pixel = True Then
                    ' No X buffer is handed over in the pixel branch, unlike the wavelength branch
                    ' below.
                    data_binding_pixels(instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, instance_nir_spectrometer.y_axis_plot_temp_absorbance)

                ElseIf bool_x_axis_in_wavelength = True Then

                    ' Both wavelength buffers are passed, giving data_binding_wavelength the
                    ' wavelengths of each instrument to splice the two series on.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, _
                                          instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, instance_nir_spectrometer.y_axis_plot_temp_absorbance)


                End If

                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If

            Else  'Dual plot
                ' Divided view: the UV-Vis curve and then the NIR curve are each passed to
                ' Zed_plot_data in turn, both with current_data_series(0).
                If bool_x_axis_in_pixel = True Then

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                    Else
                        Zed_plot_data(instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                    End If

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                    Else
                        Zed_plot_data(instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                    End If

                ElseIf bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                    Else
                        Zed_plot_data(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                    End If

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                    Else
                        Zed_plot_data(instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same layout choices as the variant above, but the Y data is absorbance_output_with_spline.
    ''' In this method it is always paired with the _filtered X buffers rather than the raw ones.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_absorbance_with_spline()
        If bool_simple_mode Then

            If bool_x_axis_in_pixel = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.absorbance_output_with_spline, current_data_series(0)})
                Else
                    Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.absorbance_output_with_spline, current_data_series(0))
                End If
            ElseIf bool_x_axis_in_wavelength = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.absorbance_output_with_spline, current_data_series(0)})
                Else
                    Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.absorbance_output_with_spline, current_data_series(0))
                End If
            End If

        ElseIf bool_extended_mode Then
            If dividedView = False Then

                If bool_x_axis_in_pixel = True Then
                    data_binding_pixels(instance_uv_vis_spectrometer.absorbance_output_with_spline, instance_nir_spectrometer.absorbance_output_with_spline)

                ElseIf bool_x_axis_in_wavelength = True Then

                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, _
                     instance_uv_vis_spectrometer.absorbance_output_with_spline, instance_nir_spectrometer.absorbance_output_with_spline)


                End If

                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If

            Else  'Dual plot

                ' Divided view hands both instruments to Zed_plot_data2 in a single call. It
                ' passes an empty string and the whole current_data_series array rather than its
                ' first element.
                If bool_x_axis_in_pixel = True Then

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.absorbance_output_with_spline, _
                                                   instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.absorbance_output_with_spline, "", current_data_series})
                    Else
                        Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.absorbance_output_with_spline, _
                                       instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.absorbance_output_with_spline, "", current_data_series)
                    End If

                ElseIf bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.absorbance_output_with_spline, _
                                                   instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.absorbance_output_with_spline, "", current_data_series})
                    Else
                        Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.absorbance_output_with_spline, _
                                       instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.absorbance_output_with_spline, "", current_data_series)
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Plots the unfitted absorbance. The pixel axis pairs x_axis_pixel_buffer with
    ''' absorbance_output_from_spectrometer, while the wavelength axis swaps in
    ''' absorbance_output_from_spectrometer_restructured. This pairing holds in every mode below, so
    ''' keep it when editing any branch.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_absorbance_without_curve_fit()

        If bool_simple_mode Then

            If bool_x_axis_in_pixel = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.absorbance_output_from_spectrometer, current_data_series(0)})
                Else
                    Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.absorbance_output_from_spectrometer, current_data_series(0))
                End If
            ElseIf bool_x_axis_in_wavelength = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.absorbance_output_from_spectrometer_restructured, current_data_series(0)})
                Else
                    Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.absorbance_output_from_spectrometer_restructured, current_data_series(0))
                End If
            End If

        ElseIf bool_extended_mode Then
            If dividedView = False Then

                If bool_x_axis_in_pixel = True Then
                    data_binding_pixels(instance_uv_vis_spectrometer.absorbance_output_from_spectrometer, instance_nir_spectrometer.absorbance_output_from_spectrometer)

                ElseIf bool_x_axis_in_wavelength = True Then

                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, _
                      instance_uv_vis_spectrometer.absorbance_output_from_spectrometer_restructured, instance_nir_spectrometer.absorbance_output_from_spectrometer_restructured)

                End If

                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If

            Else  'Dual plot

                If bool_x_axis_in_pixel = True Then

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.absorbance_output_from_spectrometer, _
                                                   instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.absorbance_output_from_spectrometer, "", current_data_series})
                    Else
                        Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.absorbance_output_from_spectrometer, _
                                       instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.absorbance_output_from_spectrometer, "", current_data_series)
                    End If

                ElseIf bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_from_spectrometer_restructured, _
                                                   instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.absorbance_output_from_spectrometer_restructured, "", current_data_series})
                    Else
                        Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_from_spectrometer_restructured, _
                                       instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.absorbance_output_from_spectrometer_restructured, "", current_data_series)
                    End If


                End If
            End If
        End If
    End Sub

#End Region

#Region "Irradiance"

    ''' <summary>
    ''' Runs on the bgwrk_irradiance worker thread. It pauses the temperature thread if allowed,
    ''' then loops through measure, process, wait, plot and report while continuous mode is on and
    ''' timing_maintainence keeps bool_LED_heating_time True. The Finally block restores the
    ''' temperature thread and clears the trigger and flag even when a step throws.
    ''' </summary>
    Private Sub irradiance_background_worker(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwrk_irradiance.DoWork

        Dim t_start As DateTime = Now

        'Actions to be done on start

        If bool_timed_temperature_possible Then
            ' Paused here and resumed only in the Finally block, so each pause is matched by a
            ' resume on every exit path.
            pause_temperature_thread()
        End If

        ' Cleared first so the loop can start only if timing_maintainence sets it to True after
        ' LED_heating_time. If it stays False, the While body never runs and only the cleanup in
        ' Finally happens.
        bool_LED_heating_time = False

        timing_maintainence(LED_heating_time, bool_LED_heating_time)
        Try
            ' Both conditions are checked before every pass, so clearing either flag ends the loop
            ' after the current pass.
            While bool_continuous_mode = True And bool_LED_heating_time = True

                ' Reset on every pass, so the reported reaction time covers one full cycle:
                ' measurement, processing, the wait and the redraw.
                t_start = Now

                If bool_simple_mode Then

                    ' Measurement and then processing run one after the other on the same
                    ' spectrometer object, with ComSC30T passed to processing.
                    instance_common_spectrometer.firmware_interface.light_measurement(instance_common_spectrometer)
                    irradiance_measurement_data_processing(instance_common_spectrometer, ComSC30T)

                ElseIf bool_extended_mode Then

                    ' Parallel.Invoke returns only after both actions finish. Both instruments
                    ' have therefore measured before either is processed, and both are processed
                    ' before plotting.
                    Parallel.Invoke(Sub() instance_uv_vis_spectrometer.firmware_interface.light_measurement(instance_uv_vis_spectrometer), _
                            Sub() instance_nir_spectrometer.firmware_interface.light_measurement(instance_nir_spectrometer))

                    ' Each instrument is processed together with its own object, VIS_SC30T for
                    ' UV-Vis and NIR_SC30T for NIR.
                    Parallel.Invoke(Sub() irradiance_measurement_data_processing(instance_uv_vis_spectrometer, VIS_SC30T), _
                                    Sub() irradiance_measurement_data_processing(instance_nir_spectrometer, NIR_SC30T))

                End If

                ' The wait comes before plotting, so it adds directly to the reaction time shown.
                ' For example, a continuouswaitTime of 100 with 40 ms of other work reports about
                ' 140 ms.
                Thread.Sleep(continuouswaitTime)


                irradiance_plot_continuous_mode()

                ' The status label is only updated when running off the UI thread; there is no
                ' direct branch for the UI thread.
                If Me.InvokeRequired Then
                    Dim d As New deleg_string_input_subroutine1(AddressOf UpdateStatusLabel)
                    Me.Invoke(d, New Object() {"Reaction time: " & (Now() - t_start).TotalMilliseconds.ToString & " ms"})
                End If

                getting_current_temperature_zed_graph()

                ' Decides whether another pass runs: the loop continues only while this call
                ' leaves bool_LED_heating_time True.
                timing_maintainence(delta_T_time, bool_LED_heating_time)

            End While

            If bgwrk_reference.CancellationPending Then
                e.Cancel = True
            End If

        Finally
            If bool_timed_temperature_possible Then
                resume_temperature_thread()
            End If

            ' Runs after a normal end or an exception alike, so the trigger is switched off
            ' whenever the worker leaves this method.
            continuous_measurement_triggered_by = Continuous_trigger.Off
            bool_LED_heating_time = False
        End Try

    End Sub

    ''' <summary>
    ''' The formatting call must come first. ZED_format_for_irradiance_measurement returns the
    ''' series array that the spline plot then draws into, and it is run through Invoke when off the
    ''' UI thread.
    ''' </summary>
    Private Sub irradiance_plot_continuous_mode()

        If Me.InvokeRequired Then
            Dim d As New deleg_empty_function(AddressOf ZED_format_for_irradiance_measurement)
            current_data_series = Me.Invoke(d)
        Else
            current_data_series = ZED_format_for_irradiance_measurement()
        End If

        irradiance_plot_continuous_mode_with_spline()

    End Sub

    ''' <summary>
    ''' Draws spline-fitted irradiance against irradiance_wavelength_buffer. In simple mode and in
    ''' divided view only the wavelength axis draws anything; with the pixel axis set, the chart is
    ''' left unchanged for this pass.
    ''' </summary>
    Private Sub irradiance_plot_continuous_mode_with_spline()

        If bool_simple_mode Then

            If Not bool_x_axis_in_pixel Then
                If bool_x_axis_in_wavelength Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_common_spectrometer.irradiance_wavelength_buffer, instance_common_spectrometer.irradiance_output_with_spline, current_data_series(0)})
                    Else
                        Zed_plot_data(instance_common_spectrometer.irradiance_wavelength_buffer, instance_common_spectrometer.irradiance_output_with_spline, current_data_series(0))
                    End If
                End If
            End If

        ElseIf bool_extended_mode Then
            If dividedView = False Then
                ' With the pixel axis set, no binding is done here, so the call below draws
                ' plot_data_X and plot_data_Y as they stand.
                If bool_x_axis_in_pixel Then
                    'Choose wavelength as X-axis because That is the only way to exploit the common data element and splice the two data series for the Same X-axis entries

                Else
                    If bool_x_axis_in_wavelength Then


                        data_binding_wavelength(instance_uv_vis_spectrometer.irradiance_wavelength_buffer, instance_nir_spectrometer.irradiance_wavelength_buffer, _
                                                instance_uv_vis_spectrometer.irradiance_output_with_spline, instance_nir_spectrometer.irradiance_output_with_spline)

                    End If
                End If

                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If

            Else

                ' Both instruments go to Zed_plot_data2 in one call with the whole
                ' current_data_series array.
                If bool_x_axis_in_wavelength Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.irradiance_wavelength_buffer, instance_uv_vis_spectrometer.irradiance_output_with_spline, _
                                                   instance_nir_spectrometer.irradiance_wavelength_buffer, instance_nir_spectrometer.irradiance_output_with_spline, "", current_data_series})
                    Else
                        Zed_plot_data2(instance_uv_vis_spectrometer.irradiance_wavelength_buffer, instance_uv_vis_spectrometer.irradiance_output_with_spline, _
                                       instance_nir_spectrometer.irradiance_wavelength_buffer, instance_nir_spectrometer.irradiance_output_with_spline, "", current_data_series)
                    End If
                End If

            End If
        End If

    End Sub

#End Region

#End Region


#Region "gauss analysis for ms chart"
    ''' <summary>
    ''' Lets the user pick one Chart1 series for the Gauss fit. The checklist is rebuilt from the
    ''' chart's current series names, all unchecked, and shown modally. Only when exactly one entry
    ''' is checked and the dialog returns OK are y_val and x_val filled and bool_perform_calc set
    ''' True. Otherwise all three arguments are left as they were, so callers should start
    ''' bool_perform_calc as False.
    ''' </summary>
    Private Sub show_curve_list_for_gauss(ByRef y_val() As Single, ByRef x_val() As Single, ByRef bool_perform_calc As Boolean)

        ' Cleared before filling so names from an earlier call do not build up.
        gauss_list_series.cb_graph_list.Items.Clear()
        For i = 0 To Chart1.Series.Count - 1
            gauss_list_series.cb_graph_list.Items.Add(Chart1.Series(i).Name, False)
        Next

        gauss_list_series.Text = ("Gauss - Select a series")

        gauss_list_series.uncheck_all_entries()
        ' ShowDialog blocks until the dialog closes, so the checked items and DialogResult tested
        ' below are final.
        gauss_list_series.ShowDialog()

        ' Two checked entries, or none, are treated like a cancel even when the dialog returns OK.
        If gauss_list_series.cb_graph_list.CheckedItems.Count = 1 And gauss_list_series.DialogResult = DialogResult.OK Then

            ' x_val is handed to populate_data_from_MSchart_for_math along with the checked item,
            ' and the Y values come back as its return value.
            y_val = gauss_list_series.populate_data_from_MSchart_for_math(gauss_list_series.cb_graph_list.CheckedItems(0), x_val)
            bool_perform_calc = True
        End If


    End Sub

    ''' <summary>
    ''' Fits a Gaussian to a1 with the native fmapp routine and converts the resulting width, area
    ''' and centre from sample-index units to the units of xvalues. It then overwrites a1 in place
    ''' with the fitted curve. a1 must not be empty, and xvalues must be at least as long as a1.
    ''' </summary>
    Private Sub call_gauss_dll(ByVal xvalues() As Single, ByRef a1() As Single, ByRef fwhm As Single, ByRef area As Single, _
                               ByRef subpixel As Single)

        ' n is the last index, not the count: for 5 samples n is 4 and lp below becomes 3.
        Dim n As Integer = a1.Length - 1
        Dim v As Single = a1(0)
        Dim ic As Single

        'find index with highest intensity
        For i = 0 To a1.Length - 1
            ' The strict comparison keeps the first maximum, and Array.IndexOf also returns the
            ' first match, so a tie gives the lowest index. For example, {1, 5, 5, 2} gives v = 5
            ' and ic = 1.
            If v < a1(i) Then
                v = a1(i)
            End If
        Next
        ic = Array.IndexOf(a1, v)

        ' ip, il and lp are fixed inputs to fmapp; ie, zp and yc are passed in but not read again
        ' in this method.
        Dim ip As Single = 1
        Dim il As Single = 0
        Dim lp As Single = n - 1

        Dim ie As Single = 0.0
        Dim zp As Single = 0.0
        Dim yc As Single = 0.0

        Try
            ' fmapp receives only the intensities, not xvalues, so the fwhm, area and subpixel it
            ' returns are in sample-index units and are rescaled below. Only DllNotFoundException
            ' is caught; after the message box the method carries on with the values those three
            ' had on entry.
            SafeNativeMethods.fmapp(a1(0), n, v, ic, ip, il, lp, fwhm, area, subpixel, ie, zp, yc)
        Catch ex1 As DllNotFoundException
            MsgBox("Gauss DLL not found", vbExclamation, module_name)
        End Try

        Dim p As Integer = 0
        Dim c() As Single = {}

        ' A first X value of 0 is taken as a pixel axis. Results are then rescaled only when the
        ' spacing between the first two points is below 1. For example, xvalues 0, 0.5, 1.0 gives
        ' le = 2 and a fwhm of 6 becomes 3, while a spacing of 1 or more leaves the values
        ' unchanged.
        If xvalues(0) = 0 Then
            'ignored if calibration is applied, because pixel spacing will be constant in wavelength
            Dim le As Single = 1 / (xvalues(1) - xvalues(0))

            If le > 1 Then
                'increase precision
                fwhm = fwhm / le
                area = area / le
                subpixel = subpixel / le
            End If
        Else
            ' Otherwise a straight line is fitted over all p points of xvalues. Its g and y0 are
            ' then used as slope and intercept that map a sample index onto the X axis.
            p = xvalues.Length
            Dim g As Single
            Dim y0 As Single

            special_function.linear_regression(c, xvalues, p, g, y0, False)

            ' The centre gets both slope and offset, but width and area get only the slope, since
            ' an offset does not change a width. For example, subpixel 10.5 with g 0.5 and y0 400
            ' gives 405.25, and a fwhm of 4 becomes 2.
            subpixel = subpixel * g + y0
            fwhm = fwhm * g
            area = area * g

        End If

        ' x as pixel or wavelength

        ' normalized gaussian:
        Dim A As Single = area / (fwhm * Math.Sqrt(PI / 2))


        ' A scales the curve exp(-2(x-c)^2/fwhm^2), whose integral is fwhm*sqrt(pi/2), so the
        ' drawn curve encloses exactly area; area 10 and fwhm 2 give A of about 3.99. The loop
        ' replaces every value of a1 with the fitted one, so the caller's array no longer holds
        ' the measured data.
        For j = 0 To a1.Length - 1
            a1(j) = A * Math.Exp(-2 * Math.Pow(xvalues(j) - subpixel, 2) / Math.Pow(fwhm, 2))
        Next


    End Sub

    ''' <summary>
    ''' When working in the MS chart, current_data_series is first replaced by the series returned
    ''' from mschart_format_for_gauss_measurement; otherwise the existing current_data_series(0) is
    ''' reused. The Single arrays are copied into Double arrays before plotting.
    ''' </summary>
    Private Sub plot_gauss_fit_on_MSchart(ByRef y_val() As Single, ByRef x_val() As Single)

        If bool_working_in_Mschart Then
            current_data_series = Mschart.mschart_format_for_gauss_measurement()
        End If

        Dim dataX() As Double, dataY() As Double
        For j = 0 To y_val.Length - 1
            ' ReDim Preserve grows both arrays by one element per pass and keeps what is already
            ' there. x_val needs at least as many entries as y_val, and an empty y_val leaves
            ' dataX and dataY as Nothing.
            ReDim Preserve dataX(j), dataY(j)
            dataX(j) = x_val(j)
            dataY(j) = y_val(j)
        Next
        plot(current_data_series(0), dataX, dataY)

    End Sub

#End Region

End Class
