' Plots the transmission and absorbance results of a measurement, picking the source arrays by
' which data-processing tool was applied and by the current view flags. Each routine reads buffers
' already filled on instance_common_spectrometer in simple mode, or on the UV-VIS and NIR
' instances in extended mode, and passes them to the shared plotting helpers. Those helpers are
' plot for one series, plot2 for the divided view, and data_binding_wavelength or
' data_binding_pixels, which merge both spectrometers into plot_data_X and plot_data_Y just before
' plot. SimplePlot and ExtendedViewPlotVISNIR receive both pixel and wavelength pairs and pick the
' axis themselves. sample_measurement_plotting_absorbance selects one absorbance routine from the
' flags in status_of_data_processing_tools, in a fixed priority.
Imports System.IO.Ports
Imports ZedGraph
Imports System.Management
Imports MathNet.Numerics

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only series_name(0) is used for a single curve, while the divided view hands the whole array
    ''' to plot2. There is no pixel-axis plot on this path, only a message.
    ''' </summary>
    Private Sub transmission_measurement_plotting_with_SG_SC30T(ByRef series_name As String())
        'this method handles plotting in wavelength scale for SC30T only; here, there is no override; if spectrometers were not intensity calibrated (E.g. SC30T); the factors for transmission calculation does not exist; for this reason, this calculation would give wrong results; with intensity calibrated spectrometers (all spectrometer different from SC30T); the calculation would give correct results; this is handled within the DLL
        If bool_x_axis_in_wavelength = True Then
            ' Simple mode plots the common instance alone. If neither simple nor extended mode is
            ' set, nothing is drawn and no message appears.
            If bool_simple_mode = True Then
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_common_spectrometer.transmission_output_with_SG_SC30T)
            ElseIf bool_extended_mode = True Then
                ' The merged view has to call data_binding_wavelength before plot, because plot
                ' then reads the shared plot_data_X and plot_data_Y fields that the binding fills;
                ' swapping the two calls would draw the previous merge.
                If dividedView = False Then
                    ' Argument order is UV-VIS x, NIR x, UV-VIS y, NIR y, which is not pairwise,
                    ' so new calls must keep that order.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_uv_vis_spectrometer.transmission_output_with_SG_SC30T, instance_nir_spectrometer.transmission_output_with_SG_SC30T)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    ' Divided view gives UV-VIS and NIR their own curves as x/y pairs, with an
                    ' empty second label string.
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_uv_vis_spectrometer.transmission_output_with_SG_SC30T, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_nir_spectrometer.transmission_output_with_SG_SC30T)
                End If
            End If

        ElseIf bool_x_axis_in_pixel = True Then
            ' In pixel mode only this message is shown and the plot is left as it was.
            MsgBox("No plotting in pixel of SC30T possible!", MsgBoxStyle.Information, "specview 7.2")
        End If
    End Sub

    ''' <summary>
    ''' Same branching as the Savitzky-Golay routine above, but the x values come from
    ''' x_axis_wavelengthSC30T_buffer and the y values from transmission_output_with_SC30T.
    ''' </summary>
    Private Sub transmission_measurement_plotting_with_SC30T(ByRef series_name As String())
        'same handling as the method with SG_SC30T; here, there is no override; if spectrometers were not intensity calibrated (E.g. SC30T); the factors for transmission calculation does not exist; for this reason, this calculation would give wrong results; with intensity calibrated spectrometers (all spectrometer different from SC30T); the calculation would give correct results; this is handled within the DLL

        If bool_x_axis_in_wavelength = True Then
            If bool_simple_mode = True Then
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.transmission_output_with_SC30T)
            ElseIf bool_extended_mode = True Then
                If dividedView = False Then
                    ' Merges both spectrometers into the shared plot fields, which the next line
                    ' plots as one series.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30T, instance_nir_spectrometer.transmission_output_with_SC30T)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.transmission_output_with_SC30T)
                End If
            End If

        ElseIf bool_x_axis_in_pixel = True Then
            MsgBox("No plotting in pixel of SC30T possible!", MsgBoxStyle.Information, "specview 7.2")
        End If
    End Sub

    ''' <summary>
    ''' The SC30 variant pairs the ordinary x_axis_wavelength_buffer with
    ''' transmission_output_with_SC30, unlike the SC30T routines, which use their own wavelength
    ''' buffers.
    ''' </summary>
    Private Sub transmission_measurement_plotting_with_SC30(ByRef series_name As String())
        If bool_x_axis_in_wavelength = True Then
            If bool_simple_mode = True Then
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.transmission_output_with_SC30)
            ElseIf bool_extended_mode = True Then
                If dividedView = False Then
                    ' The merge step must run before plot, for the same shared-field reason as in
                    ' the routines above.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30, instance_nir_spectrometer.transmission_output_with_SC30)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    ' Divided view plots the two spectrometers as separate curves.
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_with_SC30, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.transmission_output_with_SC30)
                End If
            End If

        ElseIf bool_x_axis_in_pixel = True Then

        End If
    End Sub


    ''' <summary>
    ''' Savitzky-Golay data is passed as both pixel and wavelength pairs, so SimplePlot can choose
    ''' the axis. The Else runs whenever simple mode is off, with no check of bool_extended_mode,
    ''' unlike the MOA and spline routines.
    ''' </summary>
    Private Sub transmission_measurement_plotting_with_SG(ByRef series_name As String())
        If bool_simple_mode = True Then
            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_with_SG, instance_common_spectrometer.transmission_output_with_SG, instance_common_spectrometer.x_axis_wavelength_buffer_with_SG, instance_common_spectrometer.transmission_output_with_SG, True)
        Else
            ' Arguments go UV-VIS pixel pair, NIR pixel pair, UV-VIS wavelength pair, NIR
            ' wavelength pair, then the flag.
            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_with_SG, instance_uv_vis_spectrometer.transmission_output_with_SG, instance_nir_spectrometer.x_axis_pixel_buffer_with_SG, instance_nir_spectrometer.transmission_output_with_SG, instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG, instance_uv_vis_spectrometer.transmission_output_with_SG, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG, instance_nir_spectrometer.transmission_output_with_SG, True)
        End If
    End Sub

    ''' <summary>
    ''' The MOA result lives in y_axis_plot_temp_transmission, and that one array serves as y for
    ''' both the pixel and the wavelength axis.
    ''' </summary>
    Private Sub transmission_measurement_plotting_with_MOA(ByRef series_name As String())
        If bool_simple_mode = True Then
            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp_transmission, instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp_transmission, hasPix:=True)
        ElseIf bool_extended_mode = True Then
            ' Runs only when bool_extended_mode is set; with both mode flags off, nothing is
            ' plotted.
            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp_transmission, instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp_transmission, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp_transmission, hasPix:=True)
        End If
    End Sub

    ''' <summary>
    ''' The spline result is only shown through SimplePlot or ExtendedViewPlotVISNIR, so the axis
    ''' choice is made inside those helpers.
    ''' </summary>
    Private Sub transmission_measurement_plotting_with_spline(ByRef series_name As String())
        If bool_simple_mode = True Then

            ' Both modes pair the spline output with the filtered pixel and wavelength buffers.
            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.transmission_output_with_spline, instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.transmission_output_with_spline, hasPix:=True)
        ElseIf bool_extended_mode = True Then
            ' Each spectrometer's spline output again appears twice, once per axis type, against
            ' its own filtered buffers.
            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.transmission_output_with_spline, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.transmission_output_with_spline, instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.transmission_output_with_spline, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.transmission_output_with_spline, hasPix:=True)
        End If
    End Sub

    ''' <summary>
    ''' Without a curve fit, the wavelength branch plots the restructured transmission arrays, while
    ''' the pixel branch plots the unrestructured transmission_output_from_spectrometer arrays.
    ''' </summary>
    Private Sub transmission_measurement_plotting_without_any_curve_fit(ByRef series_name As String())
        If bool_x_axis_in_wavelength = True Then
            If bool_simple_mode = True Then
                ' And is not short-circuiting, so both flags are always read. With a divided view
                ' and a BAS kit, simple mode draws two curves from the one spectrometer, the
                ' restructured and restructured2 outputs, on the same wavelength axis.
                If (dividedView = True) And (isBASkit = True) Then
                    plot2LedView(series_name, "", instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.transmission_output_from_spectrometer_restructured, instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.transmission_output_from_spectrometer_restructured2)
                Else
                    ' Any other simple-mode case draws a single curve, even if dividedView is True
                    ' without a BAS kit.
                    plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.transmission_output_from_spectrometer_restructured)
                End If
            ElseIf bool_extended_mode = True Then
                If dividedView = False Then
                    ' The merged output goes to plot_data_X and plot_data_Y, which the next line
                    ' reads.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_from_spectrometer_restructured, instance_nir_spectrometer.transmission_output_from_spectrometer_restructured)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.transmission_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.transmission_output_from_spectrometer_restructured)
                End If
            End If
        ElseIf bool_x_axis_in_pixel = True Then
            ' The pixel branch mirrors the wavelength branch but uses x_axis_pixel_buffer and the
            ' unrestructured outputs.
            If bool_simple_mode = True Then
                If (dividedView = True) And (isBASkit = True) Then
                    ' The second curve comes from transmission_output_from_spectrometer2 and
                    ' shares the same pixel axis.
                    plot2LedView(series_name, "", instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.transmission_output_from_spectrometer, instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.transmission_output_from_spectrometer2)
                Else
                    plot(series_name(0), instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.transmission_output_from_spectrometer)
                End If
            ElseIf bool_extended_mode = True Then
                If dividedView = False Then
                    ' Only the two y arrays are passed, so data_binding_pixels builds plot_data_X
                    ' itself, unlike data_binding_wavelength, which takes both x buffers.
                    data_binding_pixels(instance_uv_vis_spectrometer.transmission_output_from_spectrometer, instance_nir_spectrometer.transmission_output_from_spectrometer)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    ' Divided pixel view plots each spectrometer against its own pixel buffer.
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.transmission_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.transmission_output_from_spectrometer)
                End If
            End If
        End If
    End Sub

#Region "measurement - plotting of absorbance measurements"

    'to have separate plotting routine for transmission and absorption
    'to have different plotting routines with and without curve fits

    Private Sub sample_measurement_plotting_absorbance(ByRef series_name As String())

        ' The flags are tested in priority order: Spline, Savitzky-Golay only together with SC30T,
        ' SC30T, SC30, then MOA or Lagrange or no fit when Savitzky-Golay is off. For example, if
        ' bool_Spline and bool_SC30T are both True, the spline plot wins. If bool_SavitzkyGolay is
        ' True while bool_SC30T and bool_SC30 are False, no branch matches and nothing is plotted.
        If status_of_data_processing_tools.bool_Spline = True Then
            'curve fit is spline
            absorbance_measurement_plotting_with_spline(series_name)
        ElseIf status_of_data_processing_tools.bool_SavitzkyGolay = True AndAlso status_of_data_processing_tools.bool_SC30T = True Then
            'curve fit is Savitzky-Golay
            absorbance_measurement_plotting_with_SG_SC30T(series_name)

        ElseIf status_of_data_processing_tools.bool_SC30T = True Then
            ' SC30T without Savitzky-Golay lands here, because the combined case was caught one
            ' branch earlier.
            absorbance_measurement_plotting_with_SC30T(series_name)
        ElseIf status_of_data_processing_tools.bool_SC30 = True Then
            ' Reached only when Spline and SC30T are both off.
            absorbance_measurement_plotting_with_SC30(series_name)

        ElseIf status_of_data_processing_tools.bool_SavitzkyGolay = False Then
            ' MOA is checked before Lagrange, so if both are set only the MOA result is drawn.
            If status_of_data_processing_tools.bool_MOA = True Then

                absorbance_measurement_plotting_with_MOA(series_name)
            ElseIf status_of_data_processing_tools.bool_Lagrange = True Then
                absorbance_measurement_plotting_with_Lagrange(series_name)
            Else
                ' The fallback applies when no fit flag is set, including Savitzky-Golay.
                absorbance_measurement_plotting_without_any_curve_fit(series_name)
            End If

        End If
    End Sub


    ''' <summary>
    ''' The Lagrange result is stored in y_axis_plot_temp_absorbance and plotted against the
    ''' filtered pixel and wavelength buffers, with the same array used as y for both axis types.
    ''' </summary>
    Private Sub absorbance_measurement_plotting_with_Lagrange(ByRef series_name As String())
        If bool_simple_mode = True Then
            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_absorbance, instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_absorbance, hasPix:=True)
        ElseIf bool_extended_mode = True Then
            ' Extended mode passes the UV-VIS and NIR pairs in the order pixel first, then
            ' wavelength.
            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_absorbance, instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp_absorbance, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp_absorbance, hasPix:=True)
        End If
    End Sub

    ''' <summary>
    ''' Absorbance counterpart of the Savitzky-Golay SC30T transmission routine, reading
    ''' absorbance_output_with_SG_SC30T instead of the transmission arrays.
    ''' </summary>
    Private Sub absorbance_measurement_plotting_with_SG_SC30T(ByRef series_name As String())

        ' The wavelength axis is the only one with plot data here.
        If bool_x_axis_in_wavelength = True Then


            If bool_simple_mode = True Then
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_common_spectrometer.absorbance_output_with_SG_SC30T)
            ElseIf bool_extended_mode = True Then
                ' The merged view fills plot_data_X and plot_data_Y before plot reads them.
                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_uv_vis_spectrometer.absorbance_output_with_SG_SC30T, instance_nir_spectrometer.absorbance_output_with_SG_SC30T)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    ' Divided view draws UV-VIS and NIR as separate curves with their own SG_SC30T
                    ' wavelength buffers.
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_uv_vis_spectrometer.absorbance_output_with_SG_SC30T, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_nir_spectrometer.absorbance_output_with_SG_SC30T)
                End If


            End If
        ElseIf bool_x_axis_in_pixel = True Then
            ' Both view modes show the same message on the pixel axis, and nothing is drawn.
            If bool_simple_mode = True Then
                MsgBox("SC30T In pixel Is Not supported now!", MsgBoxStyle.Information, "specview 7.2")
            ElseIf bool_extended_mode = True Then
                MsgBox("SC30T In pixel Is Not supported now!", MsgBoxStyle.Information, "specview 7.2")

            End If
        End If


    End Sub


    ''' <summary>
    ''' Absorbance counterpart of the SC30T transmission routine, reading
    ''' absorbance_output_with_SC30T against x_axis_wavelengthSC30T_buffer.
    ''' </summary>
    Private Sub absorbance_measurement_plotting_with_SC30T(ByRef series_name As String())
        If bool_x_axis_in_wavelength = True Then



            If bool_simple_mode = True Then
                ' Simple mode plots the common instance's SC30T absorbance as one series.
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.absorbance_output_with_SC30T)
            ElseIf bool_extended_mode = True Then

                ' The merge must come before plot, since plot reads the shared fields that
                ' data_binding_wavelength writes.
                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30T, instance_nir_spectrometer.absorbance_output_with_SC30T)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    ' Divided view keeps each spectrometer's SC30T axis separate.
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.absorbance_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.absorbance_output_with_SC30T)
                End If

            End If
        ElseIf bool_x_axis_in_pixel = True Then
            ' The pixel axis is refused in either mode with a message, leaving the plot unchanged.
            If bool_simple_mode = True Then
                MsgBox("SC30T In pixel Is Not supported now!", MsgBoxStyle.Information, "specview 7.2")
            ElseIf bool_extended_mode = True Then
                MsgBox("SC30T In pixel Is Not supported now!", MsgBoxStyle.Information, "specview 7.2")
            End If
        End If
    End Sub

#End Region
End Class
