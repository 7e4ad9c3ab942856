' Plots dark spectra and runs the reference measurement for the main form, either on one
' spectrometer (simple mode) or on a UV-VIS and an NIR spectrometer together (extended mode).
' execute_reference_measurement pauses the temperature thread, takes light spectra on worker
' threads, joins them, then calls reference_measurement_data_processing. That method subtracts the
' stored dark spectrum pixel by pixel and passes the result through optional smoothing, SC30T or
' SC30 correction and spline resampling. Each stage writes its output into fields of the
' spectrometer_communication instance. reference_measurement_plotting later picks which of those
' fields to draw from the same status_of_data_processing_tools flags, so the dark spectrum must
' already be stored and the flags must not change between processing and plotting.
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Threading
Imports System.Math
Imports SPECview_7_1.event_handling_subroutine
Imports SPECview_7_1.system_interoperability
Imports ZedGraph
Imports SPECview_7_1.datapoints_load_store_and_swap_functions
Imports SPECview_7_1.special_function
Imports SPECview_7_1.Mschart
Imports SPECview_7_1.export_data_frame
Imports SPECview_7_1.export_measurement_data
Imports System.Data.OleDb
Imports MathNet.Numerics.Interpolation
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Button
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports System.Windows.Forms.DataVisualization.Charting
Imports SPECview_7_1.calibration_special_functions
Imports SPECview_7_1.operating_modes
Imports SPECview_7_1.view_switch_handling

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    '************************************************************************************
    'Perform/Receiving a measurement and related actions are handled by this subroutine. 
    'Dark, reference (light-dark), absoption measurement using defined calibration curve 
    '(e.g. Lagrange) of measured data as well as given SC30T dataset.
    'some lines of this subroutine are time critical.
    '************************************************************************************
    'public instance methods

    '*******************************************
    'declaration of data processing tools 
    '*******************************************
    'status values for (data processing) tools and corresponding (SC30T) parameters 


    '*********************************************************
    'END OF DECLARATION OF DATA PROCESSING TOOLS
    '*********************************************************
#Region "dark measurement"
    ''' <summary>
    ''' Draws the stored dark spectrum. Wavelength mode uses the restructured dark arrays and pixel
    ''' mode the raw per-pixel arrays, so a wavelength plot needs the dark data restructured
    ''' beforehand. Only series_name(0) is used for single-series plots; the whole array goes to the
    ''' two-series calls.
    ''' </summary>
    Private Sub dark_measurement_plotting(ByRef series_name() As String)
        'here: X-Y measurements wavelength, intensity (derivative modes not implemented yet)
        If bool_x_axis_in_wavelength Then
            ' Simple mode reads the common spectrometer; extended mode below reads the UV-VIS and
            ' NIR instances.
            If bool_simple_mode Then
                'single spectrometer operation
                'LED (dual spectrometer) View operation
                If dividedView And isBASkit And instance_common_spectrometer.dark_output_from_spectrometer_restructured2 IsNot Nothing Then
                    ' BASkit in divided view draws both channels as two series against the same x
                    ' buffer; this branch is taken only when the second channel's dark data
                    ' exists, otherwise only channel one is plotted below.
                    plot2LedView(series_name, "", _
                                instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.dark_output_from_spectrometer_restructured, _
                                instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.dark_output_from_spectrometer_restructured2)
                Else
                    'normal SPECview software operation on BAS
                    plot(series_name(0), instance_common_spectrometer.x_axis_wavelength_buffer, instance_common_spectrometer.dark_output_from_spectrometer_restructured)
                End If
            ElseIf bool_extended_mode Then
                'dual spectrometer operation
                If dividedView = False Then
                    ' Extended undivided view shows both spectrometers as one curve: the next line
                    ' plots the shared plot_data_X and plot_data_Y fields, so the binding call
                    ' must fill them first and these two calls must stay in this order.
                    data_binding_wavelength(instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer_restructured, instance_nir_spectrometer.dark_output_from_spectrometer_restructured)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    ' Divided view keeps each spectrometer on its own series with its own
                    ' wavelength axis.
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_wavelength_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer_restructured, instance_nir_spectrometer.x_axis_wavelength_buffer, instance_nir_spectrometer.dark_output_from_spectrometer_restructured)
                End If
            End If
        ElseIf bool_x_axis_in_pixel Then
            If bool_simple_mode Then
                'single spectrometer operation
                'LED (dual spectrometer) View operation
                If dividedView And isBASkit And instance_common_spectrometer.dark_output_from_spectrometer2 IsNot Nothing Then
                    plot2LedView(series_name, "", _
                                instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.dark_output_from_spectrometer, _
                                instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.dark_output_from_spectrometer2)
                Else
                    'normal SPECview software operation on BAS
                    plot(series_name(0), instance_common_spectrometer.x_axis_pixel_buffer, instance_common_spectrometer.dark_output_from_spectrometer)
                End If
            ElseIf bool_extended_mode Then
                'dual spectrometer operation
                If dividedView = False Then
                    ' The binding call takes no x buffers, yet the next line plots plot_data_X, so
                    ' the x values come from the binding call as well.
                    data_binding_pixels(instance_uv_vis_spectrometer.dark_output_from_spectrometer, instance_nir_spectrometer.dark_output_from_spectrometer)
                    plot(series_name(0), plot_data_X, plot_data_Y)
                Else
                    plot2(series_name, "", instance_uv_vis_spectrometer.x_axis_pixel_buffer, instance_uv_vis_spectrometer.dark_output_from_spectrometer, instance_nir_spectrometer.x_axis_pixel_buffer, instance_nir_spectrometer.dark_output_from_spectrometer)
                End If
            End If
        End If
    End Sub
#End Region

#Region "reference measurement"


    'Reference measurement: ensure connection to spectrometer, issue light measurement
    '*********************************************************************************
    Private Sub execute_reference_measurement()
        Dim string_result_total_bytes_output_temp As String = ""
        ' The byte counter display is written here before measuring and again after processing
        ' with the total received.
        Call total_bytes_result_update(string_result_total_bytes_output_temp)

        'check if timed temperature and relative measurement settings are set 
        If bool_timed_temperature_possible Then
            ' The temperature thread is held while the spectrometers are read; it is resumed at
            ' the end and on the extended-mode error exit.
            Call pause_temperature_thread()
        End If
        'define the temporary thread object and data processing for each operating mode

        If bool_simple_mode Then

            ' pgb_step1 to pgb_step4 are called at fixed points: before acquisition, while the
            ' hardware reads, after the join and before plotting.
            Refresh_pgb()
            pgb_step1()
            If isBASkit Then
                ' BASkit reads its two channels one after another: initReset with True precedes
                ' channel 1 and with False precedes channel 2. Each thread is joined right away,
                ' so the readings never overlap and the later Join on thread_measurement returns
                ' at once.
                instance_common_spectrometer.firmware_interface.initReset(instance_common_spectrometer, True)
                thread_measurement = New Thread(Sub() instance_common_spectrometer.firmware_interface.light_measurement12(instance_common_spectrometer, 1, baskit_integratTime_blue))
                thread_measurement.Start()
                thread_measurement.Join()
                Call instance_common_spectrometer.firmware_interface.initReset(instance_common_spectrometer, False)
                Dim thread_measurement2 As Thread
                thread_measurement2 = New Thread(Sub() instance_common_spectrometer.firmware_interface.light_measurement12(instance_common_spectrometer, 2, baskit_integratTime_blue))
                thread_measurement2.Start()
                thread_measurement2.Join()
            Else
                ' Other devices read on a worker thread while the GUI thread advances the progress
                ' bar and prepares the chart series; the Join below must come before processing,
                ' which reads the light arrays.
                thread_measurement = New Thread(Sub() instance_common_spectrometer.firmware_interface.light_measurement(instance_common_spectrometer))
                thread_measurement.Start()
            End If
            'next steps (plotting) involve interaction with handles of the gui
            pgb_step2()
            If bool_working_in_Mschart Then
                ' When Mschart is not in use, current_data_series keeps its previous value, and
                ' that value is what gets plotted and appended at the end.
                current_data_series = Mschart.mschart_format_for_reference_measurement()
            End If
            Call thread_measurement.Join()
            ' Simple mode hands ComSC30T to processing as the wrapper, while extended mode gives
            ' each spectrometer its own wrapper.
            pgb_step3()
            'includes automatic generation of file header
            Call reference_measurement_data_processing(instance_common_spectrometer, ComSC30T)
            ' The byte total is read only after processing and shown as text.
            Dim total_bytes_result As Integer = instance_common_spectrometer.hardware_interface.total_bytes_received
            Call total_bytes_result_update(total_bytes_result.ToString)
        ElseIf bool_extended_mode Then
            Refresh_pgb()
            pgb_step1()
            ' Parallel.Invoke blocks until both light measurements finish, so joining this one
            ' outer thread waits for both spectrometers; wrapping it in a thread lets the GUI
            ' steps below run meanwhile.
            thread_measurement = New Thread(Sub() Parallel.Invoke( _
                                            Sub() instance_uv_vis_spectrometer.firmware_interface.light_measurement(instance_uv_vis_spectrometer),
                                            Sub() instance_nir_spectrometer.firmware_interface.light_measurement(instance_nir_spectrometer)))
            thread_measurement.Start()

            'next steps (plotting) involve interaction with handles of the gui
            pgb_step2()
            If bool_working_in_Mschart Then
                current_data_series = Mschart.mschart_format_for_reference_measurement()
            End If
            Call thread_measurement.Join()
            pgb_step3()
            Try
                ' The two spectrometers are processed concurrently, each with its own instance and
                ' SC30T wrapper, so the branches write to separate fields; the shared flags and
                ' settings are only read.
                Parallel.Invoke( _
                        Sub() reference_measurement_data_processing(instance_uv_vis_spectrometer, VIS_SC30T),
                        Sub() reference_measurement_data_processing(instance_nir_spectrometer, NIR_SC30T))
            Catch ex As Exception
                ' A failure in either branch arrives here as one exception. After the message,
                ' the measurement is abandoned without plotting or storing.
                MsgBox(ex.GetBaseException().Message, MsgBoxStyle.Critical, "specview 7.2")
                If bool_timed_temperature_possible Then
                    Call resume_temperature_thread()
                End If
                Exit Sub
            End Try
            'includes automatic generation of file header
            Dim total_bytes_result As Integer = instance_uv_vis_spectrometer.hardware_interface.total_bytes_received + instance_nir_spectrometer.hardware_interface.total_bytes_received
            ' Extended mode shows the sum of bytes received by both spectrometers.
            Call total_bytes_result_update(total_bytes_result.ToString)
        End If
        pgb_step4()
        ' Plotting and the datatable append run only after all processing, since both read the
        ' fields filled above; a failed extended-mode processing never reaches them.
        Call reference_measurement_plotting(current_data_series)
        Call append_parameters_to_datatable(bool_simple_mode, current_data_series, status_of_data_processing_tools)

        'check if timed temperature and relative measurement settings are set 
        If bool_timed_temperature_possible Then
            Call resume_temperature_thread()
        End If
    End Sub


    ''' <summary>
    ''' Builds the reference spectrum of one spectrometer and derives each filtered and corrected
    ''' variant from it. Every step stores its result on spectrometer_instance, and later steps pick
    ''' their input by the same flag precedence: MOA before Lagrange before Savitzky-Golay, then
    ''' SC30T before SC30, then spline. my30Twrap supplies the SC30T calculations for this
    ''' spectrometer.
    ''' </summary>
    Private Sub reference_measurement_data_processing(ByRef spectrometer_instance As spectrometer_communication, ByRef my30Twrap As SC30TWrapper)
        Dim crossPixelindex As Single = 0
        If isBASkit And dividedView = False Then
            ' For a combined BASkit view the crossover wavelength is turned into a pixel position
            ' that splits the spectrum between the two channels; it stays 0 otherwise and is then
            ' unused.
            crossPixelindex = wavelegth_to_pixel_sync(spectrometer_instance.general_properties, baskitCrossOverWave)
        End If

        'substraction of the two arrays containing the intensity (per pixel)
        Dim i1 As Integer
        ' The loop length comes from the dark array. ReDim Preserve grows the reference array one
        ' element per pass and keeps earlier values, so the result ends with exactly as many
        ' elements as the dark array whatever its previous size; the light arrays must be at least
        ' that long.
        For i1 = 0 To spectrometer_instance.dark_output_from_spectrometer.Length - 1
            ReDim Preserve spectrometer_instance.reference_output_from_spectrometer(i1)
            If isBASkit = False Then
                spectrometer_instance.reference_output_from_spectrometer(i1) = spectrometer_instance.light_output_from_spectrometer(i1) - spectrometer_instance.dark_output_from_spectrometer(i1)
            Else
                If dividedView Then
                    spectrometer_instance.reference_output_from_spectrometer(i1) = spectrometer_instance.light_output_from_spectrometer(i1) - spectrometer_instance.dark_output_from_spectrometer(i1)
                    ' The second divided-view channel is computed only when both its light and
                    ' dark arrays exist; otherwise reference_output_from_spectrometer2 is left
                    ' unchanged.
                    If spectrometer_instance.light_output_from_spectrometer2 IsNot Nothing AndAlso spectrometer_instance.dark_output_from_spectrometer2 IsNot Nothing Then
                        ReDim Preserve spectrometer_instance.reference_output_from_spectrometer2(i1)
                        spectrometer_instance.reference_output_from_spectrometer2(i1) = spectrometer_instance.light_output_from_spectrometer2(i1) - spectrometer_instance.dark_output_from_spectrometer2(i1)
                    End If

                Else
                    ' With crossPixelindex 512.4, pixels 0 to 512 take channel one and pixel 513
                    ' onward takes channel two, because the comparison against a Single keeps the
                    ' fractional part.
                    If i1 < crossPixelindex Then
                        spectrometer_instance.reference_output_from_spectrometer(i1) = spectrometer_instance.light_output_from_spectrometer(i1) - spectrometer_instance.dark_output_from_spectrometer(i1)
                    Else
                        spectrometer_instance.reference_output_from_spectrometer(i1) = spectrometer_instance.light_output_from_spectrometer2(i1) - spectrometer_instance.dark_output_from_spectrometer2(i1)
                    End If
                End If
            End If

        Next

        'plotting of restructured data array(s) and saving restructed data to delegate
        'restructure the intensity array to a consistent wavelength / intensity tuple
        '**************Zdefect interpolation***************************************
        If spectrometer_instance.general_properties._electronic_type_and_version.Contains("BIM") Then
            ' Defective-pixel interpolation runs on the raw reference array before restructuring,
            ' so the corrected values feed every later stage in both axis modes.
            Call NIR_defective_pixel_interpolation(spectrometer_instance, spectrometer_instance.reference_output_from_spectrometer)
        End If
        ' xAxisIntermRes tracks the x values that match y_axis_plot_temp: it starts as the
        ' unfiltered axis and is replaced whenever a filter changes the sampling.
        Dim xAxisIntermRes As Double() = {}
        If bool_x_axis_in_wavelength Then
            Call restructure_measurement_array_for_wavelength_mode(spectrometer_instance, spectrometer_instance.reference_output_from_spectrometer, spectrometer_instance.reference_output_from_spectrometer_restructured)
            If dividedView And isBASkit And spectrometer_instance.reference_output_from_spectrometer2 IsNot Nothing Then
                ' The second channel is restructured here, but no filter or correction below
                ' touches it.
                Call restructure_measurement_array_for_wavelength_mode(spectrometer_instance, spectrometer_instance.reference_output_from_spectrometer2, spectrometer_instance.reference_output_from_spectrometer_restructured2)
            End If
            xAxisIntermRes = spectrometer_instance.x_axis_wavelength_buffer
            ' Without a filter the plotted y values are the restructured array itself.
            spectrometer_instance.y_axis_plot_temp = spectrometer_instance.reference_output_from_spectrometer_restructured
            If status_of_data_processing_tools.bool_MOA Then
                ' MOA keeps the wavelength axis, so xAxisIntermRes is not changed.
                spectrometer_instance.y_axis_plot_temp = smoothing_moa(spectrometer_instance.reference_output_from_spectrometer_restructured, MOA_smoothing_width)
            ElseIf status_of_data_processing_tools.bool_Lagrange Then
                xAxisIntermRes = spectrometer_instance.x_axis_wavelength_buffer_filtered
                ' Lagrange evaluates the curve at the points of x_axis_wavelength_buffer_filtered
                ' and writes the same array back; the later SC30T and spline steps use that field
                ' as the matching axis.
                spectrometer_instance.y_axis_plot_temp = lagrange(spectrometer_instance.x_axis_wavelength_buffer, spectrometer_instance.reference_output_from_spectrometer_restructured, xAxisIntermRes)
                spectrometer_instance.x_axis_wavelength_buffer_filtered = xAxisIntermRes
            ElseIf status_of_data_processing_tools.bool_SavitzkyGolay Then
                spectrometer_instance.y_axis_plot_temp = getSavitzkyGolayFiltered_Y(spectrometer_instance.x_axis_wavelength_buffer, spectrometer_instance.reference_output_from_spectrometer_restructured, savitzkyGolay_size, savitzkyGolay_order)
                ' The Savitzky-Golay x-axis is cached on the instance and rebuilt only when
                ' missing or when its count no longer equals the filtered y count, for example
                ' 1000 y values against a cached axis of 990 forces a rebuild.
                If spectrometer_instance.x_axis_wavelength_buffer_with_SG Is Nothing Then
                    spectrometer_instance.x_axis_wavelength_buffer_with_SG = getSavitzkyGolayFiltered_X(spectrometer_instance.x_axis_wavelength_buffer, savitzkyGolay_size)
                Else
                    If spectrometer_instance.y_axis_plot_temp.Count <> spectrometer_instance.x_axis_wavelength_buffer_with_SG.Count() Then
                        spectrometer_instance.x_axis_wavelength_buffer_with_SG = getSavitzkyGolayFiltered_X(spectrometer_instance.x_axis_wavelength_buffer, savitzkyGolay_size)
                    End If
                End If
                xAxisIntermRes = spectrometer_instance.x_axis_wavelength_buffer_with_SG
            End If
        ElseIf bool_x_axis_in_pixel Then
            xAxisIntermRes = spectrometer_instance.x_axis_pixel_buffer
            ' Pixel mode starts from the raw reference array, without restructuring.
            spectrometer_instance.y_axis_plot_temp = spectrometer_instance.reference_output_from_spectrometer
            'restructured arrays are not needed in pixel mode

            If status_of_data_processing_tools.bool_MOA Then
                spectrometer_instance.y_axis_plot_temp = smoothing_moa(spectrometer_instance.reference_output_from_spectrometer, MOA_smoothing_width)
            ElseIf status_of_data_processing_tools.bool_Lagrange Then
                xAxisIntermRes = spectrometer_instance.x_axis_pixel_buffer_filtered
                spectrometer_instance.y_axis_plot_temp = lagrange(spectrometer_instance.x_axis_pixel_buffer, spectrometer_instance.reference_output_from_spectrometer, xAxisIntermRes)
                spectrometer_instance.x_axis_pixel_buffer_filtered = xAxisIntermRes
            ElseIf status_of_data_processing_tools.bool_SavitzkyGolay Then
                spectrometer_instance.y_axis_plot_temp = getSavitzkyGolayFiltered_Y(spectrometer_instance.x_axis_pixel_buffer, spectrometer_instance.reference_output_from_spectrometer, savitzkyGolay_size, savitzkyGolay_order)
                If spectrometer_instance.x_axis_pixel_buffer_with_SG Is Nothing Then
                    spectrometer_instance.x_axis_pixel_buffer_with_SG = getSavitzkyGolayFiltered_X(spectrometer_instance.x_axis_pixel_buffer, savitzkyGolay_size)
                Else
                    If spectrometer_instance.y_axis_plot_temp.Count <> spectrometer_instance.x_axis_pixel_buffer_with_SG.Count() Then
                        spectrometer_instance.x_axis_pixel_buffer_with_SG = getSavitzkyGolayFiltered_X(spectrometer_instance.x_axis_pixel_buffer, savitzkyGolay_size)
                    End If
                End If
                xAxisIntermRes = spectrometer_instance.x_axis_pixel_buffer_with_SG
                ' Only pixel mode stores the Savitzky-Golay result in reference_output_with_SG.
                spectrometer_instance.reference_output_with_SG = spectrometer_instance.y_axis_plot_temp
            End If
        End If
        If dividedView And isBASkit = True Then
            ' In BASkit divided view the filters above have run on the first channel only; the
            ' message informs and does not stop processing.
            If status_of_data_processing_tools.bool_MOA Or status_of_data_processing_tools.bool_Lagrange Or status_of_data_processing_tools.bool_SavitzkyGolay Then
                MsgBox("Pre-Filter like MOA, Langrange or SG not supported for BASkit in divided View!", MsgBoxStyle.Information, "specview 7.2")
            End If
        End If

        'scaling, linearization and filtering in wavelength domain is done inside the SC30T dll). The exception is Savitzky-Golay filtering
        If status_of_data_processing_tools.bool_SC30T Then
            If bool_x_axis_in_wavelength Then
                If status_of_data_processing_tools.bool_Lagrange Then
                    ' Each SC30T call receives the filtered y values together with the x axis that
                    ' matches them: the Lagrange points, the base axis for MOA, or the
                    ' Savitzky-Golay axis, whose results go to separate SG_SC30T fields that
                    ' plotting and spline read only when both flags are set.
                    my30Twrap.sc30T_calculationXY(spectrometer_instance.y_axis_plot_temp, spectrometer_instance.x_axis_wavelength_buffer_filtered, sc30T_alpha2, SC30TSet.Default.DoFactorize, _
                                                  "Reference", spectrometer_instance.reference_output_with_SC30T, spectrometer_instance.x_axis_wavelengthSC30T_buffer) 'load return array into existing variable instead of calling new with DLL
                ElseIf status_of_data_processing_tools.bool_MOA Then
                    my30Twrap.sc30T_calculationXY(spectrometer_instance.y_axis_plot_temp, spectrometer_instance.x_axis_wavelength_buffer, sc30T_alpha2, SC30TSet.Default.DoFactorize, _
                                                  "Reference", spectrometer_instance.reference_output_with_SC30T, spectrometer_instance.x_axis_wavelengthSC30T_buffer)
                ElseIf status_of_data_processing_tools.bool_SavitzkyGolay Then
                    my30Twrap.sc30T_calculationXY(spectrometer_instance.y_axis_plot_temp, spectrometer_instance.x_axis_wavelength_buffer_with_SG, sc30T_alpha2, SC30TSet.Default.DoFactorize, _
                                                  "Reference", spectrometer_instance.reference_output_with_SG_SC30T, spectrometer_instance.x_axis_wavelength_buffer_with_SG_SC30T)
                Else
                    ' Without a filter the raw per-pixel reference goes to sc30T_calculation, and
                    ' the output x axis is taken from the wrapper after the call, converted from
                    ' Single to Double.
                    spectrometer_instance.reference_output_with_SC30T = sc30T_calculation(my30Twrap, spectrometer_instance, spectrometer_instance.reference_output_from_spectrometer, True, sc30T_alpha2, SC30TSet.Default.DoFactorize, "Reference")
                    spectrometer_instance.x_axis_wavelengthSC30T_buffer = Array.ConvertAll(Of Single, Double)(my30Twrap.getXWaveA(), Function(a) Double.Parse(a))
                End If
                If dividedView And isBASkit Then
                    MsgBox("SC30T is not supported for BASkit in divided View!", MsgBoxStyle.Information, "specview 7.2")
                End If
            Else
                ' In pixel mode no SC30T output is computed; only the message is shown.
                MsgBox("SC30T in pixel is not supported!", MsgBoxStyle.Information, "specview 7.2")
            End If
        ElseIf status_of_data_processing_tools.bool_SC30 Then
            If bool_x_axis_in_wavelength Then
                If status_of_data_processing_tools.bool_Lagrange Then
                    ' SC30 takes the Lagrange or MOA output as input; with Savitzky-Golay no SC30
                    ' result is computed in this call, and with no filter the restructured array
                    ' is used.
                    spectrometer_instance.reference_output_with_SC30 = sc30_calculation(spectrometer_instance.y_axis_plot_temp, spectrometer_instance.SC30_dataset, sc30_dia_corr_factor, sc30_dia_col_width, sc30_dia_iteration)
                ElseIf status_of_data_processing_tools.bool_MOA Then
                    spectrometer_instance.reference_output_with_SC30 = sc30_calculation(spectrometer_instance.y_axis_plot_temp, spectrometer_instance.SC30_dataset, sc30_dia_corr_factor, sc30_dia_col_width, sc30_dia_iteration)
                ElseIf status_of_data_processing_tools.bool_SavitzkyGolay Then
                    MsgBox("SC30 dataset is not supported with Savitzky Golay!", MsgBoxStyle.Information, "specview 7.2")
                Else
                    spectrometer_instance.reference_output_with_SC30 = sc30_calculation(spectrometer_instance.reference_output_from_spectrometer_restructured, spectrometer_instance.SC30_dataset, sc30_dia_corr_factor, sc30_dia_col_width, sc30_dia_iteration)
                End If
                If dividedView And isBASkit Then
                    MsgBox("SC30 is not supported for BASkit in divided View!", MsgBoxStyle.Information, "specview 7.2")
                End If
            Else
                MsgBox("SC30 in pixel is not supported!", MsgBoxStyle.Information, "specview 7.2")
            End If
        End If
        If status_of_data_processing_tools.bool_Spline Then
            If bool_x_axis_in_wavelength Then
                ' The spline always resamples onto x_axis_wavelength_buffer_filtered, the same
                ' target axis used by Lagrange.
                spectrometer_instance.x_axis_wavelength_buffer_with_spline = spectrometer_instance.x_axis_wavelength_buffer_filtered
                If status_of_data_processing_tools.bool_SavitzkyGolay AndAlso status_of_data_processing_tools.bool_SC30T Then
                    ' The spline source pair is the last stage that ran: SG plus SC30T, SC30T,
                    ' SC30, or otherwise the filtered or unfiltered curve with its matching
                    ' xAxisIntermRes.
                    spectrometer_instance.reference_output_with_spline = new_spline_interpolation(spectrometer_instance.x_axis_wavelength_buffer_with_SG_SC30T, spectrometer_instance.reference_output_with_SG_SC30T, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                ElseIf status_of_data_processing_tools.bool_SC30T Then
                    'inter disp
                    spectrometer_instance.reference_output_with_spline = new_spline_interpolation(spectrometer_instance.x_axis_wavelengthSC30T_buffer, spectrometer_instance.reference_output_with_SC30T, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                ElseIf status_of_data_processing_tools.bool_SC30 Then
                    spectrometer_instance.reference_output_with_spline = new_spline_interpolation(xAxisIntermRes, spectrometer_instance.reference_output_with_SC30, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                Else
                    spectrometer_instance.reference_output_with_spline = new_spline_interpolation(xAxisIntermRes, spectrometer_instance.y_axis_plot_temp, spectrometer_instance.x_axis_wavelength_buffer_with_spline)
                End If
            Else
                ' In pixel mode the spline target is x_axis_pixel_buffer_filtered and the source
                ' is always the pixel curve, since SC30T and SC30 produce no pixel data.
                spectrometer_instance.x_axis_pixel_buffer_with_spline = spectrometer_instance.x_axis_pixel_buffer_filtered
                'pixel only
                spectrometer_instance.reference_output_with_spline = new_spline_interpolation(xAxisIntermRes, spectrometer_instance.y_axis_plot_temp, spectrometer_instance.x_axis_pixel_buffer_with_spline)
            End If
            If dividedView And isBASkit Then
                MsgBox("Spline fit is not supported for BASkit in divided View at this moment!", MsgBoxStyle.Information, "specview 7.2")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Chooses the plotting routine in the same precedence used by processing, so the series drawn
    ''' is the last stage computed: spline first, then Savitzky-Golay with SC30T, SC30T, SC30,
    ''' Savitzky-Golay, MOA, Lagrange, and finally the plain reference.
    ''' </summary>
    Private Sub reference_measurement_plotting(ByRef series_name() As String)
        If status_of_data_processing_tools.bool_Spline Then
            Call reference_measurement_plotting_with_spline(series_name)
        ElseIf status_of_data_processing_tools.bool_SavitzkyGolay AndAlso status_of_data_processing_tools.bool_SC30T Then
            Call reference_measurement_plotting_with_SG_SC30T(series_name)
        ElseIf status_of_data_processing_tools.bool_SC30T Then
            Call reference_measurement_plotting_with_SC30T(series_name)
        ElseIf status_of_data_processing_tools.bool_SC30 Then
            Call reference_measurement_plotting_with_SC30(series_name)
        ElseIf status_of_data_processing_tools.bool_SavitzkyGolay Then
            Call reference_measurement_plotting_with_SG(series_name)
        ElseIf status_of_data_processing_tools.bool_MOA Then
            Call reference_measurement_plotting_with_MOA(series_name)
        ElseIf status_of_data_processing_tools.bool_Lagrange Then
            Call reference_measurement_plotting_with_Lagrange(series_name)
        Else
            Call reference_measurement_plotting_without_any_curve_fit(series_name)
        End If
    End Sub

    ''' <summary>
    ''' Plots one series from either the wavelength pair or the pixel pair according to the axis
    ''' mode; only series_name(0) is used, and in pixel mode nothing is drawn when hasPix is False.
    ''' </summary>
    Private Sub SimplePlot(ByRef series_name() As String, ByRef Xcom_pix() As Double, ByRef Ycom_pix() As Double, ByRef Xcom_wave() As Double, ByRef Ycom_wave() As Double, hasPix As Boolean)
        If bool_x_axis_in_wavelength Then
            plot(series_name(0), Xcom_wave, Ycom_wave)
        ElseIf bool_x_axis_in_pixel Then
            If hasPix Then
                plot(series_name(0), Xcom_pix, Ycom_pix) 'no pixel data in extended mode
            End If
        End If

    End Sub


#End Region


End Class
