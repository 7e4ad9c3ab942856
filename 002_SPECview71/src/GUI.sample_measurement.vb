Imports System.Threading

Partial Public Class GUI
    Inherits Form





    ''' <summary>
    ''' Execute a new Sample measurement
    ''' </summary>
    ''' <remarks>
    ''' First data acquisition is executed, systematically named "thread_measurement"; then data processing and finally chart format.
    ''' </remarks>
    Private Sub execute_sample_measurement()

        ' Acquisition, dark subtraction and processing, plotting, then export of parameters, in
        ' that order; the byte display is cleared first and refilled after processing.
        event_handling_subroutine.total_bytes_result_update("")

        If bool_timed_temperature_possible = True Then
            pause_temperature_thread()
        End If

        'VIS A
        If bool_simple_mode = True Then
            ' Simple mode is checked first, so with both mode flags set only the common
            ' spectrometer is measured; with neither set no measurement runs, yet plotting and
            ' export below still do.
            Me.Refresh_pgb()
            Me.pgb_step1()

            If isBASkit Then
                instance_common_spectrometer.firmware_interface.initReset(instance_common_spectrometer, True)
                ' Channel 1 and channel 2 are measured one after the other: each thread is joined
                ' before the next initReset, so the two acquisitions never overlap. The later Join
                ' on thread_measurement then returns at once.
                thread_measurement = New Thread(Sub() instance_common_spectrometer.firmware_interface.light_measurement12(instance_common_spectrometer, 1, baskit_integratTime_blue))
                thread_measurement.Start()
                thread_measurement.Join()

                instance_common_spectrometer.firmware_interface.initReset(instance_common_spectrometer, False)
                Dim thread_measurement2 As New Thread(Sub() instance_common_spectrometer.firmware_interface.light_measurement12(instance_common_spectrometer, 2, baskit_integratTime_blue))
                thread_measurement2.Start()
                thread_measurement2.Join()
            Else
                'measurement (wrapper-function) of SYMENIA-spectrometer in another thread
                thread_measurement = New Thread(Sub() instance_common_spectrometer.firmware_interface.light_measurement(instance_common_spectrometer))
                ' Not joined here: the progress update and chart format capture below run while
                ' the device measures.
                thread_measurement.Start()
            End If

            Me.pgb_step2()

            ' save current chart's XML format for temporary reset
            If bool_working_in_Mschart = True Then
                ' Only refreshed when working in the chart; otherwise current_data_series keeps
                ' the value from the previous measurement and is still passed to plotting and
                ' export.
                current_data_series = Mschart.mschart_format_for_sample_measurement()
            End If

            'wait for the end of the data acquisition
            thread_measurement.Join()
            Me.pgb_step3()

            'Calculation can be done in the same thread, since the data acquisition is done
            sample_measurement_data_processing(instance_common_spectrometer, ComSC30T)

            Dim total_bytes_received As Integer = instance_common_spectrometer.hardware_interface.total_bytes_received

            event_handling_subroutine.total_bytes_result_update(total_bytes_received.ToString)

            'NIR & VIS
        ElseIf bool_extended_mode = True Then
            Me.Refresh_pgb()
            Me.pgb_step1()

            ' Parallel.Invoke sits in its own Thread so this method can advance the progress bar
            ' and save the chart format while both devices measure; Parallel.Invoke returns only
            ' after both measurements end, and the Join below waits for that.
            thread_measurement = New Thread(Sub()
                                                Parallel.Invoke(Sub() instance_uv_vis_spectrometer.firmware_interface.light_measurement(instance_uv_vis_spectrometer),
                                                                Sub() instance_nir_spectrometer.firmware_interface.light_measurement(instance_nir_spectrometer)
                                                                )
                                            End Sub)

            thread_measurement.Start()

            Me.pgb_step2()

            ' save current chart's XML format for temporary reset

            If bool_working_in_Mschart = True Then
                current_data_series = Mschart.mschart_format_for_sample_measurement()
            End If

            thread_measurement.Join()
            Me.pgb_step3()

            ' Both devices are processed at the same time on pool threads; the shown steps write
            ' to the instance and wrapper passed in but read the same shared settings. An
            ' exception from either is caught here, its message is shown, and plotting and
            ' export below are skipped.
            Try
                Parallel.Invoke(Sub() sample_measurement_data_processing(instance_uv_vis_spectrometer, VIS_SC30T),
                               Sub() sample_measurement_data_processing(instance_nir_spectrometer, NIR_SC30T)
                               )
            Catch ex As Exception
                MsgBox(ex.GetBaseException().Message)
                If bool_timed_temperature_possible = True Then
                    resume_temperature_thread()
                End If
                Exit Sub
            End Try

            ' Byte count shown is the sum over both devices' hardware interfaces.
            Dim total_bytes_received As Integer = instance_uv_vis_spectrometer.hardware_interface.total_bytes_received + instance_nir_spectrometer.hardware_interface.total_bytes_received

            event_handling_subroutine.total_bytes_result_update((total_bytes_received).ToString)

        End If

        Me.pgb_step4()

        ' Raw takes precedence over transmission and absorbance; with none of the three set,
        ' transmission is plotted.
        If bool_sampleRaw = True Then

            sample_measurement_plotting_raw(current_data_series)
        Else
            If bool_transmission = True Then
                ' plot data series
                sample_measurement_plotting_transmission(current_data_series)

            ElseIf bool_absorbance = True Then
                ' plot data series
                sample_measurement_plotting_absorbance(current_data_series)
            Else
                ' used for non initialized state
                sample_measurement_plotting_transmission(current_data_series)
            End If
        End If

        'Parameters:
        export_measurement_data.append_parameters_to_datatable(bool_simple_mode, current_data_series, status_of_data_processing_tools)

        ' Matches the pause at the start; both depend on the same shared flag.
        If bool_timed_temperature_possible = True Then
            resume_temperature_thread()
        End If

    End Sub

    '----------------------------------------------------------------------------------------------------
    'Data Processing:
    '----------------------------------------------------------------------------------------------------

    Private Sub sample_measurement_data_processing(ByRef spectrometer_instance As spectrometer_communication, ByRef my30Twrap As SC30TWrapper)

        ' Pixel mode takes no SC30T wrapper, so SC30 and SC30T correction only run in wavelength
        ' mode.
        If bool_x_axis_in_wavelength = True Then
            sample_measurement_data_processing_wave(spectrometer_instance, my30Twrap)
        Else
            sample_measurement_data_processing_pix(spectrometer_instance)
        End If
    End Sub

    ''' <summary>
    ''' Wavelength mode: dark subtraction with BASkit channel handling, restructure into wavelength
    ''' order, one pre-filter, SC30T or SC30, transmission/absorbance or raw storage, then optional
    ''' spline on the results.
    ''' </summary>
    Private Sub sample_measurement_data_processing_wave(ByRef spectrometer_instance As spectrometer_communication, ByRef mySC30TWrap As SC30TWrapper)
        Dim temp_data_buffer_minus_dark() As Double = {}
        Dim temp_data_buffer_minus_dark_restructured() As Double = {}
        Dim temp_data_buffer_minus_dark2() As Double = {}
        Dim temp_data_buffer_minus_dark_restructured2() As Double = {}
        Dim temp_data_buffer_minus_dark_sc30() As Double = {}
        Dim temp_data_SC30T() As Double = {}
        Dim crossover_index As Single = 0

        ' need a temp buffer variable because there is no subtraction between 2 arrays

        ' integration time and number of iterations are taken into account (i.e. doubled here!) in "subtract_dark_from_light_measurement"

        ' subtract Dark data from Light measured values 
        ' does not care about save or normal mode because normal mode also uses dark cal data
        ' does not care about measured no. of pixels because it uses no. of pixels detected by driver

        'If the baskit mode is enabled, calculate the index of the crossoverpixel
        If isBASkit = True And dividedView = False Then
            ' The crossover pixel is only computed for the combined view; in divided view it stays
            ' 0, so the "i < crossover_index" split below never picks the first pair.
            crossover_index = special_function.wavelegth_to_pixel_sync(spectrometer_instance.general_properties, baskitCrossOverWave)
        End If

        ' Restructured buffers are sized from the reference array, not the dark array, so the
        ' restructure call is handed an array of reference length.
        ReDim temp_data_buffer_minus_dark_restructured(spectrometer_instance.reference_output_from_spectrometer_restructured.Length - 1)

        If dividedView = True And isBASkit = True Then
            ReDim temp_data_buffer_minus_dark_restructured2(spectrometer_instance.reference_output_from_spectrometer_restructured.Length - 1)
        End If

        ReDim temp_data_buffer_minus_dark_sc30(spectrometer_instance.reference_output_from_spectrometer_restructured.Length - 1)


        'Strip the Darkinfo from the obtained data and append the data to the corresponding dataset
        ReDim temp_data_SC30T(mySC30TWrap.getAsize - 1)
        ' Loop length comes from the dark array, so every light array read here must be at least
        ' that long. Transmission, absorbance and the temp buffer grow one slot per pass with old
        ' values kept, ending at the dark length; with an empty dark array nothing runs and the
        ' buffer stays empty.
        For i As Integer = 0 To spectrometer_instance.dark_output_from_spectrometer.Length - 1
            ReDim Preserve spectrometer_instance.transmission_output_from_spectrometer(i)
            ReDim Preserve spectrometer_instance.absorbance_output_from_spectrometer(i)
            ReDim Preserve temp_data_buffer_minus_dark(i)

            If isBASkit = False Then
                temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)
            Else
                temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)

                'If there is a rawdataset from light_measurement12 fill the arry from there
                'divide them (to have the naming "transmission_output_from_spectrometer")
                'append
                If dividedView = True And Not spectrometer_instance.light_output_from_spectrometer2 Is Nothing Then
                    ReDim Preserve temp_data_buffer_minus_dark2(i)
                    temp_data_buffer_minus_dark2(i) = spectrometer_instance.light_output_from_spectrometer2(i) - spectrometer_instance.dark_output_from_spectrometer2(i)
                Else
                    'Fill it from the datasource like at BIS or BII or BIM
                    'If the index is below the crossovwerindex take data from the first array
                    If i < crossover_index Then
                        temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)
                    Else
                        'Else take it from the light_output_from_spectrometer2 - dark_output_from_spectrometer2 
                        If Not spectrometer_instance.light_output_from_spectrometer2 Is Nothing AndAlso spectrometer_instance.light_output_from_spectrometer2.Length > 0 Then
                            temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer2(i) - spectrometer_instance.dark_output_from_spectrometer2(i)
                        Else
                            If dividedView = True Then
                                ReDim Preserve temp_data_buffer_minus_dark2(i)
                                temp_data_buffer_minus_dark2(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)
                            Else
                                temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)
                            End If

                        End If

                    End If
                End If

            End If
        Next

        ' loading data from another BIM
        If spectrometer_instance.general_properties._electronic_type_and_version.Contains("BIM") = True Then
            ' Defective-pixel interpolation is applied only to the first-channel buffer, and only
            ' when the electronic type string contains "BIM".
            special_function.NIR_defective_pixel_interpolation(spectrometer_instance, temp_data_buffer_minus_dark)
        End If

        ' restructure data series in order of increasing wavelength successively
        special_function.restructure_measurement_array_for_wavelength_mode(spectrometer_instance, temp_data_buffer_minus_dark, temp_data_buffer_minus_dark_restructured)

        ' temp_data_buffer_minus_dark2 starts as an empty array and is only set to Nothing at the
        ' end, so this test passes whenever divided BASkit view is on.
        If dividedView = True And isBASkit = True And Not temp_data_buffer_minus_dark2 Is Nothing Then
            special_function.restructure_measurement_array_for_wavelength_mode(spectrometer_instance, temp_data_buffer_minus_dark2, temp_data_buffer_minus_dark_restructured2)
        End If


        ' transfer new wavelength axis values from start up data to real data array
        Dim new_x_data() As Double = spectrometer_instance.x_axis_wavelength_buffer

        ''''MOVING AVERAGE
        If status_of_data_processing_tools.bool_MOA = True Then
            ' Only one pre-filter runs, in the order MOA, Lagrange, Savitzky-Golay. MOA leaves
            ' new_x_data unchanged.
            temp_data_buffer_minus_dark_restructured = special_function.smoothing_moa(temp_data_buffer_minus_dark_restructured, MOA_smoothing_width)

            If dividedView = True And isBASkit = True And Not temp_data_buffer_minus_dark2 Is Nothing Then
                temp_data_buffer_minus_dark_restructured2 = special_function.smoothing_moa(temp_data_buffer_minus_dark_restructured2, MOA_smoothing_width)
            End If

            'LAGRANGE
        ElseIf status_of_data_processing_tools.bool_Lagrange = True Then
            new_x_data = spectrometer_instance.x_axis_wavelength_buffer_filtered
            temp_data_buffer_minus_dark_restructured = special_function.lagrange(spectrometer_instance.x_axis_wavelength_buffer, temp_data_buffer_minus_dark_restructured, new_x_data)
            spectrometer_instance.x_axis_wavelength_buffer_filtered = new_x_data

            'SAVITZKY-GOLAY
        ElseIf status_of_data_processing_tools.bool_SavitzkyGolay = True Then

            ' The y data and the x axis on the next line are both built with savitzkyGolay_size so
            ' their lengths agree. The second channel is not filtered in divided view; the message
            ' below reports that.
            temp_data_buffer_minus_dark_restructured = special_function.getSavitzkyGolayFiltered_Y(spectrometer_instance.x_axis_wavelength_buffer, temp_data_buffer_minus_dark_restructured, savitzkyGolay_size, savitzkyGolay_order)
            spectrometer_instance.x_axis_wavelength_buffer_with_SG = special_function.getSavitzkyGolayFiltered_X(spectrometer_instance.x_axis_wavelength_buffer, savitzkyGolay_size)
            new_x_data = spectrometer_instance.x_axis_wavelength_buffer_with_SG
            spectrometer_instance.rawsample_output_with_SG = temp_data_buffer_minus_dark_restructured

            If dividedView = True And isBASkit = True And status_of_data_processing_tools.bool_SavitzkyGolay = True Then
                MsgBox("Pre-Filter like SG not supported for BASkit in divided View!", MsgBoxStyle.Information, "specview 7.2")
            End If
        End If

        'SC30T
        If status_of_data_processing_tools.bool_SC30T = True Then

            'SAVITZKY-GOLAY
            If status_of_data_processing_tools.bool_SavitzkyGolay = True Then

                'Calculation
                ReDim temp_data_SC30T(spectrometer_instance.reference_output_with_SG_SC30T.Length - 1)

                ' The output array is sized from the SC30T reference of the same path, so sample
                ' and reference reach the ratio below with the same length; the size set from
                ' getAsize earlier is discarded.
                mySC30TWrap.sc30T_calculationXY(temp_data_buffer_minus_dark_restructured, new_x_data, sc30T_alpha2, SC30TSet.Default.DoFactorize, "Sample_Raw", temp_data_SC30T, spectrometer_instance.x_axis_wavelength_buffer_with_SG_SC30T)

                'Write array in Datahandling Objekt if it is not raw data
                If bool_sampleRaw = False Then
                    ' Each ratio pairs the sample with the reference that went through the same
                    ' filter and scatter steps; raw mode stores the sample alone instead.
                    transmission_absorbance_calculation(spectrometer_instance.reference_output_with_SG_SC30T, temp_data_SC30T, spectrometer_instance.transmission_output_with_SG_SC30T, spectrometer_instance.absorbance_output_with_SG_SC30T)
                Else
                    'Write array in Datahandling Objekt if it is Raw data
                    spectrometer_instance.rawsample_output_with_SG_SC30T = temp_data_SC30T
                End If

                If dividedView = True And isBASkit = True Then
                    MsgBox("SG and SC30T is not supported for BASkit in divided View !", MsgBoxStyle.Information, "specview 7.2")
                End If
            Else

                'Calculation
                ReDim temp_data_SC30T(spectrometer_instance.reference_output_with_SC30T.Length - 1)

                mySC30TWrap.sc30T_calculationXY(temp_data_buffer_minus_dark_restructured, new_x_data, sc30T_alpha2, SC30TSet.Default.DoFactorize, "Sample_Raw", temp_data_SC30T, spectrometer_instance.x_axis_wavelengthSC30T_buffer)

                'Write array in Datahandling Objekt if it is not raw data
                If bool_sampleRaw = False Then
                    transmission_absorbance_calculation(spectrometer_instance.reference_output_with_SC30T, temp_data_SC30T, spectrometer_instance.transmission_output_with_SC30T, spectrometer_instance.absorbance_output_with_SC30T)
                Else
                    'Write array in Datahandling Objekt if it is Raw data
                    spectrometer_instance.rawsample_output_with_SC30T = temp_data_SC30T
                End If

                If dividedView = True And isBASkit = True Then
                    MsgBox("SC30T is not supported for BASkit in divided View !", MsgBoxStyle.Information, "specview 7.2")
                End If


            End If

            'SC30
        ElseIf status_of_data_processing_tools.bool_SC30 = True Then
            ' SC30 runs only when SC30T is off, on the pre-filtered, restructured sample.
            Dim sc30_temp() As Double = special_function.sc30_calculation(temp_data_buffer_minus_dark_restructured, spectrometer_instance.SC30_dataset, sc30_dia_corr_factor, sc30_dia_col_width, sc30_dia_iteration)
            temp_data_buffer_minus_dark_sc30 = sc30_temp


            'Write array in Datahandling Objekt if it is not raw data
            If bool_sampleRaw = False Then
                transmission_absorbance_calculation(spectrometer_instance.reference_output_with_SC30, temp_data_buffer_minus_dark_sc30, spectrometer_instance.transmission_output_with_SC30, spectrometer_instance.absorbance_output_with_SC30)
            Else
                spectrometer_instance.rawsample_output_with_SC30 = temp_data_buffer_minus_dark_sc30
            End If

        Else
            'Write array in Datahandling Objekt if it is not raw data
            If bool_sampleRaw = False Then
                ' A pre-filtered sample is divided by the reference filtered alike. Second channel
                ' is only computed in divided BASkit view and only when its reference exists.
                transmission_absorbance_calculation(If(status_of_data_processing_tools.bool_MOA Or status_of_data_processing_tools.bool_Lagrange Or status_of_data_processing_tools.bool_SavitzkyGolay, spectrometer_instance.y_axis_plot_temp, spectrometer_instance.reference_output_from_spectrometer_restructured), temp_data_buffer_minus_dark_restructured, spectrometer_instance.transmission_output_from_spectrometer_restructured, spectrometer_instance.absorbance_output_from_spectrometer_restructured)

                'Additional Handling for the second transmission and absorbance dataset
                If isBASkit = True And dividedView = True Then
                    If Not spectrometer_instance.reference_output_from_spectrometer_restructured2 Is Nothing Then
                        transmission_absorbance_calculation(spectrometer_instance.reference_output_from_spectrometer_restructured2, temp_data_buffer_minus_dark_restructured2, spectrometer_instance.transmission_output_from_spectrometer_restructured2, spectrometer_instance.absorbance_output_from_spectrometer_restructured2)
                    End If
                End If
            Else
                ' Raw mode stores the first channel only.
                spectrometer_instance.rawsample_output_from_spectrometer_restructured = temp_data_buffer_minus_dark_restructured
                If isBASkit = True And dividedView = True Then

                    MsgBox("Sample-Output in Raw data for BASkit and separated View not supported", MsgBoxStyle.Information, "specview 7.2")

                End If
            End If
        End If

        'Pass the filtered or original xaxis to the dataset to calculate the spline


        ' transmission calculation and new data series added to x-y-chart in next step
        If status_of_data_processing_tools.bool_Spline = True Then

            ' new curve calculation using spline function
            spectrometer_instance.x_axis_wavelength_buffer_with_spline = spectrometer_instance.x_axis_wavelength_buffer_filtered

            If status_of_data_processing_tools.bool_SC30T = True Then
                'Normal Data
                If bool_sampleRaw = False Then
                    spectrometer_instance.transmission_output_with_spline = special_function.new_spline_interpolation(spectrometer_instance.x_axis_wavelengthSC30T_buffer, spectrometer_instance.transmission_output_with_SC30T, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                    spectrometer_instance.absorbance_output_with_spline = special_function.new_spline_interpolation(spectrometer_instance.x_axis_wavelengthSC30T_buffer, spectrometer_instance.absorbance_output_with_SC30T, spectrometer_instance.x_axis_wavelength_buffer_with_spline)

                Else
                    spectrometer_instance.rawsample_output_with_spline = special_function.new_spline_interpolation(spectrometer_instance.x_axis_wavelengthSC30T_buffer, spectrometer_instance.rawsample_output_with_SC30T, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                End If
            ElseIf status_of_data_processing_tools.bool_SC30 = True Then
                If bool_sampleRaw = False Then
                    spectrometer_instance.transmission_output_with_spline = special_function.new_spline_interpolation(new_x_data, spectrometer_instance.transmission_output_with_SC30, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                    spectrometer_instance.absorbance_output_with_spline = special_function.new_spline_interpolation(new_x_data, spectrometer_instance.absorbance_output_with_SC30, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                Else
                    spectrometer_instance.rawsample_output_with_spline = special_function.new_spline_interpolation(new_x_data, spectrometer_instance.rawsample_output_with_SC30, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                End If
            Else
                If bool_sampleRaw = False Then
                    spectrometer_instance.transmission_output_with_spline = special_function.new_spline_interpolation(new_x_data, spectrometer_instance.transmission_output_from_spectrometer_restructured, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                    spectrometer_instance.absorbance_output_with_spline = special_function.new_spline_interpolation(new_x_data, spectrometer_instance.absorbance_output_from_spectrometer_restructured, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                Else
                    'Spline for RAW-Data of the first column
                    spectrometer_instance.rawsample_output_with_spline = special_function.new_spline_interpolation(new_x_data, spectrometer_instance.rawsample_output_from_spectrometer_restructured, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                End If
            End If

            If isBASkit = True And dividedView = True Then

                MsgBox("Sample-Output with Spline-Fit for BASkit and separated View not supported", MsgBoxStyle.Information, "specview 7.2")

            End If


        End If

        ' The MOA, Lagrange and Savitzky-Golay plots draw the ratios from these.
        spectrometer_instance.y_axis_plot_temp_transmission = spectrometer_instance.transmission_output_from_spectrometer_restructured
        spectrometer_instance.transmission_output_with_SG = spectrometer_instance.transmission_output_from_spectrometer_restructured
        spectrometer_instance.y_axis_plot_temp_absorbance = spectrometer_instance.absorbance_output_from_spectrometer_restructured
        ' Clears only the local references; arrays handed to the instance above stay there.
        temp_data_buffer_minus_dark = Nothing
        temp_data_buffer_minus_dark2 = Nothing


    End Sub

    ''' <summary>
    ''' Pixel mode: dark subtraction with BASkit channel handling, BIM interpolation, one
    ''' pre-filter, optional spline, then ratio against GetReferenceMeas or raw storage; data stay
    ''' in pixel order.
    ''' </summary>
    Private Sub sample_measurement_data_processing_pix(ByRef spectrometer_instance As spectrometer_communication)

        Dim temp_data_buffer_minus_dark() As Double = {}
        Dim temp_data_buffer_minus_dark_restructured() As Double = {}
        Dim crossover_index As Single = 0

        'If there is a rawdataset from light_measurement12 fill the array from there
        'divide them (to have the naming "transmission_output_from_spectrometer")
        'append

        'If the baskit mode is enabled, calculate the index of the crossoverpixel
        If isBASkit = True And dividedView = False Then
            crossover_index = special_function.wavelegth_to_pixel_sync(spectrometer_instance.general_properties, baskitCrossOverWave)
        End If

        'Strip the Darkinfo from the obtained data and append the data to the corresponding dataset
        For i As Integer = 0 To spectrometer_instance.dark_output_from_spectrometer.Length - 1
            ReDim Preserve spectrometer_instance.transmission_output_from_spectrometer(i) 'Resize to index size of darksignal
            ReDim Preserve spectrometer_instance.absorbance_output_from_spectrometer(i) 'Resize to index size of darksignal
            ReDim Preserve temp_data_buffer_minus_dark(i) 'Resize to index size of darksignal

            'no BIM and BIS to merge
            If isBASkit = False Then
                temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)
            ElseIf dividedView = True And Not spectrometer_instance.light_output_from_spectrometer2 Is Nothing Then

                ReDim Preserve spectrometer_instance.transmission_output_from_spectrometer2(i) 'Resize to index size of darksignal
                ReDim Preserve spectrometer_instance.absorbance_output_from_spectrometer2(i) 'Resize to index size of darksignal
                ' In this method temp_data_buffer_minus_dark_restructured holds the second
                ' channel's dark-subtracted values in pixel order; nothing is restructured. It
                ' starts as an empty array and is only set to Nothing at the end, so the later "Is
                ' Nothing" tests pass whenever divided BASkit view is on.
                ReDim Preserve temp_data_buffer_minus_dark_restructured(i) 'Resize to index size of darksignal

                temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)

                temp_data_buffer_minus_dark_restructured(i) = spectrometer_instance.light_output_from_spectrometer2(i) - spectrometer_instance.dark_output_from_spectrometer2(i)

            Else
                'If the index is below the crossovwerindex take data from the first array
                If i < crossover_index Then

                    temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)

                Else
                    'Else take it from the light_output_from_spectrometer2 - dark_output_from_spectrometer2 
                    If Not spectrometer_instance.light_output_from_spectrometer2 Is Nothing AndAlso Not spectrometer_instance.dark_output_from_spectrometer2 Is Nothing Then
                        temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer2(i) - spectrometer_instance.dark_output_from_spectrometer2(i)
                    Else
                        temp_data_buffer_minus_dark(i) = spectrometer_instance.light_output_from_spectrometer(i) - spectrometer_instance.dark_output_from_spectrometer(i)
                    End If
                End If

            End If


        Next


        ' loading data from another BIM 
        'Check if we have a Spectrometer with one ZeiZ array (VIS) or different arrays.
        If spectrometer_instance.general_properties._electronic_type_and_version.Contains("BIM") = True Then

            special_function.NIR_defective_pixel_interpolation(spectrometer_instance, temp_data_buffer_minus_dark)

        End If

        ' transfer new wavelength axis values from start up data to real data array
        Dim new_x_data() As Double = spectrometer_instance.x_axis_pixel_buffer


        ''''MOVING AVERAGE
        If status_of_data_processing_tools.bool_MOA = True Then

            temp_data_buffer_minus_dark = special_function.smoothing_moa(temp_data_buffer_minus_dark, MOA_smoothing_width)
            If dividedView = True And isBASkit = True And Not temp_data_buffer_minus_dark_restructured Is Nothing Then
                temp_data_buffer_minus_dark_restructured = special_function.smoothing_moa(temp_data_buffer_minus_dark_restructured, MOA_smoothing_width)
            End If

            'LAGRANGE
        ElseIf status_of_data_processing_tools.bool_Lagrange = True Then
            new_x_data = spectrometer_instance.x_axis_pixel_buffer_filtered
            temp_data_buffer_minus_dark = special_function.lagrange(spectrometer_instance.x_axis_pixel_buffer, temp_data_buffer_minus_dark, new_x_data)

            spectrometer_instance.x_axis_pixel_buffer_filtered = new_x_data
            If dividedView = True And isBASkit = True And Not temp_data_buffer_minus_dark_restructured Is Nothing Then

                ' x_axis_pixel_buffer_filtered equals new_x_data here, so both channels are
                ' resampled onto the same axis.
                temp_data_buffer_minus_dark_restructured = special_function.lagrange(spectrometer_instance.x_axis_pixel_buffer, temp_data_buffer_minus_dark_restructured, spectrometer_instance.x_axis_pixel_buffer_filtered)
            End If

            'SAVITZKY-GOLAY
        ElseIf status_of_data_processing_tools.bool_SavitzkyGolay = True Then

            temp_data_buffer_minus_dark = special_function.getSavitzkyGolayFiltered_Y(spectrometer_instance.x_axis_pixel_buffer, temp_data_buffer_minus_dark, savitzkyGolay_size, savitzkyGolay_order)
            ' The SG x axis is kept on the instance and rebuilt only when missing or when its
            ' length differs from reference_output_with_SG; otherwise the stored axis is reused.
            If spectrometer_instance.x_axis_pixel_buffer_with_SG Is Nothing Then
                spectrometer_instance.x_axis_pixel_buffer_with_SG = special_function.getSavitzkyGolayFiltered_X(spectrometer_instance.x_axis_pixel_buffer, savitzkyGolay_size)
            ElseIf spectrometer_instance.reference_output_with_SG.Count <> spectrometer_instance.x_axis_pixel_buffer_with_SG.Count Then
                spectrometer_instance.x_axis_pixel_buffer_with_SG = special_function.getSavitzkyGolayFiltered_X(spectrometer_instance.x_axis_pixel_buffer, savitzkyGolay_size)
            End If
            new_x_data = spectrometer_instance.x_axis_pixel_buffer_with_SG
            spectrometer_instance.rawsample_output_with_SG = temp_data_buffer_minus_dark

            If dividedView = True And isBASkit = True And status_of_data_processing_tools.bool_SavitzkyGolay = True Then
                MsgBox("Pre-Filter like SG not supported for BASkit in divided View!", MsgBoxStyle.Information, "specview 7.2")
            End If
        End If


        ' transmission calculation and new data series added to x-y-chart in next step
        If status_of_data_processing_tools.bool_Spline = True Then

            ' __________________________________________ Spline SOS __________________________________________
            ' new curve calculation using spline function

            temp_data_buffer_minus_dark = special_function.new_spline_interpolation(new_x_data, temp_data_buffer_minus_dark, spectrometer_instance.x_axis_pixel_buffer_with_spline)

            new_x_data = spectrometer_instance.x_axis_pixel_buffer_with_spline

        End If


        If bool_sampleRaw = False Then

            Dim temp_reference_data_array() As Double = {}
            temp_reference_data_array = GetReferenceMeas(spectrometer_instance)


            ' transmission calculation and new data series added to x-y-chart in next step
            transmission_absorbance_calculation(temp_reference_data_array, temp_data_buffer_minus_dark, spectrometer_instance.transmission_output_from_spectrometer, spectrometer_instance.absorbance_output_from_spectrometer)
            If dividedView = True And isBASkit = True And Not temp_data_buffer_minus_dark_restructured Is Nothing And Not spectrometer_instance.reference_output_from_spectrometer2 Is Nothing Then


                Dim temp_reference_data_array2() As Double = {}
                ' The second channel is divided by its own reference, as in wavelength mode.
                temp_reference_data_array2 = spectrometer_instance.reference_output_from_spectrometer2

                ' transmission calculation and new data series added to x-y-chart in next step
                transmission_absorbance_calculation(temp_reference_data_array2, temp_data_buffer_minus_dark_restructured, spectrometer_instance.transmission_output_from_spectrometer2, spectrometer_instance.absorbance_output_from_spectrometer2)


            End If
        Else
            spectrometer_instance.rawsample_output_from_spectrometer = temp_data_buffer_minus_dark
            If dividedView = True And isBASkit = True And Not temp_data_buffer_minus_dark_restructured Is Nothing Then

                MsgBox("Sample-Output in Raw data for BASkit and separated View not supported", MsgBoxStyle.Information, "specview 7.2")

            End If
        End If


        spectrometer_instance.y_axis_plot_temp_transmission = spectrometer_instance.transmission_output_from_spectrometer
        spectrometer_instance.transmission_output_with_SG = spectrometer_instance.transmission_output_from_spectrometer
        spectrometer_instance.y_axis_plot_temp_absorbance = spectrometer_instance.absorbance_output_from_spectrometer
        temp_data_buffer_minus_dark = Nothing
        temp_data_buffer_minus_dark_restructured = Nothing
    End Sub

End Class
