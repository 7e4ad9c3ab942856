' Draws continuous-mode sample spectra on the ZedGraph chart, choosing the data source from three
' switches: simple versus extended mode, pixel versus wavelength x axis, and, in extended mode,
' merged versus divided view. Simple mode plots buffers of instance_common_spectrometer. Extended
' mode plots the UV-Vis and NIR instances together, either merged by data_binding_pixels or
' data_binding_wavelength into plot_data_X and plot_data_Y and drawn as one series, or passed side
' by side to the chart routines. The absorbance entry point first obtains current_data_series from
' ZED_format_for_sample_measurement, then routes to exactly one processing variant according to
' the first flag set in status_of_data_processing_tools. Every chart call goes through Me.Invoke
' when the caller is off the UI thread, so worker threads can call these routines directly.
Imports System.IO.Ports
Imports System.IO           'StreamWriter is in System.IO
Imports System.Management
Imports ZedGraph
Imports System.Math

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plots spline-smoothed transmission against the _filtered axis buffers, pairing each
    ''' transmission_output_with_spline array with the filtered axis of the same instrument. It
    ''' reads current_data_series but never assigns it, so the series must already be prepared
    ''' before this runs; in this file only sample_plot_continuous_mode_absorbance assigns it.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_transmission_with_spline()

        ' The mode flags are tested with If/ElseIf, so simple mode wins when both flags are set,
        ' and nothing is drawn when neither is.
        If bool_simple_mode = True Then
            If bool_x_axis_in_pixel = True Then

                ' Control.Invoke runs the delegate synchronously on the UI thread and blocks until
                ' it returns, so the calling thread resumes only after the chart has read these
                ' arrays.
                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    ' The object array must follow the delegate's parameter order: x values, y
                    ' values, then the series. Every single-series call in this file passes
                    ' current_data_series(0), the first element of the collection built by the
                    ' formatter.
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.transmission_output_with_spline, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.transmission_output_with_spline, current_data_series(0))
                End If

            ElseIf bool_x_axis_in_wavelength = True Then

                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.transmission_output_with_spline, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.transmission_output_with_spline, current_data_series(0))
                End If
            End If

        ElseIf bool_extended_mode = True Then
            ' Merged view combines both instruments into the shared plot_data_X and plot_data_Y
            ' fields before one series is drawn. If neither axis flag is set, the binding is
            ' skipped, and the draw below repeats whatever those fields held from the previous
            ' call.
            If dividedView = False Then
                If bool_x_axis_in_pixel = True Then
                    ' The pixel binding takes only the two y arrays, while the wavelength binding
                    ' below also takes each instrument's x buffer.
                    data_binding_pixels(instance_uv_vis_spectrometer.transmission_output_with_spline, instance_nir_spectrometer.transmission_output_with_spline)

                ElseIf bool_x_axis_in_wavelength = True Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.transmission_output_with_spline, instance_nir_spectrometer.transmission_output_with_spline)
                End If

                ' Drawing has to follow the binding step because it reads the fields that the
                ' binding has just filled.
                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    ' plot_data_X and plot_data_Y are form fields shared by every merged-view
                    ' branch in this file, so they hold the result of whichever binding ran last.
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else 'dividedView = true
                ' Divided view passes both instruments' x/y pairs to Zed_plot_data2 in one call,
                ' UV-Vis first and NIR second. It also passes an empty string and the whole
                ' current_data_series array rather than only its first element.
                If bool_x_axis_in_pixel = True Then
                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        ' Invoke matches this array to the delegate's parameters at runtime, not
                        ' at compile time, so a wrong count or order of arguments fails only when
                        ' this line executes.
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.transmission_output_with_spline, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.transmission_output_with_spline, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.transmission_output_with_spline, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.transmission_output_with_spline, "", current_data_series)
                    End If

                ElseIf bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.transmission_output_with_spline, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.transmission_output_with_spline, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.transmission_output_with_spline, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.transmission_output_with_spline, "", current_data_series)
                    End If
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Uses the same dispatch as the spline version but plots unprocessed data against the raw axis
    ''' buffers instead of the _filtered ones. The pixel axis is paired with
    ''' transmission_output_from_spectrometer, while the wavelength axis uses
    ''' transmission_output_from_spectrometer_restructured, so the y array changes with the axis
    ''' choice as well as the x array.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_transmission_without_curve_fit()

        If bool_simple_mode = True Then
            If bool_x_axis_in_pixel = True Then

                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.transmission_output_from_spectrometer, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.transmission_output_from_spectrometer, current_data_series(0))
                End If

            ElseIf bool_x_axis_in_wavelength = True Then

                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    ' The wavelength branch takes the _restructured output, matching the choice
                    ' made in the extended-mode wavelength branches further down.
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.transmission_output_from_spectrometer_restructured, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.transmission_output_from_spectrometer_restructured, current_data_series(0))
                End If
            End If

        ElseIf bool_extended_mode = True Then
            If dividedView = False Then
                If bool_x_axis_in_pixel = True Then
                    data_binding_pixels(instance_uv_vis_spectrometer.transmission_output_from_spectrometer, instance_nir_spectrometer.transmission_output_from_spectrometer)

                ElseIf bool_x_axis_in_wavelength = True Then
                    ' The wavelength binding receives the raw wavelength axes together with the
                    ' restructured outputs, mirroring the simple-mode pairing.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_from_spectrometer_restructured, instance_nir_spectrometer.transmission_output_from_spectrometer_restructured)
                End If

                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else 'dividedView = true
                If bool_x_axis_in_pixel = True Then
                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.transmission_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.transmission_output_from_spectrometer, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.transmission_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.transmission_output_from_spectrometer, "", current_data_series)
                    End If

                ElseIf bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.transmission_output_from_spectrometer_restructured, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.transmission_output_from_spectrometer_restructured, "", current_data_series)
                    End If
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Entry point for continuous-mode absorbance plots. It refreshes current_data_series first, so
    ''' whichever variant it calls draws into the newly formatted series, then hands off to exactly
    ''' one variant and returns.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_absorbance()

        ' ZED_format_for_sample_measurement takes no arguments and returns the series collection.
        ' Through Invoke, the return value comes back as Object and is stored in
        ' current_data_series.
        If Me.InvokeRequired = True Then
            Dim d As New deleg_empty_function(AddressOf Zed_graph_module.ZED_format_for_sample_measurement)
            current_data_series = Me.Invoke(d)
        Else
            current_data_series = Zed_graph_module.ZED_format_for_sample_measurement()
        End If


        ' The flags are checked in a fixed priority: Spline, MOA, Lagrange, SC30, then SC30T. Each
        ' match exits at once, so if both MOA and SC30 are set, only the MOA plot is drawn;
        ' reordering these blocks changes which processing wins.
        If status_of_data_processing_tools.bool_Spline = True Then
            sample_plot_continuous_mode_absorbance_with_spline()
            Exit Sub
        End If
        If status_of_data_processing_tools.bool_MOA = True Then
            sample_plot_continuous_mode_absorbance_with_MOA()
            Exit Sub
        End If
        If status_of_data_processing_tools.bool_Lagrange = True Then
            sample_plot_continuous_mode_absorbance_with_Lagrange()
            Exit Sub
        End If
        If status_of_data_processing_tools.bool_SC30 = True Then
            sample_plot_continuous_mode_absorbance_with_SC30()
            Exit Sub
        End If
        If status_of_data_processing_tools.bool_SC30T = True Then
            sample_plot_continuous_mode_absorbance_with_SC30T()
            Exit Sub
        End If

        ' Reached only when none of the five processing flags is set.
        sample_plot_continuous_mode_absorbance_without_curve_fit()

    End Sub
    ''' <summary>
    ''' Plots Lagrange-processed absorbance from y_axis_plot_temp_absorbance against the _filtered
    ''' pixel or wavelength axes. Simple and merged views follow the transmission pattern, but
    ''' divided view uses a different call shape.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_absorbance_with_Lagrange()

        If bool_simple_mode = True Then
            If bool_x_axis_in_pixel = True Then

                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                End If

            ElseIf bool_x_axis_in_wavelength = True Then

                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                End If
            End If

        ElseIf bool_extended_mode = True Then
            If dividedView = False Then
                If bool_x_axis_in_pixel = True Then
                    data_binding_pixels(instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, instance_nir_spectrometer.y_axis_plot_temp_absorbance)

                ElseIf bool_x_axis_in_wavelength = True Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, instance_nir_spectrometer.y_axis_plot_temp_absorbance)
                End If

                If Me.InvokeRequired = True Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else 'dividedView = true
                ' Divided view here makes two single-series Zed_plot_data calls, UV-Vis first and
                ' NIR second, each marshalled separately and each given current_data_series(0),
                ' rather than one Zed_plot_data2 call.
                If bool_x_axis_in_pixel = True Then
                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                    End If
                    ' InvokeRequired is checked again for the second call; because both calls run
                    ' on the same thread, the answer matches the first check.
                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                    End If

                ElseIf bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                    End If
                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_absorbance, current_data_series(0))
                    End If
                End If

            End If
        End If
        
    End Sub
    ''' <summary>
    ''' Plots SC30-processed absorbance only against wavelength. Every branch requires
    ''' bool_x_axis_in_pixel to be False and bool_x_axis_in_wavelength to be True, so with the pixel
    ''' axis selected this method draws nothing and leaves the chart as it was formatted. The x
    ''' values come from the raw x_axis_wavelength_buffer, not the filtered one.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_absorbance_with_SC30()

        If bool_simple_mode = True Then
            ' The outer False test alone does not ensure the wavelength flag is set, so the inner
            ' test is needed; if both axis flags are False, nothing is plotted.
            If bool_x_axis_in_pixel = False Then
                If bool_x_axis_in_wavelength = True Then

                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.absorbance_output_with_SC30, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.absorbance_output_with_SC30, current_data_series(0))
                    End If

                End If
            End If

        ElseIf bool_extended_mode = True Then
            If dividedView = False Then

                If bool_x_axis_in_pixel = False Then
                    If bool_x_axis_in_wavelength = True Then

                        ' Both instruments' raw wavelength axes and SC30 outputs are merged into
                        ' the shared plot_data fields.
                        data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30, instance_nir_spectrometer.absorbance_output_with_SC30)

                        ' This call draws plot_data_X and plot_data_Y, which the binding above
                        ' refreshes.
                        If Me.InvokeRequired = True Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                        End If
                    End If
                End If

            Else 'dividedView = true

                ' Divided view draws UV-Vis and then NIR with two separate single-series calls, as
                ' in the Lagrange variant.
                If bool_x_axis_in_pixel = False Then
                    If bool_x_axis_in_wavelength = True Then

                        If Me.InvokeRequired = True Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30, current_data_series(0))
                        End If


                        If Me.InvokeRequired = True Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.absorbance_output_with_SC30, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.absorbance_output_with_SC30, current_data_series(0))
                        End If

                    End If
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Uses the same wavelength-only gating as the SC30 variant. The x values come from
    ''' x_axis_wavelengthSC30T_buffer, a separate axis buffer paired with
    ''' absorbance_output_with_SC30T, so that output must stay aligned with this buffer rather than
    ''' with x_axis_wavelength_buffer.
    ''' </summary>
    Private Sub sample_plot_continuous_mode_absorbance_with_SC30T()

        If bool_simple_mode = True Then
            If bool_x_axis_in_pixel = False Then
                If bool_x_axis_in_wavelength = True Then

                    If Me.InvokeRequired = True Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.absorbance_output_with_SC30T, current_data_series(0)})

                    Else
                        Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.absorbance_output_with_SC30T, current_data_series(0))
                    End If

                End If
            End If

        ElseIf bool_extended_mode = True Then
            If dividedView = False Then

                If bool_x_axis_in_pixel = False Then
                    If bool_x_axis_in_wavelength = True Then

                        ' Merged view binds the SC30T-specific axes of both instruments, so
                        ' plot_data_X is built from those axes and not from the ordinary
                        ' wavelength buffers.
                        data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30T, instance_nir_spectrometer.absorbance_output_with_SC30T)

                        If Me.InvokeRequired = True Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                        End If
                    End If
                End If

            Else 'dividedView = true

                If bool_x_axis_in_pixel = False Then
                    If bool_x_axis_in_wavelength = True Then

                        ' Unlike the SC30 variant, divided view here uses one Zed_plot_data2 call
                        ' with both instruments and the full current_data_series array.
                        If Me.InvokeRequired = True Then
                            Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                            Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.absorbance_output_with_SC30T, "", current_data_series})
                        Else
                            Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.absorbance_output_with_SC30T, "", current_data_series)
                        End If


                    End If
                End If

            End If
        End If

    End Sub

End Class
