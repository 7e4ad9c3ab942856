' Sizes the x-axis and measurement buffers of a spectrometer object and runs the dark measurement.
' The initialization routine derives every array size from the pixel count and from whether
' calibration fit coefficients exist. It also sets the form-level isBASkit flag, which the later
' measurement code reads. The dark measurement starts firmware reads on worker threads and joins
' them before processing the dark arrays in place. Processing merges BASkit channels, interpolates
' defective BIM pixels and restructures the data for wavelength mode, writing into the
' restructured arrays sized during initialization. Plotting and export then use the shared
' current_data_series.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Threading 'for the use of threading
Imports SPECview_7_1.spectrometer_communication
Imports ZedGraph
Imports System.Runtime.InteropServices
Imports System.Media
Imports Microsoft.VisualBasic.PowerPacks


Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the identity pixel axis and, when calibrated, a wavelength axis limited to the valid
    ''' pixel range. It then allocates the output arrays. Example: pixel_number 1024, clamped start
    ''' 10 and end 1000 give restructured arrays with UBound 990 (991 elements). With no_sub_pixels
    ''' 4, the spline arrays get UBound 3960.
    ''' </summary>
    Private Sub initialize_SPECview_variables_for_measurement(ByRef spectrometer_instance As spectrometer_communication, ByRef mysc30Twrap As SC30TWrapper)
        Dim start_pixel, end_pixel As Integer
        Dim pixel_number As Integer
        pixel_number = spectrometer_instance.general_properties._pixel_per_line

        ' BASkit is only accepted in simple mode; in any other mode the checkbox is cleared. The
        ' resulting isBASkit decides whether the second-channel arrays are allocated below.
        If spectrometer_instance.firmware_interface.BASkitrecognized(spectrometer_instance) Then
            Load_gui_defaults.Enabling_BASkitGUI(True)
            If bool_simple_mode Then
                baskit_ON_CheckBox.Checked = True
                isBASkit = True
            Else
                MsgBox("BASKit is not supported together with other MSM", MsgBoxStyle.Information, "specview 7.2")
                baskit_ON_CheckBox.Checked = False
                isBASkit = False
            End If
        Else
            Load_gui_defaults.Enabling_BASkitGUI(False)
            isBASkit = False
        End If

        ' ReDim without Preserve discards the previous axis, so element i always holds pixel index
        ' i.
        ReDim spectrometer_instance.x_axis_pixel_buffer(pixel_number - 1)
        'set the initial x-axis values to the pixel
        For num_meas_dat_pt As Integer = 0 To pixel_number - 1
            spectrometer_instance.x_axis_pixel_buffer(num_meas_dat_pt) = num_meas_dat_pt
        Next

        ' A calibration is used when either fit coefficient is nonzero. Otherwise start_pixel
        ' and end_pixel stay 0.
        If spectrometer_instance.general_properties._fit_0 <> 0 Or _
           spectrometer_instance.general_properties._fit_1 <> 0 Then

            'determine the end and start pixel of the valid range of the calibrated output_data
            start_pixel = special_function.wavelegth_to_pixel_sync(spectrometer_instance.general_properties, spectrometer_instance.format_converted_comment_line_properties.i_sc30_minimum_wavelength)
            ' Both range ends come from the SC30 minimum and maximum wavelengths in the converted
            ' comment line properties.
            end_pixel = special_function.wavelegth_to_pixel_sync(spectrometer_instance.general_properties, spectrometer_instance.format_converted_comment_line_properties.i_sc30_maximum_wavelength)
            'define the valid range of the calibrated output_data
            spectrometer_instance.minimum_valid_pixel = CInt(start_pixel)
            ' These valid-pixel values are stored before the clamping further down, so they keep
            ' the unclamped results of the conversion.
            spectrometer_instance.maximum_valid_pixel = CInt(end_pixel)

            ' When SC30T is switched on, a return value of 1 takes the availability flag and the
            ' wavelength axis from the wrapper. Any other result switches the setting off. When
            ' the setting is off from the start, bool_SC30T_dataset_available keeps whatever value
            ' it already had.
            If SC30TSet.Default.SC30TSwitchOn1 = True Then
                If special_function.SC30T_A_MatrixMSMData(spectrometer_instance, mysc30Twrap) = 1 Then
                    bool_SC30T_dataset_available = mysc30Twrap.dataset_isAvailable
                    Dim data_SC30T(CInt(mysc30Twrap.getAsize() - 1)) As Double
                    ' Each Single is converted through its string form, so the Double gets the
                    ' decimal value CStr shows rather than the widened binary value. For example,
                    ' 0.1F becomes 0.1 instead of 0.100000001490116.
                    data_SC30T = Array.ConvertAll(Of Single, Double)(mysc30Twrap.getXWaveA, Function(a As Single) Double.Parse(CStr(a)))
                    spectrometer_instance.x_axis_wavelengthSC30T_buffer = data_SC30T
                Else
                    SC30TSet.Default.SC30TSwitchOn1 = False
                    bool_SC30T_dataset_available = False
                    MsgBox("Caution: SC30T Start is switched off in settings, so no A-Matrix is available!", MsgBoxStyle.Information)
                End If
            End If
            ' Clamping keeps the loop below and all restructured array sizes inside 0 to
            ' pixel_number - 1.
            If start_pixel < 0 Then
                start_pixel = 0
            End If
            If end_pixel > pixel_number - 1 Then
                end_pixel = pixel_number - 1
            End If

            ' Each pass grows both arrays by one element, so they end with end_pixel - start_pixel
            ' + 1 elements. Element 0 corresponds to start_pixel; with start 10, element 0 holds
            ' pixel 10 and its wavelength.
            For num_meas_dat_pt As Integer = start_pixel To end_pixel
                ReDim Preserve spectrometer_instance.x_axis_wavelength_buffer(num_meas_dat_pt - start_pixel)
                ReDim Preserve spectrometer_instance.x_axis_pixel_buffer_restructured(num_meas_dat_pt - start_pixel)
                spectrometer_instance.x_axis_pixel_buffer_restructured(num_meas_dat_pt - start_pixel) = num_meas_dat_pt
                spectrometer_instance.x_axis_wavelength_buffer(num_meas_dat_pt - start_pixel) = special_function.pixel_to_wavelength_sync(spectrometer_instance.general_properties, num_meas_dat_pt)
            Next
            'the calibration fit can be changed
            spectrometer_instance.x_axis_change_possible = True
        Else 'the original fit is the default fit
            ' Without a fit, the wavelength buffers are not rebuilt here and the x axis stays in
            ' pixels.
            spectrometer_instance.x_axis_change_possible = False
        End If
        ' define data arrays for measurements
        'note here that the UBound of data array is (# of pixels - 1). So if 1024pixels then 0 to 1023 
        ReDim Preserve spectrometer_instance.dark_output_from_spectrometer(pixel_number - 1)
        ReDim Preserve spectrometer_instance.reference_output_from_spectrometer(pixel_number - 1)
        ReDim Preserve spectrometer_instance.rawsample_output_from_spectrometer(pixel_number - 1)
        ReDim Preserve spectrometer_instance.transmission_output_from_spectrometer(pixel_number - 1)
        ReDim Preserve spectrometer_instance.absorbance_output_from_spectrometer(pixel_number - 1)
        ReDim Preserve spectrometer_instance.irradiance_output_from_spectrometer(pixel_number - 1)
        ' The second-channel dark array is needed by dark_measurement_data_processing when the
        ' BASkit channels are merged.
        If isBASkit Then
            ReDim Preserve spectrometer_instance.dark_output_from_spectrometer2(pixel_number - 1)
            ReDim Preserve spectrometer_instance.reference_output_from_spectrometer2(pixel_number - 1)
            ReDim Preserve spectrometer_instance.transmission_output_from_spectrometer2(pixel_number - 1)
            ReDim Preserve spectrometer_instance.absorbance_output_from_spectrometer2(pixel_number - 1)
        End If

        ' This is the same calibrated condition as above, rewritten with Not and And. Using
        ' end_pixel - start_pixel as UBound gives these arrays the same length as
        ' x_axis_wavelength_buffer.
        If Not (spectrometer_instance.general_properties._fit_0 = 0 And spectrometer_instance.general_properties._fit_1 = 0) Then            'the calibration fit is valid and is/will be used
            ReDim Preserve spectrometer_instance.dark_output_from_spectrometer_restructured(end_pixel - start_pixel)
            ReDim Preserve spectrometer_instance.dark_output_with_SC30(end_pixel - start_pixel)
            If bool_SC30T_dataset_available Then
                ' The SC30T arrays are sized from the wrapper's A size, not from the valid pixel
                ' range.
                ReDim Preserve spectrometer_instance.dark_output_with_SC30T(CInt(mysc30Twrap.getAsize() - 1))
                ReDim Preserve spectrometer_instance.reference_output_with_SC30T(CInt(mysc30Twrap.getAsize() - 1))
                ReDim Preserve spectrometer_instance.rawsample_output_with_SC30T(CInt(mysc30Twrap.getAsize() - 1))
                ReDim Preserve spectrometer_instance.transmission_output_with_SC30T(CInt(mysc30Twrap.getAsize() - 1))
                ReDim Preserve spectrometer_instance.absorbance_output_with_SC30T(CInt(mysc30Twrap.getAsize() - 1))
                If bool_irradiance_possible Then
                    ReDim Preserve spectrometer_instance.irradiance_output_with_SC30T(CInt(mysc30Twrap.getAsize() - 1))
                End If
            End If

            ReDim Preserve spectrometer_instance.reference_output_from_spectrometer_restructured(end_pixel - start_pixel)
            ReDim Preserve spectrometer_instance.reference_output_with_SC30(end_pixel - start_pixel)
            ' The spline arrays have UBound equal to the range width times no_sub_pixels, matching
            ' the filtered wavelength axis allocated below.
            ReDim Preserve spectrometer_instance.reference_output_with_spline((end_pixel - start_pixel) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)

            ReDim Preserve spectrometer_instance.rawsample_output_from_spectrometer_restructured(end_pixel - start_pixel)
            ReDim Preserve spectrometer_instance.rawsample_output_with_SC30(end_pixel - start_pixel)
            ReDim Preserve spectrometer_instance.rawsample_output_with_spline((end_pixel - start_pixel) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)

            ReDim Preserve spectrometer_instance.transmission_output_from_spectrometer_restructured(end_pixel - start_pixel)
            ReDim Preserve spectrometer_instance.transmission_output_with_SC30(end_pixel - start_pixel)
            ReDim Preserve spectrometer_instance.transmission_output_with_spline((end_pixel - start_pixel) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)

            ReDim Preserve spectrometer_instance.absorbance_output_from_spectrometer_restructured(end_pixel - start_pixel)
            ReDim Preserve spectrometer_instance.absorbance_output_with_SC30(end_pixel - start_pixel)
            ReDim Preserve spectrometer_instance.absorbance_output_with_spline((end_pixel - start_pixel) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
            If isBASkit Then
                ReDim Preserve spectrometer_instance.transmission_output_from_spectrometer_restructured2(end_pixel - start_pixel)
                ReDim Preserve spectrometer_instance.absorbance_output_from_spectrometer_restructured2(end_pixel - start_pixel)
            End If
            If bool_irradiance_possible Then
                ReDim Preserve spectrometer_instance.irradiance_output_from_spectrometer_restructured(end_pixel - start_pixel)
                ReDim Preserve spectrometer_instance.irradiance_output_with_SC30(end_pixel - start_pixel)
                ' The irradiance spline array alone is sized from irradiance_wavelength_buffer,
                ' which must already exist at this point.
                ReDim Preserve spectrometer_instance.irradiance_output_with_spline(spectrometer_instance.irradiance_wavelength_buffer.Length - 1)
            End If
        Else
            ' Uncalibrated: the spline arrays span the full pixel range, matching the filtered
            ' pixel axis.
            ReDim Preserve spectrometer_instance.reference_output_with_spline((pixel_number - 1) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
            ReDim Preserve spectrometer_instance.transmission_output_with_spline((pixel_number - 1) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
            ReDim Preserve spectrometer_instance.absorbance_output_with_spline((pixel_number - 1) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
            ReDim Preserve spectrometer_instance.irradiance_output_with_spline((pixel_number - 1) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
        End If
        ' The filtered pixel axis is always built over all pixels. Example: 1024 pixels with
        ' no_sub_pixels 4 give UBound 4092.
        ReDim Preserve spectrometer_instance.x_axis_pixel_buffer_filtered((pixel_number - 1) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
        special_function.create_X_sampling_points(spectrometer_instance.x_axis_pixel_buffer, spectrometer_instance.x_axis_pixel_buffer_filtered, spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
        ' The filtered wavelength axis is built only when calibrated, from the wavelength buffer
        ' filled in the loop above.
        If Not (spectrometer_instance.general_properties._fit_0 = 0 And spectrometer_instance.general_properties._fit_1 = 0) Then
            ReDim Preserve spectrometer_instance.x_axis_wavelength_buffer_filtered((end_pixel - start_pixel) * spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
            special_function.create_X_sampling_points(spectrometer_instance.x_axis_wavelength_buffer, spectrometer_instance.x_axis_wavelength_buffer_filtered, spectrometer_instance.format_converted_comment_line_properties.no_sub_pixels)
        End If

    End Sub

#Region "dark measurement"
    ''' <summary>
    ''' Pauses the timed temperature thread and joins every measurement thread before processing, so
    ''' the dark arrays are complete when read. The temperature thread is resumed on both the normal
    ''' path and the extended-mode error path.
    ''' </summary>
    Private Sub execute_dark_measurement()
        ' Clears the received-bytes display before the new totals are reported.
        event_handling_subroutine.total_bytes_result_update("")
        If bool_timed_temperature_possible Then
            pause_temperature_thread()
        End If
        If bool_simple_mode Then
            'set the progress bar variables
            Refresh_pgb()
            pgb_step1()

            ' The two BASkit channels are read one after another with the blue integration time,
            ' each joined at once so their reads never overlap. The later Join on
            ' thread_measurement then returns immediately.
            If isBASkit Then
                'execute the dark measurement
                thread_measurement = New Threading.Thread(Sub() instance_common_spectrometer.firmware_interface.dark_measurement12(instance_common_spectrometer, 1, baskit_integratTime_blue))
                thread_measurement.Start()
                thread_measurement.Join()

                Dim second_dark_thread As New Threading.Thread(Sub() instance_common_spectrometer.firmware_interface.dark_measurement12(instance_common_spectrometer, 2, baskit_integratTime_blue))
                second_dark_thread.Start()
                second_dark_thread.Join()

            Else
                'execute the dark measurement
                thread_measurement = New Threading.Thread(Sub() instance_common_spectrometer.firmware_interface.dark_measurement(instance_common_spectrometer))
                thread_measurement.Start()
            End If
            pgb_step2()
            If bool_working_in_Mschart Then
                ' current_data_series changes only in Mschart mode; otherwise its previous value
                ' is used for plotting and export.
                current_data_series = Mschart.mschart_format_for_dark_measurement
            End If
            thread_measurement.Join()
            pgb_step3()
            dark_measurement_data_processing(instance_common_spectrometer)
            ' The byte count is read after processing, once all reads have finished.
            Dim number_of_received_bytes As Integer = instance_common_spectrometer.hardware_interface.total_bytes_received
            event_handling_subroutine.total_bytes_result_update(number_of_received_bytes.ToString())
        ElseIf bool_extended_mode Then
            'set the progress bar variables
            Refresh_pgb()
            pgb_step1()

            'execute the dark measurement
            thread_measurement = New Threading.Thread(Sub()
                                                          Parallel.Invoke(New Action() {Sub() instance_uv_vis_spectrometer.firmware_interface.dark_measurement(instance_uv_vis_spectrometer), _
                                                                                        Sub() instance_nir_spectrometer.firmware_interface.dark_measurement(instance_nir_spectrometer)})
                                                      End Sub)
            thread_measurement.Start()
            pgb_step2()
            If bool_working_in_Mschart Then
                current_data_series = Mschart.mschart_format_for_dark_measurement
            End If
            thread_measurement.Join()
            pgb_step3()
            ' Failures inside Parallel.Invoke arrive as an AggregateException. In that case the
            ' base exception's message is shown, the temperature thread is resumed, and the method
            ' returns before plotting and export.
            Try
                Parallel.Invoke(New Action() {Sub() dark_measurement_data_processing(instance_uv_vis_spectrometer),
                                              Sub() dark_measurement_data_processing(instance_nir_spectrometer)})
            Catch ex As Exception
                MsgBox(ex.GetBaseException().Message, MsgBoxStyle.Exclamation)
                If bool_timed_temperature_possible Then
                    resume_temperature_thread()
                End If
                Exit Sub
            End Try
            Dim number_of_received_bytes As Integer
            ' Reports the sum of both devices' received bytes.
            number_of_received_bytes = instance_uv_vis_spectrometer.hardware_interface.total_bytes_received + instance_nir_spectrometer.hardware_interface.total_bytes_received
            event_handling_subroutine.total_bytes_result_update(number_of_received_bytes.ToString())
        End If
        ' This tail runs after either mode; if neither mode flag is set, only these steps run.
        pgb_step4()
        dark_measurement_plotting(current_data_series)
        export_measurement_data.append_parameters_to_datatable(bool_simple_mode, current_data_series, Nothing)
        If bool_timed_temperature_possible Then
            resume_temperature_thread()
        End If
    End Sub

    ''' <summary>
    ''' Works in place on the given spectrometer's dark arrays, so the order matters. The BASkit
    ''' merge runs first, then BIM pixel interpolation on the merged data, then restructuring into
    ''' the wavelength-range arrays.
    ''' </summary>
    Private Sub dark_measurement_data_processing(ByRef spectrometer_instance As spectrometer_communication)
        'start dark measurement
        'check and correct the dark output for unstable NIR pixels: 
        '   - translation frequency (phono effect)
        '   - unstable pixels
        '   - uncal range
        'the following interpolation is done
        '   - dark_output_from_spectrometer
        Dim crysovercritrion As Single = 0
        If isBASkit Then
            If dividedView = False Then
                ' The crossover wavelength becomes a fractional pixel position held in a Single.
                ' Example: a crossover of 512.3 keeps pixels 0 to 512 from channel 1 and takes
                ' pixel 513 onward from dark_output_from_spectrometer2.
                crysovercritrion = special_function.wavelegth_to_pixel_sync(spectrometer_instance.general_properties, baskitCrossOverWave)
                For num_meas_dat_pt As Integer = 0 To spectrometer_instance.dark_output_from_spectrometer.Length - 1
                    If num_meas_dat_pt < crysovercritrion Then
                        spectrometer_instance.dark_output_from_spectrometer(num_meas_dat_pt) = spectrometer_instance.dark_output_from_spectrometer(num_meas_dat_pt)
                    Else
                        spectrometer_instance.dark_output_from_spectrometer(num_meas_dat_pt) = spectrometer_instance.dark_output_from_spectrometer2(num_meas_dat_pt)
                    End If
                Next
            End If
        End If

        ' The Contains check on the electronic type string is case-sensitive, so only types
        ' containing the exact text BIM get defective-pixel interpolation.
        If spectrometer_instance.general_properties._electronic_type_and_version.Contains("BIM") Then
            special_function.NIR_defective_pixel_interpolation(spectrometer_instance, spectrometer_instance.dark_output_from_spectrometer)
        End If

        'start dark measurement data restructuring
        'restructure_measurement_array_for_wavelength_mode function restructures current_location_of_input_pointer array and returns restructured output array as current_location_of_output_pointer
        If bool_x_axis_in_wavelength Then
            special_function.restructure_measurement_array_for_wavelength_mode(spectrometer_instance, spectrometer_instance.dark_output_from_spectrometer, spectrometer_instance.dark_output_from_spectrometer_restructured)
            If dividedView And isBASkit = True And Not spectrometer_instance.dark_output_from_spectrometer2 Is Nothing Then
                special_function.restructure_measurement_array_for_wavelength_mode(spectrometer_instance, spectrometer_instance.dark_output_from_spectrometer2, spectrometer_instance.dark_output_from_spectrometer_restructured2)
            End If
        End If
        'end dark measurement data restructuring
        'end dark measurements
    End Sub
#End Region


End Class
