' Event handlers for a spectrometer form that move values from the parameter controls into the
' spectrometer objects and keep the chart and export menus in step with them. Simple mode edits
' instance_common_spectrometer alone. Extended mode edits the UV-VIS and NIR instances, and the
' master radio buttons decide which side's edits count and get copied to the other. Each accepted
' change raises device_parameter_change, and the gain handlers also raise
' measurement_parameter_change. Extended-mode plotting reads the shared plot_data_X/plot_data_Y
' arrays, so data_binding_pixels must fill them first.
Imports System.Threading
Imports ZedGraph
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO
Imports MathNet.Numerics.Statistics

Partial Public Class GUI

    Inherits System.Windows.Forms.Form







    ''' <summary>
    ''' Joins two spectra end to end into plot_data_X/plot_data_Y, with X as a running pixel index
    ''' rather than a wavelength. For example, data1_Y = {a,b,c} and data2_Y = {d,e} give X =
    ''' {0,1,2,3,4} and Y = {a,b,c,d,e}. The arrays grow by one slot per point through ReDim
    ''' Preserve. If both inputs are empty, the arrays are not touched and keep their previous
    ''' contents.
    ''' </summary>
    Private Sub data_binding_pixels(ByRef data1_Y As Double(), ByRef data2_Y As Double())
        Dim data_counter As Integer = 0
        Dim count As Integer
        For count = 0 To data1_Y.Length - 1
            ' Both arrays are resized together so they always have the same length for the chart
            ' call.
            ReDim Preserve plot_data_X(0 To data_counter)
            ReDim Preserve plot_data_Y(0 To data_counter)

            plot_data_X(data_counter) = data_counter
            plot_data_Y(data_counter) = data1_Y(count)
            data_counter = data_counter + 1
        Next
        For count = 0 To data2_Y.Length - 1
            ReDim Preserve plot_data_X(0 To data_counter)
            ReDim Preserve plot_data_Y(0 To data_counter)

            plot_data_X(data_counter) = data_counter
            plot_data_Y(data_counter) = data2_Y(count)
            data_counter = data_counter + 1
        Next
    End Sub
    ''' <summary>
    ''' Draws a single series on the MS chart when the MS chart is active. In extended mode x_data
    ''' and y_data are not used; the joined arrays from data_binding_pixels are plotted instead.
    ''' </summary>
    Private Sub plot(ByRef series_name As String, ByRef x_data As Double(), ByRef y_data As Double())
        If bool_working_in_Mschart = True Then
            If bool_simple_mode = True Then
                ' In simple mode the axis range and pixel count come from the single common
                ' spectrometer.
                Mschart_plot_data(x_data, y_data, series_name, instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_common_spectrometer.general_properties._pixel_per_line, 0)
            ElseIf bool_extended_mode = True Then
                ' In extended mode the wavelength range runs from the UV-VIS minimum to the NIR
                ' maximum. The pixel argument is the sum of both pixel counts minus one, for
                ' example 1024 + 256 - 1 = 1279.
                Mschart_plot_data(plot_data_X, plot_data_Y, series_name, instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_uv_vis_spectrometer.general_properties._pixel_per_line + instance_nir_spectrometer.general_properties._pixel_per_line - 1, 0)
            End If
            ' Invalidate marks the chart as needing a repaint, and Update makes that repaint
            ' happen now rather than at the next idle message.
            Chart1.Invalidate()
            Chart1.Update()
        End If
    End Sub
    ''' <summary>
    ''' Plots the visible and NIR data as two separate series, using the combined UV-VIS/NIR
    ''' wavelength range and the combined pixel value as in plot.
    ''' </summary>
    Private Sub plot2(ByRef series_name As String(), ByVal addString As String, ByRef x_visdata As Double(), ByRef y_visdata As Double(), ByRef x_nirdata As Double(), ByRef y_nirdata As Double())
        Mschart_plot_data2(x_visdata, y_visdata, x_nirdata, y_nirdata, series_name, addString, instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_uv_vis_spectrometer.general_properties._pixel_per_line + instance_nir_spectrometer.general_properties._pixel_per_line - 1, 0)
        Chart1.Invalidate()
        Chart1.Update()
    End Sub
    ''' <summary>
    ''' Plots two data sets from the same device, so both the range and the pixel count come from
    ''' instance_common_spectrometer.
    ''' </summary>
    Private Sub plot2LedView(ByRef series_name As String(), ByVal addString As String, ByRef x_visdata As Double(), ByRef y_visdata As Double(), ByRef x_visdata2 As Double(), ByRef y_visdata2 As Double())
        Mschart_plot_data2(x_visdata, y_visdata, x_visdata2, y_visdata2, series_name, addString, instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_common_spectrometer.general_properties._pixel_per_line, 0)
        Chart1.Invalidate()
        Chart1.Update()
    End Sub

    ''' <summary>
    ''' Reads the master selection from the radio buttons. If none of the three is checked,
    ''' operating_master_spectrometer keeps its old value.
    ''' </summary>
    Private Sub find_master_spectrometer()
        If rb_uv_vis_master.Checked = True Then
            operating_master_spectrometer = enum_master_spectrometer.UV_VIS
        ElseIf rb_none_master.Checked = True Then
            operating_master_spectrometer = enum_master_spectrometer.None
        ElseIf rb_nir_master.Checked = True Then
            operating_master_spectrometer = enum_master_spectrometer.NIR
        End If
    End Sub

    Private Sub tb_integration_time_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_integration_time.TextChanged
        Dim temp_single As Single = 1
        If tb_integration_time.Text.Contains(",") Then
            Dim localstr As String = tb_integration_time.Text
            localstr = localstr.Replace(",", ".")
            tb_integration_time.Text = localstr
            tb_integration_time.SelectionStart = localstr.Length
        End If
        ' With the comma replaced, the text is parsed with '.' as the decimal separator whatever
        ' the culture. Text that does not parse leaves the device value unchanged and raises no
        ' event.
        If Single.TryParse(tb_integration_time.Text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, temp_single) Then
            instance_common_spectrometer.integration_time = temp_single
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Text that is not an integer is ignored, so no event is raised while the box holds something
    ''' like an empty string.
    ''' </summary>
    Private Sub tb_average_scan_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_average_scan.TextChanged
        If Integer.TryParse(tb_average_scan.Text, temp_int) Then
            instance_common_spectrometer.average_scan = Convert.ToInt32(tb_average_scan.Text)
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Only the exact items "Low" and "High" change the flags, and each sets one flag and clears
    ''' the other. Both events are raised even when the selection matches neither item, for example
    ''' when it is cleared.
    ''' </summary>
    Private Sub cb_digital_gain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_digital_gain.SelectedIndexChanged
        If cb_digital_gain.SelectedItem = "Low" Then
            instance_common_spectrometer.low_digital_gain = True
            instance_common_spectrometer.high_digital_gain = False
        ElseIf cb_digital_gain.SelectedItem = "High" Then
            instance_common_spectrometer.high_digital_gain = True
            instance_common_spectrometer.low_digital_gain = False
        End If
        RaiseEvent measurement_parameter_change()
        RaiseEvent device_parameter_change()
    End Sub

    ''' <summary>
    ''' The track value is stored in tenths and shown with format "#.#". For example, 25 gives
    ''' "2.5", 20 gives "2" and 5 gives ".5". A value of 0 formats as an empty string, which fails
    ''' TryParse, so the gain and the events are then left alone.
    ''' </summary>
    Private Sub trb_analog_gain_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trb_analog_gain.ValueChanged
        lb_analog_gain_display.Text = (trb_analog_gain.Value / 10).ToString("#.#")

        If Single.TryParse(lb_analog_gain_display.Text, temp_single) Then
            instance_common_spectrometer.analog_gain = Convert.ToSingle(lb_analog_gain_display.Text.ToString())
            RaiseEvent measurement_parameter_change()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Applies only when no master is set or UV-VIS is the master. With NIR as master, edits here
    ''' are ignored, because this box is then driven from the NIR side.
    ''' </summary>
    Private Sub tb_integration_time_uv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_integration_time_uv.TextChanged
        If rb_none_master.Checked = True Or rb_uv_vis_master.Checked = True Then
            ' If the text does not parse, the UV-VIS time stays as it was, but the mirroring and
            ' the event below still run.
            If Integer.TryParse(tb_integration_time_uv.Text, temp_int) Then
                instance_uv_vis_spectrometer.integration_time = Convert.ToInt32(tb_integration_time_uv.Text)
            End If

            If rb_uv_vis_master.Checked = True Then
                instance_nir_spectrometer.integration_time = instance_uv_vis_spectrometer.integration_time
                ' Writing the NIR box raises its TextChanged. That handler runs only with no
                ' master or NIR master, so it does nothing here and the two boxes cannot feed each
                ' other back and forth.
                tb_integration_time_nir.Text = instance_uv_vis_spectrometer.integration_time.ToString()
            End If

            ' The master is read again from the radio buttons before the event, so listeners see
            ' the current selection.
            find_master_spectrometer()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the UV-VIS integration time. The value is accepted only when
    ''' UV-VIS is master or no master is set, and it is copied to NIR only when UV-VIS is master.
    ''' </summary>
    Private Sub tb_average_scan_uv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_average_scan_uv.TextChanged
        If rb_none_master.Checked = True Or rb_uv_vis_master.Checked = True Then
            If Integer.TryParse(tb_average_scan_uv.Text, temp_int) Then
                instance_uv_vis_spectrometer.average_scan = Convert.ToInt32(tb_average_scan_uv.Text)
            End If
            If rb_uv_vis_master.Checked = True Then
                instance_nir_spectrometer.average_scan = instance_uv_vis_spectrometer.average_scan
                tb_average_scan_nir.Text = instance_uv_vis_spectrometer.average_scan.ToString()
            End If
            find_master_spectrometer()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Sets the UV-VIS digital gain flags. Under UV-VIS master it copies both flags and the combo
    ''' selection to NIR. The NIR combo's own handler is guarded against UV-VIS master, so it does
    ''' not echo the change back.
    ''' </summary>
    Private Sub cb_digital_gain_uv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_digital_gain_uv.SelectedIndexChanged
        If rb_none_master.Checked = True Or rb_uv_vis_master.Checked = True Then
            If cb_digital_gain_uv.SelectedItem = "Low" Then
                instance_uv_vis_spectrometer.low_digital_gain = True
                instance_uv_vis_spectrometer.high_digital_gain = False
            ElseIf cb_digital_gain_uv.SelectedItem = "High" Then
                instance_uv_vis_spectrometer.high_digital_gain = True
                instance_uv_vis_spectrometer.low_digital_gain = False
            End If
            If rb_uv_vis_master.Checked = True Then
                instance_nir_spectrometer.low_digital_gain = instance_uv_vis_spectrometer.low_digital_gain
                instance_nir_spectrometer.high_digital_gain = instance_uv_vis_spectrometer.high_digital_gain
                cb_digital_gain_nir.SelectedItem = cb_digital_gain_uv.SelectedItem
            End If
            find_master_spectrometer()
            RaiseEvent measurement_parameter_change()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Converts the UV-VIS track value to tenths, as in the simple-mode handler. Under UV-VIS
    ''' master it also moves the NIR track bar and label to match.
    ''' </summary>
    Private Sub trb_analog_gain_uv_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trb_analog_gain_uv.ValueChanged
        If rb_none_master.Checked = True Or rb_uv_vis_master.Checked = True Then
            lb_analog_gain_display_uv.Text = (trb_analog_gain_uv.Value / 10).ToString("#.#")
            If Single.TryParse(lb_analog_gain_display_uv.Text, temp_single) Then
                instance_uv_vis_spectrometer.analog_gain = Convert.ToSingle(lb_analog_gain_display_uv.Text.ToString())
            End If
            If rb_uv_vis_master.Checked = True Then
                instance_nir_spectrometer.analog_gain = instance_uv_vis_spectrometer.analog_gain
                ' Setting the NIR track bar raises its ValueChanged. That handler skips its body
                ' because NIR is not the master.
                trb_analog_gain_nir.Value = trb_analog_gain_uv.Value
                lb_analog_gain_display_nir.Text = lb_analog_gain_display_uv.Text
            End If
            find_master_spectrometer()
            RaiseEvent measurement_parameter_change()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the UV-VIS handler with the roles swapped. The NIR value is accepted with no master
    ''' or NIR master and pushed to UV-VIS only under NIR master.
    ''' </summary>
    Private Sub tb_integration_time_nir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_integration_time_nir.TextChanged
        If rb_none_master.Checked = True Or rb_nir_master.Checked = True Then
            If Integer.TryParse(tb_integration_time_nir.Text, temp_int) Then
                instance_nir_spectrometer.integration_time = Convert.ToInt32(tb_integration_time_nir.Text)
            End If
            If rb_nir_master.Checked = True Then
                instance_uv_vis_spectrometer.integration_time = instance_nir_spectrometer.integration_time
                tb_integration_time_uv.Text = instance_nir_spectrometer.integration_time.ToString()
            End If
            find_master_spectrometer()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Applies the NIR average scan count, and under NIR master copies it to UV-VIS and its text
    ''' box.
    ''' </summary>
    Private Sub tb_average_scan_nir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_average_scan_nir.TextChanged
        If rb_none_master.Checked = True Or rb_nir_master.Checked = True Then
            If Integer.TryParse(tb_average_scan_nir.Text, temp_int) Then
                instance_nir_spectrometer.average_scan = Convert.ToInt32(tb_average_scan_nir.Text)
            End If
            If rb_nir_master.Checked = True Then
                instance_uv_vis_spectrometer.average_scan = instance_nir_spectrometer.average_scan
                tb_average_scan_uv.Text = instance_nir_spectrometer.average_scan.ToString()
            End If
            find_master_spectrometer()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Sets the NIR digital gain flags, and under NIR master copies them and the combo selection to
    ''' the UV-VIS side.
    ''' </summary>
    Private Sub cb_digital_gain_nir_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_digital_gain_nir.SelectedIndexChanged
        If rb_none_master.Checked = True Or rb_nir_master.Checked = True Then
            If cb_digital_gain_nir.SelectedItem = "Low" Then
                instance_nir_spectrometer.low_digital_gain = True
                instance_nir_spectrometer.high_digital_gain = False
            ElseIf cb_digital_gain_nir.SelectedItem = "High" Then
                instance_nir_spectrometer.high_digital_gain = True
                instance_nir_spectrometer.low_digital_gain = False
            End If
            If rb_nir_master.Checked = True Then
                instance_uv_vis_spectrometer.low_digital_gain = instance_nir_spectrometer.low_digital_gain
                instance_uv_vis_spectrometer.high_digital_gain = instance_nir_spectrometer.high_digital_gain
                cb_digital_gain_uv.SelectedItem = cb_digital_gain_nir.SelectedItem
            End If
            find_master_spectrometer()
            RaiseEvent measurement_parameter_change()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' Applies the NIR analog gain in tenths. Under NIR master the UV-VIS track bar and label are
    ''' set to the same value.
    ''' </summary>
    Private Sub trb_analog_gain_nir_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trb_analog_gain_nir.ValueChanged
        If rb_none_master.Checked = True Or rb_nir_master.Checked = True Then
            lb_analog_gain_display_nir.Text = (trb_analog_gain_nir.Value / 10).ToString("#.#")
            If Single.TryParse(lb_analog_gain_display_nir.Text, temp_single) Then
                instance_nir_spectrometer.analog_gain = Convert.ToSingle(lb_analog_gain_display_nir.Text.ToString())
            End If
            If rb_nir_master.Checked = True Then
                instance_uv_vis_spectrometer.analog_gain = instance_nir_spectrometer.analog_gain
                trb_analog_gain_uv.Value = trb_analog_gain_nir.Value
                lb_analog_gain_display_uv.Text = lb_analog_gain_display_nir.Text
            End If
            find_master_spectrometer()
            RaiseEvent measurement_parameter_change()
            RaiseEvent device_parameter_change()
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both on the button that becomes checked and on the one that becomes
    ''' unchecked, so switching masters runs two of these handlers.
    ''' </summary>
    Private Sub rb_none_master_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_none_master.CheckedChanged
        buttons_after_no_master()
    End Sub

    ''' <summary>
    ''' Besides updating the buttons, choosing a master calls load_master_settings.
    ''' </summary>
    Private Sub rb_nir_master_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_nir_master.CheckedChanged
        buttons_after_nir_master()
        load_master_settings()
    End Sub

    Private Sub rb_uv_vis_master_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_uv_vis_master.CheckedChanged
        buttons_after_uv_master()
        load_master_settings()
    End Sub

    ''' <summary>
    ''' Disables only the controls of the active mode. If neither mode flag is set, nothing is
    ''' disabled.
    ''' </summary>
    Private Sub lock_device_parameters()
        If bool_simple_mode = True Then
            tb_integration_time.Enabled = False
            tb_average_scan.Enabled = False
            cb_digital_gain.Enabled = False
            trb_analog_gain.Enabled = False
        ElseIf bool_extended_mode = True Then
            tb_integration_time_uv.Enabled = False
            tb_average_scan_uv.Enabled = False
            cb_digital_gain_uv.Enabled = False
            trb_analog_gain_uv.Enabled = False
            tb_integration_time_nir.Enabled = False
            tb_average_scan_nir.Enabled = False
            cb_digital_gain_nir.Enabled = False
            trb_analog_gain_nir.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Re-enables exactly the controls that lock_device_parameters disables for the same mode.
    ''' </summary>
    Private Sub unlock_device_parameters()
        If bool_simple_mode = True Then
            tb_integration_time.Enabled = True
            tb_average_scan.Enabled = True
            cb_digital_gain.Enabled = True
            trb_analog_gain.Enabled = True
        ElseIf bool_extended_mode = True Then
            tb_integration_time_uv.Enabled = True
            tb_average_scan_uv.Enabled = True
            cb_digital_gain_uv.Enabled = True
            trb_analog_gain_uv.Enabled = True
            tb_integration_time_nir.Enabled = True
            tb_average_scan_nir.Enabled = True
            cb_digital_gain_nir.Enabled = True
            trb_analog_gain_nir.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Resets the continuous counter and sets up the ZedGraph axes and range for the current mode
    ''' before acting on the new check state. Entering continuous mode locks the device parameters.
    ''' Leaving it cancels running workers, unlocks the parameters and clears all ZedGraph curves.
    ''' </summary>
    Private Sub chb_continuous_mode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chb_continuous_mode.CheckedChanged
        continuous_measurement_count = 0
        zed_toggle_visibility()
        ZED_X_axis_default_title()
        ZED_X_axis_default_label()
        If bool_simple_mode = True Then
            Zed_graph_module.set_chart_range(instance_common_spectrometer)
        ElseIf bool_extended_mode = True Then
            Zed_graph_module.set_chart_range(instance_uv_vis_spectrometer, instance_nir_spectrometer)
        End If
        If chb_continuous_mode.CheckState = CheckState.Unchecked Then
            stop_all_continuous_measurements()
            unlock_device_parameters()
            zg1.GraphPane.CurveList.Clear()
            buttons_on_exiting_continuous_measurement()
        ElseIf chb_continuous_mode.CheckState = CheckState.Checked Then
            lock_device_parameters()
            zed_add_legend_entry()
            buttons_on_entering_continuous_measurement()
        End If
    End Sub

    ''' <summary>
    ''' Sets the continuous refresh count. TryParse writes the parsed value straight into
    ''' continuous_measurement_count_from_user. Text that is not a number, or a number equal to or
    ''' above const_continuous_measurement_count, makes it 100 instead, and only the too-large case
    ''' shows a message.
    ''' </summary>
    Private Sub tb_refresh_count_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_refresh_count.TextChanged
        If Integer.TryParse(tb_refresh_count.Text, continuous_measurement_count_from_user) Then
            If Convert.ToInt32(tb_refresh_count.Text) < const_continuous_measurement_count Then
                continuous_measurement_count_from_user = Convert.ToInt32(tb_refresh_count.Text)
            Else
                continuous_measurement_count_from_user = 100
                MsgBox("Refresh count should be less than " & const_continuous_measurement_count.ToString, MsgBoxStyle.Information, module_name)
            End If
        Else
            continuous_measurement_count_from_user = 100
        End If
    End Sub

    ''' <summary>
    ''' Sends a cancel request to each busy background worker. CancelAsync only sets
    ''' CancellationPending, so each worker stops when its own code checks that flag, not at once.
    ''' </summary>
    Private Sub stop_all_continuous_measurements() 'stop continuous measurement
        If bgwrk_dark.IsBusy = True Then
            bgwrk_dark.CancelAsync()
        End If
        If bgwrk_reference.IsBusy = True Then
            bgwrk_reference.CancelAsync()
        End If
        If bgwrk_sample.IsBusy = True Then
            bgwrk_sample.CancelAsync()
        End If
        If bgwrk_irradiance.IsBusy = True Then
            bgwrk_irradiance.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Each branch ends by setting SelectedIndex to -1 so the same item can be picked again. That
    ''' raises this handler once more with SelectedItem Nothing, which matches no case. "Always"
    ''' skips the reset, so it stays shown as the active choice.
    ''' </summary>
    Private Sub cb_clear_graph_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_clear_graph.SelectedIndexChanged
        Dim string_dataset As String = ""
        Select Case cb_clear_graph.SelectedItem
            Case "All"
                ' The parameter table and the counters are cleared only after the user confirms,
                ' but the combo is reset whatever the answer.
                If MsgBox("Clear all chart data?", MsgBoxStyle.YesNo, "Clear all") = MsgBoxResult.Yes Then
                    If bool_working_in_Mschart = True Then
                        Chart1.Annotations.Clear()
                        clear_all_ms_chart()
                    Else
                        ZED_do_you_need_to_backup()
                        clear_all_ZED_graph()
                        continuous_measurement_count = 0
                    End If
                    bool_clear_always = False
                    ' string_dataset starts empty here. For "Last" it is first passed to
                    ' clear_last_ms_chart before it reaches clear_parameters_data_table.
                    clear_parameters_data_table(bool_simple_mode, "All", string_dataset)
                    reset_measurement_counters()
                End If
                cb_clear_graph.SelectedIndex = -1
            Case "Last"
                If bool_working_in_Mschart = True Then 'if working in ms chart
                    Chart1.Annotations.Clear()
                    clear_last_ms_chart(string_dataset)
                Else
                    ' In continuous (ZedGraph) mode only a message is shown, but the parameter
                    ' table below is still cleared for "Last".
                    MsgBox("Option not available in 'Continuous mode'", MsgBoxStyle.Information, module_name)
                End If
                bool_clear_always = False
                clear_parameters_data_table(bool_simple_mode, "Last", string_dataset)
                cb_clear_graph.SelectedIndex = -1
            Case "Selection"
                If bool_working_in_Mschart = True Then
                    Chart1.Annotations.Clear()
                    generate_list_of_available_curves_MSchart()
                Else
                    MsgBox("Option not available in 'Continuous mode'", MsgBoxStyle.Information, module_name)
                End If
                bool_clear_always = False
                clear_parameters_data_table(bool_simple_mode, "Selection", string_dataset)
                cb_clear_graph.SelectedIndex = -1
            Case "Always"
                If bool_working_in_Mschart = True Then
                    Chart1.Annotations.Clear()
                Else
                    ZED_do_you_need_to_backup()
                End If
                reset_measurement_counters()
                continuous_measurement_count = 0
                ' With bool_clear_always set, the chart is meant to be cleared before each new
                ' measurement. Choosing any other clear option turns it back off.
                bool_clear_always = True
        End Select
        Me.ActiveControl = Chart1
    End Sub

    ''' <summary>
    ''' Sets all four measurement-type counters back to zero.
    ''' </summary>
    Friend Sub reset_measurement_counters()
        count_of_dark_measurement_performed = 0
        count_of_reference_measurement_performed = 0
        count_of_sample_measurement_performed = 0
        count_of_irradiance_measurement_performed = 0
    End Sub
    ''' <summary>
    ''' Exports the chart as Excel, image or text. Because the condition uses And rather than
    ''' AndAlso, the save dialog is always shown before bool_save_completed is checked. The curve
    ''' lists are built on the UI thread, and then the Excel and text writers run on
    ''' thread_save_data.
    ''' </summary>
    Private Sub cb_export_graph_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_export_graph.SelectedIndexChanged
        Dim export_selection As String = cb_export_graph.SelectedItem
        Select Case export_selection
            Case "Excel file"
                If ask_user_for_location_to_save("EXCEL files (*.xls)|*.xls|EXCEL files (*.xlsx)|*.xlsx") = True And bool_save_completed = True Then
                    If bool_working_in_Mschart = True Then
                        generate_list_of_available_curves()
                    Else
                        populate_datatables_from_ZED_graph()
                    End If
                    ' The Excel writer runs on a separate thread so the form stays responsive. Any
                    ' exception it throws is caught and reported in a message box.
                    thread_save_data = New Thread(Sub()
                                                      Try
                                                          If bool_working_in_Mschart = True Then
                                                              excel_save_data_MSChart()
                                                          Else
                                                              excel_save_data_ZED()
                                                          End If
                                                      Catch ex As Exception
                                                          MsgBox("Failed during excel save", MsgBoxStyle.Critical, module_name)
                                                      End Try
                                                  End Sub)
                    thread_save_data.Start()
                ElseIf bool_save_completed = False Then
                    MsgBox("Previous operation is still executing", MsgBoxStyle.Information, module_name)
                End If
            Case "Image file"
                If ask_user_for_location_to_save("JPEG files (*.jpg)|*.jpg|PNG files (*.png)|*.png|BMP files (*.bmp)|*.bmp|TIFF files (*.tiff)|*.tiff") = True And bool_save_completed = True Then
                    If bool_working_in_Mschart = True Then
                        ' Image export runs on the UI thread, with no separate thread.
                        save_image_MSchart()
                    Else
                        save_image_ZEDgraph()
                    End If
                ElseIf bool_save_completed = False Then
                    MsgBox("Previous operation is still executing", MsgBoxStyle.Information, module_name)
                End If
            Case "Text file"
                If ask_user_for_location_to_save("TEXT files (*.txt)|*.txt") = True And bool_save_completed = True Then
                    If bool_working_in_Mschart = True Then
                        generate_list_of_available_curves()
                    Else
                        populate_datatables_from_ZED_graph()
                    End If
                    thread_save_data = New Thread(Sub()
                                                      text_save_data()
                                                  End Sub)
                    thread_save_data.Start()
                ElseIf bool_save_completed = False Then
                    MsgBox("Previous operation is still executing", MsgBoxStyle.Information, module_name)
                End If
        End Select
        ' Resetting the selection lets the same export be chosen again, and it fires this handler
        ' once more with no selected item.
        cb_export_graph.SelectedIndex = -1
        Me.ActiveControl = Chart1
        Me.Update()
    End Sub

    'curve fitting check and verification check
    Private Sub clb_curvefitting_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clb_curvefitting.ItemCheck
        ' ItemCheck fires before the check state changes, so setting e.NewValue decides the final
        ' state. Item 4 cannot be checked unless bool_SC30_dataset_available is set, and the user
        ' is told why. Unchecking it always stays unchecked.
        If e.Index = 4 Then
            If bool_SC30_dataset_available = False And e.NewValue = CheckState.Checked Then
                e.NewValue = CheckState.Unchecked
                MsgBox("SC30 cannot be activated because SC30 dataset is not available", MsgBoxStyle.Information)
            ElseIf bool_SC30_dataset_available = True And e.NewValue = CheckState.Unchecked Then
                e.NewValue = CheckState.Unchecked
            End If
        End If
        ' Item 3 is refused the same way when bool_SC30T_dataset_available is false, but with no
        ' message.
        If e.Index = 3 Then
            If bool_SC30T_dataset_available = False And e.NewValue = CheckState.Checked Then
                e.NewValue = CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any change of selection in the curve fitting list refreshes the state of the data processing
    ''' tools.
    ''' </summary>
    Private Sub clb_curvefitting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clb_curvefitting.SelectedIndexChanged
        Me.data_processing_tools_status()
    End Sub


End Class
