''' <summary>
''' The handlers Load_gui_defaults.GUI_event_handlers attaches to the events of GUI,
''' Window_list_spectrometers and Zed_graph_module; GUI's pieces also call them through Invoke.
''' </summary>
Module event_handling_subroutine

    ''' <summary>
    ''' An operation has started: its text goes to the status bar and the wait cursor shows until
    ''' sub_close_status_of_operation.
    ''' </summary>
    Friend Sub sub_show_status_of_operation(ByVal txt As String)
        GUI.ToolStripStatusLabel1.Text = txt
        GUI.Cursor = Cursors.WaitCursor
    End Sub

    Friend Sub sub_close_status_of_operation()
        GUI.Cursor = Cursors.Default
    End Sub

    Friend Sub UpdateStatusLabel(ByVal txt As String)
        GUI.ToolStripStatusLabel1.Text = txt
    End Sub

    Friend Sub ResetStatusLabel()
        GUI.ToolStripStatusLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' A changed gain goes to the connected devices (the digital gain from their flags, the analog
    ''' gain as set) and makes the stored dark and reference invalid: the sequence starts again at dark.
    ''' </summary>
    Friend Sub handle_change_of_measurement_parameters()
        Dim devices = If(GUI.bool_simple_mode, {GUI.instance_common_spectrometer}, {GUI.instance_uv_vis_spectrometer, GUI.instance_nir_spectrometer})
        For Each device In devices
            If device IsNot Nothing AndAlso device.hardware_interface IsNot Nothing AndAlso device.hardware_interface.data_rate > 0 Then
                device.firmware_interface.set_imagesensor_gain("", device)
                device.firmware_interface.set_adc_gain(device.analog_gain.ToString(Globalization.CultureInfo.InvariantCulture), device)
            End If
        Next
        Load_gui_defaults.buttons_after_parameter_change()
    End Sub

    ''' <summary>
    ''' A changed integration time, average or gain makes the stored dark and reference invalid.
    ''' </summary>
    Friend Sub handle_change_of_device_parameters()
        Load_gui_defaults.buttons_after_parameter_change()
    End Sub

    ''' <summary>
    ''' The continuous-mode countdown to the next measurement.
    ''' </summary>
    Friend Sub timing_update(ByVal status As String)
        GUI.ToolStripStatusLabel1.Text = status
    End Sub

    Friend Sub total_bytes_result_update(ByVal txt As String)
        GUI.tb_receive_bytes.Text = txt
    End Sub

    Friend Sub temperature_result_update(ByVal status As String)
        GUI.tb_temperature_result.Text = status
    End Sub

End Module
