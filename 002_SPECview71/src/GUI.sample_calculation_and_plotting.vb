' Builds sample results for the spectrometer form: it picks the reference spectrum that matches
' the active data processing tool, turns sample and reference into per-pixel transmission and
' absorbance, and sends raw and transmission spectra to per-tool plotting subroutines.
' GetReferenceMeas, sample_measurement_plotting_raw and sample_measurement_plotting_transmission
' check the tool flags in status_of_data_processing_tools in the same order, so the reference, the
' raw plot and the transmission plot all belong to one tool. The plotting subroutines then branch
' on the shared form state: bool_simple_mode or bool_extended_mode, the x-axis unit and
' dividedView. Simple mode reads the common spectrometer instance, and extended mode reads the
' UV-VIS and NIR instances side by side. Limits and the cleaning of values come from the SC30TSet
' settings.
Imports ZedGraph
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Windows
Imports MathNet
Imports MathNet.Numerics
Imports MathNet.Numerics.Interpolation
Imports System.Linq

Partial Public Class GUI
    Inherits System.Windows.Forms.Form


#Region "Fields"



#End Region 'Fields

#Region "Functions"


    ''' <summary>Returns the reference values of the given spectrometer instance that belong to the
    ''' active data processing tool.</summary>
    ''' <param name="spectrometer_instance"></param>
    ''' <returns>The reference output Double-Array</returns>
    Private Function GetReferenceMeas(ByRef spectrometer_instance As spectrometer_communication) As Double()

        ' Every branch below assigns this variable, so the empty starting array is always replaced
        ' by one of the instance's arrays.
        Dim reference_output() As Double = New Double(-1) {}

        ' The order of the checks sets the priority. Spline wins over every other flag. The
        ' combined Savitzky-Golay plus SC30T case must be tested before SC30T alone and
        ' Savitzky-Golay alone, or one of those branches would catch it first.
        If (status_of_data_processing_tools.bool_Spline) Then

            reference_output = spectrometer_instance.reference_output_with_spline

        ElseIf (status_of_data_processing_tools.bool_SavitzkyGolay = True AndAlso status_of_data_processing_tools.bool_SC30T = True) Then

            reference_output = spectrometer_instance.reference_output_with_SG_SC30T

        ElseIf (status_of_data_processing_tools.bool_SC30T = True) Then

            reference_output = spectrometer_instance.reference_output_with_SC30T

        ElseIf (status_of_data_processing_tools.bool_SC30 = True) Then

            reference_output = spectrometer_instance.reference_output_with_SC30

        ElseIf (status_of_data_processing_tools.bool_SavitzkyGolay = True) Then

            ' Savitzky-Golay, MOA and Lagrange all return y_axis_plot_temp, the instance's shared
            ' temporary buffer, so the result is whatever was last written there.
            reference_output = spectrometer_instance.y_axis_plot_temp

        ElseIf (status_of_data_processing_tools.bool_MOA = True) Then

            reference_output = spectrometer_instance.y_axis_plot_temp

        ElseIf (status_of_data_processing_tools.bool_Lagrange = True) Then

            reference_output = (spectrometer_instance.y_axis_plot_temp)

        Else

            ' No processing tool is active, so the reference comes unprocessed from the
            ' spectrometer.
            reference_output = spectrometer_instance.reference_output_from_spectrometer

        End If

        Return reference_output

    End Function


    ''' <summary>
    ''' Checks a transmission value against the SC30T settings: below the minimal sample transmission it is marked as illegal and,
    ''' if set, replaced by the minimal value (absorbance accordingly); above 100% it is limited to 100 if set.
    ''' </summary>
    ''' <param name="hasIllegalVals"></param>
    ''' <param name="transmission_output_val"></param>
    ''' <param name="absorb_output_val"></param>
    ''' <remarks></remarks>
    Private Sub SetMinTransmAbsorbance(ByRef hasIllegalVals As Boolean, ByRef transmission_output_val As Decimal, ByRef absorb_output_val As Double)

        ' The limit is in percent, so it is divided by 100 before the log. For example, a
        ' MinSampleTransm_val of 1 gives 0.01 and an absorbance of 2. The value is computed on
        ' every call, whether or not it is used.
        Dim AbsorbMinVal As Double = -Math.Log10(Decimal.Divide(SC30TSet.Default.MinSampleTransm_val, 100D))

        ' A value below the minimum is always flagged. It is replaced by the minimum only when
        ' CleanMinSample is set; otherwise it stays as it is but still triggers the message in the
        ' caller.
        If (transmission_output_val < SC30TSet.Default.MinSampleTransm_val) Then

            hasIllegalVals = True
            If (SC30TSet.Default.CleanMinSample = True) Then

                transmission_output_val = SC30TSet.Default.MinSampleTransm_val
                absorb_output_val = AbsorbMinVal
            End If
        End If

        ' Values above 100 % are flagged only when MaxSampleTransm is set. Only the transmission
        ' is capped, so the absorbance keeps its negative value; for example, 120 % keeps an
        ' absorbance of about -0.079.
        If (transmission_output_val > 100) Then
            If (SC30TSet.Default.MaxSampleTransm = True) Then
                hasIllegalVals = True
                transmission_output_val = 100
            End If
        End If

    End Sub

    ''' <summary>
    ''' Calculates transmission and absorbance out of the raw sample values and the reference values.
    ''' Zero reference values are replaced by the mean of the neighbour pixels where possible.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub transmission_absorbance_calculation(ByVal reference_output() As Double,
                                                    ByVal temp_sample() As Double,
                                                    ByRef transmission_output() As Double, ByRef absorbance_output() As Double)

        ' hasIllegalVals is set only through SetMinTransmAbsorbance. hasFoundZeroRefVals records
        ' that any zero reference was seen. hasZeroRefVals records that a zero reference could not
        ' be replaced from its neighbours. hasNegRefVals records any negative reference used.
        Dim hasIllegalVals As Boolean = False
        Dim hasZeroRefVals As Boolean = False
        Dim hasNegRefVals As Boolean = False
        Dim hasFoundZeroRefVals As Boolean = False

        ' The outputs take the reference's length (a Lagrange reference lies on the finer filtered
        ' axis); temp_sample must have at least as many elements.
        If transmission_output Is Nothing OrElse transmission_output.Length <> reference_output.Length Then ReDim Preserve transmission_output(reference_output.Length - 1)
        If absorbance_output Is Nothing OrElse absorbance_output.Length <> reference_output.Length Then ReDim Preserve absorbance_output(reference_output.Length - 1)
        ' The loop walks the reference, so a sample array shorter than the reference would run out
        ' of range.
        For jj As Integer = 0 To reference_output.Length - 1

            ' A non-zero reference can be divided directly; zero references go to the neighbour
            ' handling in the Else branch.
            If reference_output(jj) <> 0 Then
                If reference_output(jj) < 0 Then
                    hasNegRefVals = True
                End If

                ' When a negative reference is excluded, the transmission is forced to 0 and the
                ' absorbance is written only if CleanMinSample is set. SetMinTransmAbsorbance is
                ' not called here, so these pixels do not raise hasIllegalVals.
                If (reference_output(jj) < 0) And CBool(SC30TSet.Default.ExcludeNegRef) Then

                    transmission_output(jj) = 0
                    If CBool(SC30TSet.Default.CleanMinSample) Then

                        transmission_output(jj) = CDbl(SC30TSet.Default.MinSampleTransm_val)
                        absorbance_output(jj) = -Math.Log10(Decimal.Divide(SC30TSet.Default.MinSampleTransm_val, 100D))
                    End If
                    ' not calculated with sample correction because of exclusion of negref-values
                Else
                    ' Example: a sample of 500 over a reference of 1000 gives 0.5, which is 50 %
                    ' transmission and an absorbance of about 0.301. A negative reference that is
                    ' not excluded gives a negative transmission and a NaN absorbance. The check
                    ' that follows then flags that value as below the minimum.
                    Dim temp As Double = (temp_sample(jj) / reference_output(jj))
                    transmission_output(jj) = temp * 100 / 1
                    absorbance_output(jj) = -(Math.Log10(temp))
                    ' check if the values stay between the allowed limits
                    SetMinTransmAbsorbance(hasIllegalVals, transmission_output(jj), absorbance_output(jj))
                End If
            Else
                ' A zero reference cannot be divided by, so it is replaced by the mean of its
                ' neighbours.
                hasFoundZeroRefVals = True

                ' to avoid division by zero reference values, we take the mean of the nearest neighbour pixels (not for the first and the last value in array).
                If (jj > 0 And jj < reference_output.Length - 1) Then
                    ' Both neighbours must be non-zero, because a zero neighbour would make the
                    ' mean unreliable or zero. Otherwise the pixel becomes NaN.
                    If reference_output(jj - 1) <> 0 And reference_output(jj + 1) <> 0 Then


                        ' A negative neighbour counts as a negative reference for the message,
                        ' just like a direct negative value.
                        If reference_output(jj - 1) < 0 Or reference_output(jj + 1) < 0 Then
                            hasNegRefVals = True
                        End If

                        If (reference_output(jj - 1) < 0 Or reference_output(jj + 1) < 0) And CBool(SC30TSet.Default.ExcludeNegRef) Then

                            transmission_output(jj) = 0
                            If CBool(SC30TSet.Default.CleanMinSample) Then

                                transmission_output(jj) = CDbl(SC30TSet.Default.MinSampleTransm_val)
                                absorbance_output(jj) = -Math.Log10(Decimal.Divide(SC30TSet.Default.MinSampleTransm_val, 100D))
                            End If
                        Else

                            ' Example: with neighbours 900 and 1100 the reference is 1000, so a
                            ' sample of 500 gives 50 %. The absorbance below uses the same
                            ' averaged reference.
                            transmission_output(jj) = temp_sample(jj) / ((reference_output(jj - 1) + reference_output(jj + 1)) * 0.5) * 100

                            ' FehlerAbschätzung MathematischerAnsatz
                            'http://www.berufskolleg-issum.de/material/chemie/methchem/guf/guf_ein.htm
                            'log(A/B) = log(A) - log(B)
                            absorbance_output(jj) = -Math.Log10(temp_sample(jj) / ((reference_output(jj - 1) + reference_output(jj + 1)) * 0.5))
                            ' check if the values stay between the allowed limits
                            SetMinTransmAbsorbance(hasIllegalVals, transmission_output(jj), absorbance_output(jj))
                        End If
                    Else
                        ' NaN marks a pixel with no usable reference. These pixels skip the limit
                        ' check and set hasZeroRefVals for the message after the loop.
                        transmission_output(jj) = Double.NaN
                        absorbance_output(jj) = Double.NaN
                        hasZeroRefVals = True
                    End If
                Else
                    ' Edge pixels with a zero reference are marked the same way as interior pixels
                    ' whose neighbours are also zero.
                    transmission_output(jj) = Double.NaN
                    absorbance_output(jj) = Double.NaN
                    hasZeroRefVals = True
                End If
            End If

        Next

        ' The messages are shown after the loop, once per call, however many pixels were affected.
        If (hasNegRefVals) Then
            MsgBox("Sample-Calc.: some ref. val. were down zero", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "specview 7.2")

        End If

        ' hasZeroRefVals is set only inside the zero-reference branch. One message tells whether
        ' at least one zero reference could not be replaced, and the other says that all were
        ' taken from neighbours.
        If (hasFoundZeroRefVals) Then
            If (hasZeroRefVals) Then
                MsgBox("Sample-Calc.: can´t take some ref val. from nearest neighbour pix",
                    MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "specview 7.2")
            Else
                MsgBox("Sample-Calc.: some ref val. from nearest neighbour pix taken",
                    MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "specview 7.2")
            End If
        End If
        ' The follow-up messages say which SC30T cleaning settings were applied to the flagged
        ' values.
        If (hasIllegalVals) Then
            MsgBox("Illegal Values in Sample-Calc. (Transm./Absorbance) ", MsgBoxStyle.Information, "specview 7.2")
            If CBool(SC30TSet.Default.MaxSampleTransm) = True Then
                MsgBox("Transm. cleaned in max. val. (see SC30T settings)", MsgBoxStyle.Information, "specview 7.2")
            End If
            If CBool(SC30TSet.Default.CleanMinSample) = True Then
                MsgBox("Transm./Absorb. cleaned in minim. val. (see SC30T settings)", MsgBoxStyle.Information, "specview 7.2")
            End If
        End If

    End Sub


#Region "Plot Measurement Data"

#Region "Plotting Sub routines for plotting measurement data"

    ''' <summary>
    ''' Selects the plotting sub routine for the raw sample measurement by the active data processing tool.
    ''' </summary>
    ''' <param name="series_name"></param>
    ''' <remarks></remarks>
    Private Sub sample_measurement_plotting_raw(ByRef series_name() As String)

        ' Same flag priority as GetReferenceMeas, so the raw buffers plotted here belong to the
        ' same tool as the reference in use.
        If (status_of_data_processing_tools.bool_Spline) Then

            rawsample_measurement_plotting_with_spline(series_name)
        ElseIf (status_of_data_processing_tools.bool_SavitzkyGolay = True AndAlso status_of_data_processing_tools.bool_SC30T = True) Then

            rawsample_measurement_plotting_with_SG_SC30T(series_name)
        ElseIf (status_of_data_processing_tools.bool_SC30T = True) Then
            rawsample_measurement_plotting_with_SC30T(series_name)
        ElseIf (status_of_data_processing_tools.bool_SC30 = True) Then
            rawsample_measurement_plotting_with_SC30(series_name)
        ElseIf (status_of_data_processing_tools.bool_SavitzkyGolay = True) Then

            rawsample_measurement_plotting_with_SG(series_name)
        ElseIf (status_of_data_processing_tools.bool_MOA = True) Then
            rawsample_measurement_plotting_with_MOA(series_name)
        ElseIf (status_of_data_processing_tools.bool_Lagrange = True) Then

            rawsample_measurement_plotting_with_Lagrange(series_name)
        Else
            rawsample_measurement_plotting_without_any_curve_fit(series_name)

        End If

    End Sub

#Region "Raw-Sample-Measurement Plotting-Sub routine"



    ''' <summary>
    ''' The same spline output serves as y data for both the pixel and the wavelength axis. Because
    ''' of the ElseIf, nothing is plotted if neither view mode is set.
    ''' </summary>
    Private Sub rawsample_measurement_plotting_with_spline(ByRef series_name() As String)

        If (bool_simple_mode = True) Then

            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_with_spline, instance_common_spectrometer.rawsample_output_with_spline,
                       instance_common_spectrometer.x_axis_wavelength_buffer_with_spline, instance_common_spectrometer.rawsample_output_with_spline, True)


        ElseIf (bool_extended_mode) Then

            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_with_spline,
                                   instance_uv_vis_spectrometer.rawsample_output_with_spline,
                                   instance_nir_spectrometer.x_axis_pixel_buffer_with_spline,
                                   instance_nir_spectrometer.rawsample_output_with_spline,
                                   instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_spline,
                                   instance_uv_vis_spectrometer.rawsample_output_with_spline,
                                   instance_nir_spectrometer.x_axis_wavelength_buffer_with_spline,
                                   instance_nir_spectrometer.rawsample_output_with_spline, True)

        End If


    End Sub

    Private Sub rawsample_measurement_plotting_with_SG_SC30T(ByRef series_name() As String)

        ' IsFiltered is empty, so the series names are used unchanged.
        Dim IsFiltered As String = ""

        ' SC30T data is plotted only over wavelength. The pixel axis shows a message instead, and
        ' if neither axis flag is set nothing happens.
        If (bool_x_axis_in_wavelength) Then


            If (bool_simple_mode = True) Then

                plot(series_name(0) & IsFiltered, instance_common_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T, instance_common_spectrometer.rawsample_output_with_SG_SC30T)


            ElseIf (bool_extended_mode) Then


                ' In one window, data_binding_wavelength is called first because plot then reads
                ' plot_data_X and plot_data_Y instead of the instance buffers. In the divided
                ' view, plot2 gets both instruments' buffers directly.
                If (dividedView = False) Then
                    Call data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T,
                                                instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T,
                                                instance_uv_vis_spectrometer.rawsample_output_with_SG_SC30T,
                                                instance_nir_spectrometer.rawsample_output_with_SG_SC30T)
                    plot(series_name(0) & IsFiltered, plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, IsFiltered, instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T,
                          instance_uv_vis_spectrometer.rawsample_output_with_SG_SC30T,
                          instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG_SC30T,
                          instance_nir_spectrometer.rawsample_output_with_SG_SC30T)
                End If

                ' with extended View the plotting is shown in wavelength and independently in both cases, 
                ' that it was opened in divided windows or not.
            End If

        ElseIf (bool_x_axis_in_pixel) Then

            MsgBox("No plotting in pixel of SC30T possible!", MsgBoxStyle.Information, "specview 7.2")

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the Savitzky-Golay plus SC30T case, but with the SC30T-only buffers. These pair
    ''' with their own x_axis_wavelengthSC30T_buffer instead of the ordinary wavelength axis.
    ''' </summary>
    Private Sub rawsample_measurement_plotting_with_SC30T(ByRef series_name() As String)

        Dim IsFiltered As String = ""

        If (bool_x_axis_in_wavelength) Then


            If (bool_simple_mode = True) Then

                plot(series_name(0) & IsFiltered, instance_common_spectrometer.x_axis_wavelengthSC30T_buffer, instance_common_spectrometer.rawsample_output_with_SC30T)


            ElseIf (bool_extended_mode) Then


                If (dividedView = False) Then
                    Call data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer,
                                                instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer,
                                                instance_uv_vis_spectrometer.rawsample_output_with_SC30T,
                                                instance_nir_spectrometer.rawsample_output_with_SC30T)
                    plot(series_name(0) & IsFiltered, plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, IsFiltered, instance_uv_vis_spectrometer.x_axis_wavelengthSC30T_buffer,
                          instance_uv_vis_spectrometer.rawsample_output_with_SC30T,
                          instance_nir_spectrometer.x_axis_wavelengthSC30T_buffer,
                          instance_nir_spectrometer.rawsample_output_with_SC30T)
                End If

                ' with extended View the plotting is shown in wavelength and independently in both cases, 
                ' that it was opened in divided windows or not.
            End If

        ElseIf (bool_x_axis_in_pixel) Then

            MsgBox("No plotting in pixel of SC30T possible!", MsgBoxStyle.Information, "specview 7.2")

        End If


    End Sub

    ''' <summary>
    ''' SC30 data uses the ordinary wavelength buffer. The " SC30" suffix is added in simple mode
    ''' and in the divided view, but the single combined extended plot uses the bare series_name(0).
    ''' </summary>
    Private Sub rawsample_measurement_plotting_with_SC30(ByRef series_name() As String)

        If (bool_x_axis_in_wavelength) Then

            If (bool_simple_mode = True) Then

                plot(series_name(0) & " SC30", instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.rawsample_output_with_SC30)


            ElseIf (bool_extended_mode) Then


                If (dividedView = False) Then
                    Call data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer,
                                                instance_nir_spectrometer.x_axis_wavelength_buffer,
                                                instance_uv_vis_spectrometer.rawsample_output_with_SC30,
                                                instance_nir_spectrometer.rawsample_output_with_SC30)

                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, " SC30", instance_uv_vis_spectrometer.x_axis_wavelength_buffer,
                          instance_uv_vis_spectrometer.rawsample_output_with_SC30,
                          instance_nir_spectrometer.x_axis_wavelength_buffer,
                          instance_nir_spectrometer.rawsample_output_with_SC30)
                End If

                ' with extended View the plotting is shown in wavelength and independently in both cases, 
                ' that it was opened in divided windows or not.
            End If

        ElseIf (bool_x_axis_in_pixel) Then

        End If

    End Sub

    ''' <summary>
    ''' With Lagrange, the pixel plot pairs the filtered pixel axis with the unrestructured raw
    ''' output, and the wavelength plot pairs the filtered wavelength axis with the restructured
    ''' output. Any path other than simple mode goes to the extended plot.
    ''' </summary>
    Private Sub rawsample_measurement_plotting_with_Lagrange(ByRef series_name() As String)

        If (bool_simple_mode = True) Then

            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.rawsample_output_from_spectrometer,
                       instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.rawsample_output_from_spectrometer_restructured, True)

        Else

            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered,
                                   instance_uv_vis_spectrometer.rawsample_output_from_spectrometer,
                                   instance_nir_spectrometer.x_axis_pixel_buffer_filtered,
                                   instance_nir_spectrometer.rawsample_output_from_spectrometer,
                                   instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered,
                                   instance_uv_vis_spectrometer.rawsample_output_from_spectrometer_restructured,
                                   instance_nir_spectrometer.x_axis_wavelength_buffer_filtered,
                                   instance_nir_spectrometer.rawsample_output_from_spectrometer_restructured, True)

        End If

    End Sub


    ''' <summary>
    ''' Savitzky-Golay output serves as y data for both the pixel and the wavelength plot, each on
    ''' its Savitzky-Golay axis. Any mode other than simple is treated as extended.
    ''' </summary>
    Private Sub rawsample_measurement_plotting_with_SG(ByRef series_name() As String)

        If (bool_simple_mode = True) Then

            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_with_SG,
                       instance_common_spectrometer.rawsample_output_with_SG,
                       instance_common_spectrometer.x_axis_wavelength_buffer_with_SG,
                       instance_common_spectrometer.rawsample_output_with_SG, True)


        Else

            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_with_SG,
                                  instance_uv_vis_spectrometer.rawsample_output_with_SG,
                                  instance_nir_spectrometer.x_axis_pixel_buffer_with_SG,
                                  instance_nir_spectrometer.rawsample_output_with_SG,
                                  instance_uv_vis_spectrometer.x_axis_wavelength_buffer_with_SG,
                                  instance_uv_vis_spectrometer.rawsample_output_with_SG,
                                  instance_nir_spectrometer.x_axis_wavelength_buffer_with_SG,
                                  instance_nir_spectrometer.rawsample_output_with_SG, True)

        End If

    End Sub

    ''' <summary>
    ''' The MOA raw plot passes exactly the same buffers as the path without a curve fit, so MOA
    ''' does not change the raw plot here.
    ''' </summary>
    Private Sub rawsample_measurement_plotting_with_MOA(ByRef series_name() As String)

        If (bool_simple_mode = True) Then

            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.rawsample_output_from_spectrometer,
                       instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.rawsample_output_from_spectrometer_restructured, True)


        Else

            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer,
                                   instance_uv_vis_spectrometer.rawsample_output_from_spectrometer,
                                   instance_nir_spectrometer.x_axis_pixel_buffer,
                                   instance_nir_spectrometer.rawsample_output_from_spectrometer,
                                   instance_uv_vis_spectrometer.x_axis_wavelength_buffer,
                                   instance_uv_vis_spectrometer.rawsample_output_from_spectrometer_restructured,
                                   instance_nir_spectrometer.x_axis_wavelength_buffer,
                                   instance_nir_spectrometer.rawsample_output_from_spectrometer_restructured, True)

        End If

    End Sub

    ''' <summary>
    ''' This is the fallback when no tool flag is set. Unprocessed output goes on the pixel axis,
    ''' and the restructured output on the wavelength axis.
    ''' </summary>
    Private Sub rawsample_measurement_plotting_without_any_curve_fit(ByRef series_name() As String)

        If (bool_simple_mode = True) Then

            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.rawsample_output_from_spectrometer,
                       instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.rawsample_output_from_spectrometer_restructured, True)


        Else

            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.rawsample_output_from_spectrometer,
                                  instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.rawsample_output_from_spectrometer,
                                  instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.rawsample_output_from_spectrometer_restructured,
                                  instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.rawsample_output_from_spectrometer_restructured, True)

        End If

    End Sub

#End Region


#Region "Processing of sample measurements at given reference values"

    ''' <summary>
    ''' Uses the same flag priority as the raw plotting dispatcher and GetReferenceMeas, so
    ''' transmission is plotted for the same tool whose reference was used.
    ''' </summary>
    Private Sub sample_measurement_plotting_transmission(ByRef series_name() As String)

        If (status_of_data_processing_tools.bool_Spline) Then

            transmission_measurement_plotting_with_spline(series_name)
        ElseIf (status_of_data_processing_tools.bool_SavitzkyGolay = True AndAlso status_of_data_processing_tools.bool_SC30T = True) Then
            transmission_measurement_plotting_with_SG_SC30T(series_name)
        ElseIf (status_of_data_processing_tools.bool_SC30T = True) Then
            transmission_measurement_plotting_with_SC30T(series_name)
        ElseIf (status_of_data_processing_tools.bool_SC30 = True) Then
            transmission_measurement_plotting_with_SC30(series_name)
        ElseIf (status_of_data_processing_tools.bool_SavitzkyGolay = True) Then

            transmission_measurement_plotting_with_SG(series_name)
        ElseIf (status_of_data_processing_tools.bool_MOA = True) Then
            transmission_measurement_plotting_with_MOA(series_name)
        ElseIf (status_of_data_processing_tools.bool_Lagrange = True) Then

            transmission_measurement_plotting_with_Lagrange(series_name)
        Else
            transmission_measurement_plotting_without_any_curve_fit(series_name)
        End If

    End Sub

#Region "Processed transmission_measurement Plotting-Sub routine"

    ''' <summary>
    ''' The Lagrange transmission buffer lies on the filtered axes, like the Lagrange reference. The
    ''' same array is the y data for both the pixel and the wavelength plot.
    ''' </summary>
    Private Sub transmission_measurement_plotting_with_Lagrange(ByRef series_name() As String)

        If (bool_simple_mode = True) Then

            SimplePlot(series_name, instance_common_spectrometer.x_axis_pixel_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_transmission,
                       instance_common_spectrometer.x_axis_wavelength_buffer_filtered, instance_common_spectrometer.y_axis_plot_temp_transmission, True)

        Else

            ExtendedViewPlotVISNIR(series_name, instance_uv_vis_spectrometer.x_axis_pixel_buffer_filtered,
                                   instance_uv_vis_spectrometer.y_axis_plot_temp_transmission,
                                   instance_nir_spectrometer.x_axis_pixel_buffer_filtered,
                                   instance_nir_spectrometer.y_axis_plot_temp_transmission,
                                   instance_uv_vis_spectrometer.x_axis_wavelength_buffer_filtered,
                                   instance_uv_vis_spectrometer.y_axis_plot_temp_transmission,
                                   instance_nir_spectrometer.x_axis_wavelength_buffer_filtered,
                                   instance_nir_spectrometer.y_axis_plot_temp_transmission, True)


        End If

    End Sub

#End Region

#End Region

#End Region

#End Region

#End Region 'Functions


End Class
