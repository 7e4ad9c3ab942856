' Draws the reference spectrum on the Zed graph during continuous acquisition, with one routine
' for each curve-fit option. Each routine reads shared form flags. bool_simple_mode or
' bool_extended_mode chooses between one spectrometer and the UV-VIS plus NIR pair, dividedView
' chooses one merged curve or two separate curves, and the axis flags choose pixel or wavelength x
' data. In merged extended view a data_binding call runs first and plot_data_X and plot_data_Y are
' drawn after it, so those shared fields must be refreshed before drawing. Every drawing call goes
' through Me.Invoke when the caller is not on the form's thread.
Imports System.Threading
Imports System.IO.Ports
Imports System.Management

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    ' for UV VIS dual mode in EXTENDED settings

    ' references to instances of spectrometers for both simple and extended modes

#Region "Procedures to plot curve in Zed graph"
    ''' <summary>
    ''' Draws y_axis_plot_temp against the filtered x buffers, not a fit-specific output array. The
    ''' MOA routine draws the same y array against the unfiltered buffers, so changing the x buffer
    ''' here affects only this fit's curve.
    ''' </summary>
    Private Sub reference_plot_continuous_mode_with_Lagrange()


        ' Simple mode is tested first, so if both mode flags were true the single-spectrometer
        ' branch would run and the extended branch would be skipped. If neither flag is true,
        ' nothing is drawn.
        If bool_simple_mode = True Then
            ' Pixel is checked before wavelength. With both axis flags false, neither inner branch
            ' runs and this call draws nothing.
            If bool_x_axis_in_pixel = True Then
                ' Me.Invoke runs the delegate on the form's thread and blocks until it returns, so
                ' the buffers are read while the calling thread waits. The else branch makes the
                ' same call directly when already on the form's thread.
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    ' The object array must follow the parameter order of deleg_zed_plot_data: x
                    ' array, y array, then one series entry. Single-curve calls pass only element
                    ' 0 of current_data_series.
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp, current_data_series(0))
                End If

            ElseIf bool_x_axis_in_wavelength = True Then
                ' Same pattern as the pixel branch, with the filtered wavelength buffer as x.
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp, current_data_series(0))
                End If
            End If
        ElseIf bool_extended_mode = True Then

            ' With dividedView false, the UV-VIS and NIR data are merged into one curve. With it
            ' true, each instrument keeps its own curve through Zed_plot_data2.
            If dividedView = False Then

                If bool_x_axis_in_pixel = True Then
                    ' On the pixel axis only the two y arrays are passed, whereas the wavelength
                    ' binding below also takes both x buffers.
                    data_binding_pixels(instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.y_axis_plot_temp)
                ElseIf bool_x_axis_in_wavelength = True Then
                    ' Argument order is UV-VIS x, NIR x, UV-VIS y, NIR y, and every binding call
                    ' in this file keeps that order. Swapping positions would hand one
                    ' instrument's axis to the other's intensities.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.y_axis_plot_temp)
                End If

                ' The binding above must come before this draw, because plot_data_X and
                ' plot_data_Y are what get drawn. If neither axis flag is set, no binding runs and
                ' the draw uses whatever those fields already hold.
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else
                ' For example, with bool_extended_mode true, dividedView true and only
                ' bool_x_axis_in_wavelength true, control skips this branch and reaches the
                ' Zed_plot_data2 call with the two filtered wavelength buffers.
                If bool_x_axis_in_pixel = True Then

                    If Me.InvokeRequired Then
                        ' Zed_plot_data2 needs its own delegate type, deleg_zed_plot_data2,
                        ' because it takes two x/y pairs plus extra arguments.
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        ' Arguments are UV-VIS x and y, NIR x and y, an empty string, and the
                        ' whole current_data_series array rather than element 0 as in the
                        ' single-curve calls.
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp, "", current_data_series)

                    End If
                ElseIf bool_x_axis_in_wavelength = True Then

                    ' Identical to the pixel branch except that both x arguments are the filtered
                    ' wavelength buffers.
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp, "", current_data_series)
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Draws reference_output_with_SC30 against the unfiltered x_axis_wavelength_buffer and never
    ''' uses a pixel buffer, so this fit appears only on a wavelength axis in all three layouts.
    ''' </summary>
    Private Sub reference_plot_continuous_mode_with_SC30()
        If bool_simple_mode = True Then
            ' The pixel flag must be false and the wavelength flag true, tested separately, so if
            ' both axis flags were true this routine draws nothing.
            If bool_x_axis_in_pixel = False Then
                If bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.reference_output_with_SC30, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.reference_output_with_SC30, current_data_series(0))
                    End If
                End If
            End If

        ElseIf bool_extended_mode = True Then

            ' Unlike the Lagrange, MOA and spline routines, the merged draw here sits inside the
            ' wavelength check, so it runs only right after its own binding call and never on
            ' stale plot_data_X and plot_data_Y.
            If dividedView = False Then
                ' For this fit the combined arrays are bound and drawn only on a wavelength axis.
                ' With the pixel axis selected, nothing is drawn.
                If bool_x_axis_in_pixel = False Then
                    If bool_x_axis_in_wavelength = True Then
                        data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30, instance_nir_spectrometer.reference_output_with_SC30)
                        ' invoke is needed here since GUI is not in the same thread as spectrometer communication
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                        End If
                    End If

                End If

            Else
                ' Divided view passes each instrument's SC30 output with that instrument's own
                ' unfiltered wavelength buffer.
                If bool_x_axis_in_pixel = False Then
                    If bool_x_axis_in_wavelength = True Then
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                            Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.reference_output_with_SC30, "", current_data_series})
                        Else
                            Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.reference_output_with_SC30, "", current_data_series)
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' SC30T has its own x axis, x_axis_wavelengthSC30T_buffer, which is paired only with
    ''' reference_output_with_SC30T. The SC30 routine uses x_axis_wavelength_buffer instead. As with
    ''' SC30, nothing is drawn on a pixel axis.
    ''' </summary>
    Private Sub reference_plot_continuous_mode_with_SC30T()
        ' Drawing requires three conditions at once: simple mode, the pixel flag false and the
        ' wavelength flag true. Failing any of them leaves this branch without a draw.
        If bool_simple_mode = True Then
            If bool_x_axis_in_pixel = False Then
                If bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                        Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.reference_output_with_SC30T, current_data_series(0)})
                    Else
                        Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.reference_output_with_SC30T, current_data_series(0))
                    End If
                End If
            End If

        ElseIf bool_extended_mode = True Then

            If dividedView = False Then
                If bool_x_axis_in_pixel = False Then
                    If bool_x_axis_in_wavelength = True Then
                        ' Both x arrays given to the binding are the SC30T buffers, so each
                        ' reference_output_with_SC30T stays on the axis it belongs with.
                        data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30T, instance_nir_spectrometer.reference_output_with_SC30T)
                        ' invoke is needed here since GUI is not in the same thread as spectrometer communication
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                            Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                        Else
                            Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                        End If
                    End If
                End If

            Else
                ' Same gating as the merged branch, so in divided view a pixel selection also
                ' draws nothing.
                If bool_x_axis_in_pixel = False Then
                    If bool_x_axis_in_wavelength = True Then
                        If Me.InvokeRequired Then
                            Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                            Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.reference_output_with_SC30T, "", current_data_series})
                        Else
                            Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.reference_output_with_SC30T, "", current_data_series)
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws y_axis_plot_temp, the same y array the Lagrange routine uses, but against the
    ''' unfiltered pixel and wavelength buffers.
    ''' </summary>
    Private Sub reference_plot_continuous_mode_with_MOA()
        If bool_simple_mode = True Then
            If bool_x_axis_in_pixel = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp, current_data_series(0))
                End If

            ElseIf bool_x_axis_in_wavelength = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp, current_data_series(0))
                End If
            End If
        ElseIf bool_extended_mode = True Then
            ' The merged or divided choice is made after the mode check. The axis choice follows
            ' inside each of those branches.
            If dividedView = False Then


                ' As in the Lagrange routine, the pixel binding receives only the two y arrays.
                If bool_x_axis_in_pixel = True Then
                    data_binding_pixels(instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.y_axis_plot_temp)
                ElseIf bool_x_axis_in_wavelength = True Then
                    ' The unfiltered wavelength buffers go to the binding here, where the Lagrange
                    ' routine passes the filtered ones.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.y_axis_plot_temp)
                End If

                ' This draw runs whichever axis branch was taken, including neither, so it relies
                ' on the binding just above for fresh plot_data_X and plot_data_Y.
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else
                ' Divided view gives each spectrometer its own unfiltered x buffer for the chosen
                ' axis, paired with that spectrometer's y_axis_plot_temp.
                If bool_x_axis_in_pixel = True Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp, "", current_data_series)
                    End If
                ElseIf bool_x_axis_in_wavelength = True Then
                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp, "", current_data_series)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Plots reference_output_with_spline against the filtered pixel or wavelength buffers in every
    ''' mode and layout, matching the x choice of the Lagrange routine.
    ''' </summary>
    Private Sub reference_plot_continuous_mode_with_spline()
        If bool_simple_mode = True Then
            If bool_x_axis_in_pixel = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.reference_output_with_spline, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.reference_output_with_spline, current_data_series(0))
                End If

            ElseIf bool_x_axis_in_wavelength = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.reference_output_with_spline, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.reference_output_with_spline, current_data_series(0))
                End If
            End If
        ElseIf bool_extended_mode = True Then


            ' The merged branch binds the spline outputs first and then draws the shared
            ' plot_data_X and plot_data_Y.
            If dividedView = False Then

                If bool_x_axis_in_pixel = True Then
                    ' For the merged pixel curve only the two spline outputs are passed, with no x
                    ' buffers.
                    data_binding_pixels(instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.reference_output_with_spline)
                ElseIf bool_x_axis_in_wavelength = True Then
                    ' The wavelength binding takes the filtered buffers, consistent with the
                    ' simple-mode branch above.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.reference_output_with_spline)
                End If

                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else
                ' In divided view each instrument's spline output is drawn against its own
                ' filtered buffer.
                If bool_x_axis_in_pixel = True Then

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.reference_output_with_spline, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.reference_output_with_spline, "", current_data_series)
                    End If
                ElseIf bool_x_axis_in_wavelength = True Then

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.reference_output_with_spline, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.reference_output_with_spline, "", current_data_series)
                    End If
                End If

            End If
        End If
    End Sub

    ' for continuous mode plot without curve fitting
    Private Sub reference_plot_continuous_mode_without_curve_fit()
        ' The y array depends on the axis. reference_output_from_spectrometer goes with pixels and
        ' reference_output_from_spectrometer_restructured goes with wavelength, both against
        ' unfiltered x buffers. The same split holds in every mode below.
        If bool_simple_mode = True Then
            ' Pixel is tested first. If neither axis flag is set, simple mode draws nothing.
            If bool_x_axis_in_pixel = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.reference_output_from_spectrometer, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.reference_output_from_spectrometer, current_data_series(0))
                End If

            ElseIf bool_x_axis_in_wavelength = True Then
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    ' The restructured output is the one paired with wavelength, so a change made
                    ' in one axis branch does not carry over to the other.
                    Me.Invoke(d, New Object() {instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.reference_output_from_spectrometer_restructured, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.reference_output_from_spectrometer_restructured, current_data_series(0))
                End If
            End If
        ElseIf bool_extended_mode = True Then


            ' Merged view binds the raw outputs first and then draws plot_data_X and plot_data_Y
            ' through the single-curve delegate.
            If dividedView = False Then

                If bool_x_axis_in_pixel = True Then
                    ' The pixel binding gets the unrestructured outputs, matching the pixel branch
                    ' in simple mode.
                    data_binding_pixels(instance_uv_vis_spectrometer.reference_output_from_spectrometer, instance_nir_spectrometer.reference_output_from_spectrometer)
                ElseIf bool_x_axis_in_wavelength = True Then
                    ' The wavelength binding gets the restructured outputs with the unfiltered
                    ' wavelength buffers, in the usual UV-VIS then NIR order.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_from_spectrometer_restructured, instance_nir_spectrometer.reference_output_from_spectrometer_restructured)
                End If

                ' As in the other merged branches, this draw also runs when neither axis flag is
                ' set. It then uses whatever plot_data_X and plot_data_Y held from the last
                ' binding.
                If Me.InvokeRequired Then
                    Dim d As New deleg_zed_plot_data(AddressOf Zed_graph_module.Zed_plot_data)
                    Me.Invoke(d, New Object() {plot_data_X, plot_data_Y, current_data_series(0)})
                Else
                    Zed_graph_module.Zed_plot_data(plot_data_X, plot_data_Y, current_data_series(0))
                End If
            Else
                ' Divided view keeps the same pairing: raw outputs on pixels, restructured outputs
                ' on wavelength.
                If bool_x_axis_in_pixel = True Then

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.reference_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.reference_output_from_spectrometer, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.reference_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.reference_output_from_spectrometer, "", current_data_series)
                    End If
                ElseIf bool_x_axis_in_wavelength = True Then

                    If Me.InvokeRequired Then
                        Dim d As New deleg_zed_plot_data2(AddressOf Zed_graph_module.Zed_plot_data2)
                        ' Both restructured outputs go with their own instrument's wavelength
                        ' buffer. The empty string and the full series array follow, as in every
                        ' Zed_plot_data2 call here.
                        Me.Invoke(d, New Object() {instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.reference_output_from_spectrometer_restructured, "", current_data_series})
                    Else
                        Zed_graph_module.Zed_plot_data2(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.reference_output_from_spectrometer_restructured, "", current_data_series)
                    End If
                End If

            End If
        End If

    End Sub
#End Region

End Class
