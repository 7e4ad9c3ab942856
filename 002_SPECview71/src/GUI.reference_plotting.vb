' Picks which reference-measurement arrays to draw and passes them to the shared chart routines,
' with one method for each curve-fit variant. Each method branches first on the x-axis unit flags,
' then on simple versus extended mode, and in extended mode on dividedView. Simple mode reads only
' the common spectrometer object, while extended mode reads the matching UV/VIS and NIR objects. A
' merged extended view calls a data_binding routine on the VIS and NIR arrays and then plots the
' shared fields plot_data_X and plot_data_Y. No other step in this file sets those fields, so the
' binding call must stay before plot, while a divided view hands the four arrays straight to
' plot2.
Imports System.Windows.Forms.DataVisualization.Charting
Imports ZedGraph
Imports System.Management

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    'instance_of_spectrometer
    'mode status
    ''' <summary>
    ''' Draws the UV/VIS and NIR data either as one merged series named series_name(0), or as
    ''' two series through plot2 when dividedView is set. The last argument decides whether
    ''' pixel buffers exist. Both callers in this class pass True, so the message below is not
    ''' reached from them.
    ''' </summary>
    Private Sub ExtendedViewPlotVISNIR(ByRef series_name As String(), ByRef Xvis_pix As Double(), ByRef Yvis_pix As Double(), ByRef Xnir_pix As Double(), ByRef Ynir_pix As Double(), ByRef Xvis_wave As Double(), ByRef Yvis_wave As Double(), ByRef Xnir_wave As Double(), ByRef Ynir_wave As Double(), ByVal hasPix As Boolean)
        ' If neither axis flag is set, neither branch runs and nothing is drawn.
        If bool_x_axis_in_wavelength Then
            If dividedView = False Then
                ' data_binding_wavelength takes both X arrays before both Y arrays, while plot2
                ' takes each X array followed by its own Y array; mixing up these two orders would
                ' pair the wrong arrays.
                data_binding_wavelength(Xvis_wave, Xnir_wave, Yvis_wave, Ynir_wave)
                plot(series_name(0), plot_data_X, plot_data_Y)
            Else
                ' plot2 receives the whole series_name array, while the merged path passes only
                ' its first entry.
                plot2(series_name, "", Xvis_wave, Yvis_wave, Xnir_wave, Ynir_wave)
            End If
        ElseIf bool_x_axis_in_pixel Then
            If hasPix Then
                If dividedView = False Then
                    ' In pixel units the merged view still goes through data_binding_wavelength,
                    ' with the pixel arrays given as the X values.
                    data_binding_wavelength(Xvis_pix, Xnir_pix, Yvis_pix, Ynir_pix)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", Xvis_pix, Yvis_pix, Xnir_pix, Ynir_pix)
                End If
            Else
                MsgBox("No plotting in pixel possible!", MsgBoxStyle.Information, "specview 7.2")
            End If
        End If
    End Sub
    Private Sub reference_measurement_plotting_with_Lagrange(ByRef series_name As String())

        ' Simple mode hands the common spectrometer's filtered pixel and wavelength buffers to
        ' SimplePlot, and the same y_axis_plot_temp array serves as Y for both axes, so only the X
        ' buffer depends on the unit; if neither mode flag is set, nothing is drawn.
        If bool_simple_mode Then
            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp, instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp, True)
        ElseIf bool_extended_mode Then
            ' Extended mode passes the VIS and NIR filtered buffers; the final True makes
            ' ExtendedViewPlotVISNIR take its pixel branch instead of showing the message.
            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_pixel_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp, instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_wavelength_buffer_filtered, instance_nir_spectrometer.y_axis_plot_temp, True)
        End If
    End Sub
    Private Sub reference_measurement_plotting_with_SC30(ByRef series_name As String())
        ' SC30 output is drawn only against wavelength, and the pixel branch below draws nothing
        ' and shows no message.
        If bool_x_axis_in_wavelength Then
            If bool_simple_mode Then
                ' In simple mode the single curve goes to plot whatever dividedView holds.
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.reference_output_with_SC30)
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30, instance_nir_spectrometer.reference_output_with_SC30)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.reference_output_with_SC30)
                End If
            End If
        ElseIf bool_x_axis_in_pixel Then
            'no curve plotting for raw data curve
        End If
    End Sub
    Private Sub reference_measurement_plotting_with_SC30T(ByRef series_name As String())
        ' Unlike the SC30 method, this Else covers every state other than wavelength, including
        ' when neither axis flag is set, so those states get an information box instead of a
        ' silent return.
        If bool_x_axis_in_wavelength Then
            If bool_simple_mode Then
                ' X comes from the SC30T-specific wavelength buffer rather than
                ' x_axis_wavelength_buffer, paired with reference_output_with_SC30T.
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.reference_output_with_SC30T)
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30T, instance_nir_spectrometer.reference_output_with_SC30T)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer, instance_uv_vis_spectrometer.reference_output_with_SC30T, instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer, instance_nir_spectrometer.reference_output_with_SC30T)
                End If
            End If
        Else
            'no curve plotting for raw data curve
            MsgBox("No plotting in pixel of SC30T possible!", MsgBoxStyle.Information, "specview 7.2")
        End If

    End Sub
    ''' <summary>
    ''' Same routing as the Lagrange method, but with the unfiltered pixel and wavelength buffers
    ''' instead of the filtered ones.
    ''' </summary>
    Private Sub reference_measurement_plotting_with_MOA(ByRef series_name As String())
        If bool_simple_mode Then
            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.y_axis_plot_temp, instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.y_axis_plot_temp, True)
        ElseIf bool_extended_mode Then
            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.y_axis_plot_temp, instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.y_axis_plot_temp, True)
        End If
    End Sub
    Private Sub reference_measurement_plotting_with_spline(ByRef series_name As String())
        ' Spline output can be drawn in both units, always with reference_output_with_spline as Y;
        ' only the X buffer changes between wavelength and pixel.
        If bool_x_axis_in_wavelength Then
            If bool_simple_mode Then
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer_with_spline, instance_common_spectrometer.reference_output_with_spline)
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_spline, instance_nir_spectrometer.x_axis_wavelength_buffer_with_spline, instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.reference_output_with_spline)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_spline, instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.x_axis_wavelength_buffer_with_spline, instance_nir_spectrometer.reference_output_with_spline)
                End If
            End If
        ElseIf bool_x_axis_in_pixel Then
            If bool_simple_mode Then
                ' The simple pixel view uses the spline pixel buffer, not x_axis_pixel_buffer, so
                ' its X values line up with the spline output.
                plot(series_name(0), instance_common_spectrometer.x_axis_pixel_buffer_with_spline, instance_common_spectrometer.reference_output_with_spline)
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    ' data_binding_pixels receives only the two Y arrays, so the X values in
                    ' plot_data_X come from that routine, whereas the divided view below passes
                    ' the spline pixel buffers explicitly.
                    data_binding_pixels(instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.reference_output_with_spline)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_pixel_buffer_with_spline, instance_uv_vis_spectrometer.reference_output_with_spline, instance_nir_spectrometer.x_axis_pixel_buffer_with_spline, instance_nir_spectrometer.reference_output_with_spline)
                End If
            End If
        End If
    End Sub
    Private Sub reference_measurement_plotting_with_SG_SC30T(ByRef series_name As String())
        ' SC30T output after SG processing is drawn only against wavelength; the pixel branch is
        ' empty, so that unit draws nothing and shows no message.
        If bool_x_axis_in_wavelength Then
            If bool_simple_mode Then
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_common_spectrometer.reference_output_with_SG_SC30T)
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_uv_vis_spectrometer.reference_output_with_SG_SC30T, instance_nir_spectrometer.reference_output_with_SG_SC30T)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_uv_vis_spectrometer.reference_output_with_SG_SC30T, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_nir_spectrometer.reference_output_with_SG_SC30T)
                End If
            End If
        ElseIf bool_x_axis_in_pixel Then

        End If
    End Sub
    Private Sub reference_measurement_plotting_with_SG(ByRef series_name As String())
        If bool_x_axis_in_wavelength Then
            If bool_simple_mode Then
                ' Y here is y_axis_plot_temp rather than a reference_output field, so the curve
                ' shows whatever that buffer holds when this method runs.
                plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer_with_SG, instance_common_spectrometer.y_axis_plot_temp)
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.y_axis_plot_temp)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG, instance_nir_spectrometer.y_axis_plot_temp)
                End If
            End If
        ElseIf bool_x_axis_in_pixel Then
            If bool_simple_mode Then
                plot(series_name(0), instance_common_spectrometer.x_axis_pixel_buffer_with_SG, instance_common_spectrometer.y_axis_plot_temp)
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    ' The merged pixel view uses data_binding_pixelsXY, which takes the SG pixel
                    ' buffers as explicit X arrays, unlike the spline and no-fit paths that pass
                    ' only Y arrays to data_binding_pixels.
                    data_binding_pixelsXY(instance_uv_vis_spectrometer.x_axis_pixel_buffer_with_SG, instance_nir_spectrometer.x_axis_pixel_buffer_with_SG, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.y_axis_plot_temp)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_pixel_buffer_with_SG, instance_uv_vis_spectrometer.y_axis_plot_temp, instance_nir_spectrometer.x_axis_pixel_buffer_with_SG, instance_nir_spectrometer.y_axis_plot_temp)
                End If
            End If
        End If
    End Sub
    Private Sub reference_measurement_plotting_without_any_curve_fit(ByRef series_name As String())
        ' The wavelength view draws the restructured reference outputs, while the pixel view below
        ' draws the unrestructured reference_output_from_spectrometer arrays.
        If bool_x_axis_in_wavelength Then
            If bool_simple_mode Then
                ' A second curve is drawn through plot2LedView only when dividedView and isBASkit
                ' are both set and the second restructured buffer exists, otherwise one curve goes
                ' to plot; both curves share the same X buffer. VB's And evaluates all three
                ' operands, but the Nothing test only reads the reference, so a missing buffer
                ' raises no error.
                If (dividedView And isBASkit And Not (instance_common_spectrometer.reference_output_from_spectrometer_restructured2 Is Nothing)) Then
                    plot2LedView(series_name, "", instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.reference_output_from_spectrometer_restructured, instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.reference_output_from_spectrometer_restructured2)
                Else
                    plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.reference_output_from_spectrometer_restructured)
                End If
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    ' In extended mode the isBASkit check is not made, so VIS and NIR are merged
                    ' or split purely on dividedView.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_from_spectrometer_restructured, instance_nir_spectrometer.reference_output_from_spectrometer_restructured)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.reference_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.reference_output_from_spectrometer_restructured)

                End If
            End If
        ElseIf bool_x_axis_in_pixel Then
            If bool_simple_mode Then
                ' This check tests reference_output_from_spectrometer2, the buffer this branch
                ' draws, not the restructured one tested in the wavelength branch.
                If (dividedView And isBASkit And Not (instance_common_spectrometer.reference_output_from_spectrometer2 Is Nothing)) Then
                    plot2LedView(series_name, "", instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.reference_output_from_spectrometer, instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.reference_output_from_spectrometer2)
                Else
                    plot(series_name(0), instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.reference_output_from_spectrometer)
                End If
            ElseIf bool_extended_mode Then
                If dividedView = False Then
                    ' As in the spline method, only the two Y arrays are passed, so the pixel X
                    ' values in plot_data_X come from data_binding_pixels.
                    data_binding_pixels(instance_uv_vis_spectrometer.reference_output_from_spectrometer, instance_nir_spectrometer.reference_output_from_spectrometer)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.reference_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.reference_output_from_spectrometer)
                End If
            End If
        End If
    End Sub

End Class
