' Writes calibration and configuration values from the spectrometer properties dialog to
' spectrometer firmware: polynomial fit coefficients, ADC range and offset, SC30 datasets and NIR
' temperature-control settings. Each button handler picks its target through GUI.bool_simple_mode
' (the common instance) or GUI.bool_extended_mode (the separate UV/VIS or NIR instance), then
' calls that instance's firmware_interface with the form's text and combo values. Every handler
' disables and relabels its button while it runs, restores it afterwards and sets
' bool_flash_performed. Fit flashing first saves the current coefficients to a text file through
' backup_poly_fit, and SC30 flashing reads a tab-separated file that format_sc30_dataset converts
' and pads, with inform_sc30_status as the public hook that shows section progress.
' format_nir_comment and string_length_correction rebuild a fixed-width NIR comment line from form
' fields.
Partial Public Class spectrometer_properties
    Inherits System.Windows.Forms.Form

    ''################### General ################
    Private Sub format_nir_comment(ByRef comment_line() As String, ByRef _nir_comment_line As String)
        ' Splits the fixed-width comment line into 29 fields by character offset.
        ' _nir_comment_line must hold at least 284 characters, since the last slice covers 274 to
        ' 283, or Substring throws ArgumentOutOfRangeException. comment_line is written up to
        ' index 29, so the caller's array needs at least 30 slots.
        comment_line(0) = _nir_comment_line.Substring(0, 21)                                'Pre
        comment_line(1) = _nir_comment_line.Substring(21, 4)                                'Factor
        comment_line(2) = _nir_comment_line.Substring(25, 5)                                'Ref temp
        comment_line(3) = _nir_comment_line.Substring(30, 3)                                'Pixel
        comment_line(4) = _nir_comment_line.Substring(33, 4)                                'Tact
        comment_line(5) = _nir_comment_line.Substring(37, 3)                                'Twork
        comment_line(6) = _nir_comment_line.Substring(40, 2)                                'Channel
        comment_line(7) = _nir_comment_line.Substring(42, 6)                                'Serial
        comment_line(8) = _nir_comment_line.Substring(48, 47)                               'Pre message
        comment_line(9) = _nir_comment_line.Substring(95, 2)                                'Pre
        comment_line(10) = _nir_comment_line.Substring(97, 19)                              'Seriesnumber
        comment_line(11) = _nir_comment_line.Substring(116, 3)                              'Pre
        comment_line(12) = _nir_comment_line.Substring(119, 15)                             'Date
        comment_line(13) = _nir_comment_line.Substring(134, 4)                              'Pre
        comment_line(14) = _nir_comment_line.Substring(138, 15)                             'Lambda min
        comment_line(15) = _nir_comment_line.Substring(153, 4)                              'Pre
        comment_line(16) = _nir_comment_line.Substring(157, 14)                             'Lambda max
        comment_line(17) = _nir_comment_line.Substring(171, 4)                              'Pre
        comment_line(18) = _nir_comment_line.Substring(175, 17)                             'Smoothing
        comment_line(19) = _nir_comment_line.Substring(192, 4)                              'Pre
        comment_line(20) = _nir_comment_line.Substring(196, 11)                             'Substract ref
        comment_line(21) = _nir_comment_line.Substring(207, 3)                              'Pre
        comment_line(22) = _nir_comment_line.Substring(210, 18)                             'Convert x
        comment_line(23) = _nir_comment_line.Substring(228, 4)                              'Pre
        comment_line(24) = _nir_comment_line.Substring(232, 19)                             'Convert y
        comment_line(25) = _nir_comment_line.Substring(251, 4)                              'Pre
        comment_line(26) = _nir_comment_line.Substring(255, 18)                             'Converted
        comment_line(27) = _nir_comment_line.Substring(273, 1)                              'Type
        comment_line(28) = _nir_comment_line.Substring(274, 10)                             'Data

        ' Overrides selected fields with form values forced to the field width by
        ' string_length_correction, so the rebuilt line keeps the same offsets; for example a
        ' factor of "1.5" becomes "1.5_".
        comment_line(1) = string_length_correction(tb_sc30_factor_nir.Text, 4)              '4 characters
        comment_line(3) = string_length_correction(tb_sc30_col_width_nir.Text, 3)           '3 characters
        ' Takes six characters starting at index 2 of the serial text box, so that text needs at
        ' least 8 characters or Substring throws.
        comment_line(7) = string_length_correction(tb_serial_nir.Text.Substring(2, 6), 6)   '6 characters
        ' Slots 13, 15, 23 and 25 receive the min and max values, each padded or cut to 4
        ' characters.
        comment_line(13) = string_length_correction(tb_x_min_nir.Text, 4)                   '4 characters
        comment_line(15) = string_length_correction(tb_x_max_nir.Text, 4)                   '4 characters
        comment_line(23) = string_length_correction(tb_Sc30_min_wav_nir.Text, 4)            ' 4 characters
        comment_line(25) = string_length_correction(tb_Sc30_max_wav_nir.Text, 4)            ' 4 characters

        ' Type character: "T" when the selected item mentions Trigger or Flash, "L" for Light,
        ' otherwise the character already at offset 273 is kept. Or evaluates both Contains calls,
        ' and with no selection SelectedItem is Nothing, so the late-bound call throws.
        If cmb_type_nir.SelectedItem.Contains("Trigger") Or cmb_type_nir.SelectedItem.Contains("Flash") Then
            comment_line(27) = "T"
        ElseIf cmb_type_nir.SelectedItem.Contains("Light") Then
            comment_line(27) = "L"
        Else
            comment_line(27) = _nir_comment_line.Substring(273, 1)
        End If
        ' Index 29 lies past the sliced fields 0 to 28 and holds the five def text boxes, each
        ' followed by ";", giving for example "a;b;c;d;e;".
        comment_line(29) = tb_def1_nir.Text + ";" + tb_def2_nir.Text + ";" + tb_def3_nir.Text + ";" + tb_def4_nir.Text + ";" + tb_def5_nir.Text + ";"
    End Sub
    ''' <summary>
    ''' Forces value to exactly len characters: longer text is cut to its first len characters and
    ''' shorter text is padded on the right with underscores. For len 4, "12345" gives "1234" and
    ''' "12" gives "12__"; text already len long is returned unchanged.
    ''' </summary>
    Private Function string_length_correction(ByVal value As String, ByVal len As Integer) As String
        If value.Length > len Then
            Dim save_value As String = value
            value = ""
            value = save_value.Substring(0, len)
        ElseIf value.Length < len Then
            ' PadRight reaches the full width in one call, so the loop body runs once.
            Do
                value = value.PadRight(len, "_"c)
            Loop While value.Length < len
        End If
        Return value
    End Function
    '###########################################################

#Region "UV"
    ''' <summary>
    ''' Writes the five UV polynomial fit coefficients. The button is disabled and relabeled, and
    ''' Refresh repaints it at once because the handler runs on the UI thread and the window would
    ''' not otherwise redraw until it returns.
    ''' </summary>
    Private Sub Bt_flash_fit_uv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_flash_fit_uv.Click
        Bt_flash_fit_uv.Enabled = False
        Bt_flash_fit_uv.Text = "Flashing..."
        Bt_flash_fit_uv.Refresh()

        ' The current coefficients are saved to a file before any are overwritten, so the old
        ' values can be recovered. If neither mode flag is set, nothing is backed up or written,
        ' yet the button is restored and bool_flash_performed still becomes True.
        If GUI.bool_simple_mode Then
            backup_poly_fit(GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            backup_poly_fit(GUI.instance_uv_vis_spectrometer)
        End If

        ' Coefficients go out in order 0 through 4 as the raw text box strings, with no conversion
        ' in this form.
        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_0(tb_fit0_uv.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_uv_vis_spectrometer.firmware_interface.set_polyfit_0(tb_fit0_uv.Text, GUI.instance_uv_vis_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_1(tb_fit1_uv.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_uv_vis_spectrometer.firmware_interface.set_polyfit_1(tb_fit1_uv.Text, GUI.instance_uv_vis_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_2(tb_fit2_uv.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_uv_vis_spectrometer.firmware_interface.set_polyfit_2(tb_fit2_uv.Text, GUI.instance_uv_vis_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_3(tb_fit3_uv.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_uv_vis_spectrometer.firmware_interface.set_polyfit_3(tb_fit3_uv.Text, GUI.instance_uv_vis_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_4(tb_fit4_uv.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_uv_vis_spectrometer.firmware_interface.set_polyfit_4(tb_fit4_uv.Text, GUI.instance_uv_vis_spectrometer)
        End If

        ' save_parameters is called only after all five set_polyfit calls have been made.
        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.save_parameters(GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_uv_vis_spectrometer.firmware_interface.save_parameters(GUI.instance_uv_vis_spectrometer)
        End If

        Bt_flash_fit_uv.Enabled = True
        Bt_flash_fit_uv.Text = "Set fits"
        Bt_flash_fit_uv.Refresh()
        ' Records that firmware values were changed from this form; every handler in this file
        ' sets it.
        bool_flash_performed = True
    End Sub
#End Region

#Region "NIR"
    ''' <summary>
    ''' NIR counterpart of Bt_flash_fit_uv_Click with the same backup, write and save order, but
    ''' extended mode targets GUI.instance_nir_spectrometer and the values come from the NIR text
    ''' boxes.
    ''' </summary>
    Private Sub Bt_flash_fit_nir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_flash_fit_nir.Click
        Bt_flash_fit_nir.Enabled = False
        Bt_flash_fit_nir.Text = "Flashing..."
        Bt_flash_fit_nir.Refresh()

        If GUI.bool_simple_mode Then
            backup_poly_fit(GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            backup_poly_fit(GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_0(tb_fit0_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_polyfit_0(tb_fit0_nir.Text, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_1(tb_fit1_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_polyfit_1(tb_fit1_nir.Text, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_2(tb_fit2_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_polyfit_2(tb_fit2_nir.Text, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_3(tb_fit3_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_polyfit_3(tb_fit3_nir.Text, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_polyfit_4(tb_fit4_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_polyfit_4(tb_fit4_nir.Text, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.save_parameters(GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.save_parameters(GUI.instance_nir_spectrometer)
        End If

        Bt_flash_fit_nir.Enabled = True
        Bt_flash_fit_nir.Text = "Set fits"
        Bt_flash_fit_nir.Refresh()
        bool_flash_performed = True
    End Sub
#End Region

    ''' <summary>
    ''' Reads the five coefficients back from the device and builds lines such as "FIT0:
    ''' &lt;tab&gt;value" ending in CR LF. The handlers call it before sending new values, so the
    ''' file holds the coefficients in place before flashing.
    ''' </summary>
    Private Sub backup_poly_fit(ByRef spectrometer_instance As SPECview_7_1.spectrometer_communication)
        Dim string_to_be_saved As String = ""

        string_to_be_saved = string_to_be_saved + "FIT0: " + Chr(9) + spectrometer_instance.firmware_interface.get_polyfit_0(spectrometer_instance) + Chr(13) + Chr(10)
        string_to_be_saved = string_to_be_saved + "FIT1: " + Chr(9) + spectrometer_instance.firmware_interface.get_polyfit_1(spectrometer_instance) + Chr(13) + Chr(10)
        string_to_be_saved = string_to_be_saved + "FIT2: " + Chr(9) + spectrometer_instance.firmware_interface.get_polyfit_2(spectrometer_instance) + Chr(13) + Chr(10)
        string_to_be_saved = string_to_be_saved + "FIT3: " + Chr(9) + spectrometer_instance.firmware_interface.get_polyfit_3(spectrometer_instance) + Chr(13) + Chr(10)
        string_to_be_saved = string_to_be_saved + "FIT4: " + Chr(9) + spectrometer_instance.firmware_interface.get_polyfit_4(spectrometer_instance) + Chr(13) + Chr(10)

        ' The file name joins the Personal (Documents) folder, a SPECview subfolder, a timestamp
        ' using the 12-hour hh pattern with no AM/PM marker, the device serial number and
        ' "_poly_fit.txt". WriteAllText replaces a file of the same name and throws
        ' DirectoryNotFoundException if the SPECview folder does not exist.
        Dim Time As DateTime = Now
        System.IO.File.WriteAllText(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\SPECview\" + Time.ToString("yyyy_MM_dd_hhmmss_") + spectrometer_instance.string_comment_line_properties.device_serial_no + "_poly_fit.txt", string_to_be_saved)
    End Sub

#Region "adc"
    ''' <summary>
    ''' Sets the UV ADC voltage range and offset. value_to_write starts empty and is filled ByRef by
    ''' select_ADC_value_to_write; when no rule matches the electronics and selected range,
    ''' set_adc_voltage_range receives the empty string.
    ''' </summary>
    Private Sub bt_adc_uv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_adc_uv.Click
        bt_adc_uv.Enabled = False
        bt_adc_uv.Text = "Flashing..."
        bt_adc_uv.Refresh()
        Dim value_to_write As String = ""
        If GUI.bool_simple_mode Then
            select_ADC_value_to_write(GUI.instance_common_spectrometer, value_to_write, "uv")
            GUI.instance_common_spectrometer.firmware_interface.set_adc_voltage_range(value_to_write, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            select_ADC_value_to_write(GUI.instance_uv_vis_spectrometer, value_to_write, "uv")
            GUI.instance_uv_vis_spectrometer.firmware_interface.set_adc_voltage_range(value_to_write, GUI.instance_uv_vis_spectrometer)
        End If

        ' The offset text is sent unconverted, as a separate call after the range.
        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_adc_offset_voltage(tb_adc_offset_uv.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_uv_vis_spectrometer.firmware_interface.set_adc_offset_voltage(tb_adc_offset_uv.Text, GUI.instance_uv_vis_spectrometer)
        End If

        bt_adc_uv.Enabled = True
        bt_adc_uv.Text = "Set ADC"
        bt_adc_uv.Refresh()
        bool_flash_performed = True
    End Sub
    ''' <summary>
    ''' NIR version: the range code comes from the NIR combo box, and extended mode targets
    ''' GUI.instance_nir_spectrometer.
    ''' </summary>
    Private Sub bt_adc_nir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_adc_nir.Click
        bt_adc_nir.Enabled = False
        bt_adc_nir.Text = "Flashing..."
        bt_adc_nir.Refresh()
        Dim value_to_write As String = ""
        If GUI.bool_simple_mode Then
            select_ADC_value_to_write(GUI.instance_common_spectrometer, value_to_write, "nir")
            GUI.instance_common_spectrometer.firmware_interface.set_adc_voltage_range(value_to_write, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            select_ADC_value_to_write(GUI.instance_nir_spectrometer, value_to_write, "nir")
            GUI.instance_nir_spectrometer.firmware_interface.set_adc_voltage_range(value_to_write, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_adc_offset_voltage(tb_adc_offset_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_adc_offset_voltage(tb_adc_offset_nir.Text, GUI.instance_nir_spectrometer)
        End If

        bt_adc_nir.Enabled = True
        bt_adc_nir.Text = "Set ADC"
        bt_adc_nir.Refresh()
        bool_flash_performed = True
    End Sub
    ''' <summary>
    ''' Maps the selected range to a device code by the electronics type in
    ''' _electronic_type_and_version. SDCM2 uses "1" for 2V and "0" for 4V on UV only; SDCM3 and
    ''' SDCM4 use "2" and "4" on both channels; BIM uses "1" and "0" on NIR only. Any other
    ''' combination leaves value_to_write as the caller set it. For example an SDCM3 board with "4V"
    ''' selected for NIR yields "4".
    ''' </summary>
    Private Sub select_ADC_value_to_write(ByRef spectrometer_instance As spectrometer_communication, ByRef value_to_write As String, ByRef device_type As String)
        Dim electronic_type As String = spectrometer_instance.general_properties._electronic_type_and_version
        If electronic_type.Contains("SDCM2") Then
            If device_type.Contains("uv") Then
                ' The combo item is compared as a late-bound object with "2V" and "4V"; any other
                ' item sets nothing.
                If cmb_adc_range_uv.SelectedItem = "2V" Then
                    value_to_write = "1"
                ElseIf cmb_adc_range_uv.SelectedItem = "4V" Then
                    value_to_write = "0"
                End If
            ElseIf device_type.Contains("nir") Then
            End If
        ElseIf electronic_type.Contains("SDCM3") Or electronic_type.Contains("SDCM4") Then
            If device_type.Contains("uv") Then
                If cmb_adc_range_uv.SelectedItem = "2V" Then
                    value_to_write = "2"
                ElseIf cmb_adc_range_uv.SelectedItem = "4V" Then
                    value_to_write = "4"
                End If
            ElseIf device_type.Contains("nir") Then
                If cmb_adc_range_nir.SelectedItem = "2V" Then
                    value_to_write = "2"
                ElseIf cmb_adc_range_nir.SelectedItem = "4V" Then
                    value_to_write = "4"
                End If
            End If
        ElseIf electronic_type.Contains("BIM") Then
            If device_type.Contains("uv") Then
            ElseIf device_type.Contains("nir") Then
                If cmb_adc_range_nir.SelectedItem = "2V" Then
                    value_to_write = "1"
                ElseIf cmb_adc_range_nir.SelectedItem = "4V" Then
                    value_to_write = "0"
                End If
            End If
        End If
    End Sub
#End Region

#Region "SC30"
    ''' <summary>
    ''' Flashes an SC30 dataset to the UV channel from a file the user picks. FilterIndex is
    ''' 1-based, so 2 preselects the .txt filter. If the dialog is cancelled nothing is sent, but
    ''' the button is reset and bool_flash_performed is still set.
    ''' </summary>
    Private Sub bt_Sc30_flash_uv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Sc30_flash_uv.Click
        bt_Sc30_flash_uv.Enabled = False
        bt_Sc30_flash_uv.Text = "Flashing..."
        bt_Sc30_flash_uv.Refresh()

        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.Filter = "DATA files (*.dat)|*.dat|TEXT files (*.txt)|*.txt"
        openFileDialog1.Title = "SC30 dataset"
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = False
        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim sc30_dataset As New System.Text.StringBuilder

            If GUI.bool_simple_mode Then
                format_sc30_dataset(openFileDialog1.FileName, sc30_dataset, GUI.instance_common_spectrometer)
                ' The section argument is read only after format_sc30_dataset has run, which
                ' matters because that method may ask for the section size and store it on the
                ' instance when it was 0.
                GUI.instance_common_spectrometer.firmware_interface.set_SC30_dataset(sc30_dataset.ToString(), GUI.instance_common_spectrometer.format_converted_comment_line_properties.section, GUI.instance_common_spectrometer, "uv")
            ElseIf GUI.bool_extended_mode Then
                format_sc30_dataset(openFileDialog1.FileName, sc30_dataset, GUI.instance_uv_vis_spectrometer)
                GUI.instance_uv_vis_spectrometer.firmware_interface.set_SC30_dataset(sc30_dataset.ToString(), GUI.instance_uv_vis_spectrometer.format_converted_comment_line_properties.section, GUI.instance_uv_vis_spectrometer, "uv")
            End If
        End If

        bt_Sc30_flash_uv.Enabled = True
        bt_Sc30_flash_uv.Text = "Flash"
        bt_Sc30_flash_uv.Refresh()
        bool_flash_performed = True
    End Sub
    ''' <summary>
    ''' NIR version: same file handling, passing "nir" as the device type and using the NIR instance
    ''' in extended mode.
    ''' </summary>
    Private Sub bt_Sc30_flash_nir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Sc30_flash_nir.Click
        bt_Sc30_flash_nir.Enabled = False
        bt_Sc30_flash_nir.Text = "Flashing..."
        bt_Sc30_flash_nir.Refresh()

        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.Filter = "DATA files (*.dat)|*.dat|TEXT files (*.txt)|*.txt"
        openFileDialog1.Title = "SC30 dataset"
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = False
        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim sc30_dataset As New System.Text.StringBuilder

            If GUI.bool_simple_mode Then
                format_sc30_dataset(openFileDialog1.FileName, sc30_dataset, GUI.instance_common_spectrometer)
                GUI.instance_common_spectrometer.firmware_interface.set_SC30_dataset(sc30_dataset.ToString(), GUI.instance_common_spectrometer.format_converted_comment_line_properties.section, GUI.instance_common_spectrometer, "nir")
            ElseIf GUI.bool_extended_mode Then
                format_sc30_dataset(openFileDialog1.FileName, sc30_dataset, GUI.instance_nir_spectrometer)
                GUI.instance_nir_spectrometer.firmware_interface.set_SC30_dataset(sc30_dataset.ToString(), GUI.instance_nir_spectrometer.format_converted_comment_line_properties.section, GUI.instance_nir_spectrometer, "nir")
            End If
        End If

        bt_Sc30_flash_nir.Enabled = True
        bt_Sc30_flash_nir.Text = "Flash"
        bt_Sc30_flash_nir.Refresh()
        bool_flash_performed = True
    End Sub
    ''' <summary>
    ''' Builds the SC30 payload: each line of the file is trimmed, split on tabs and written as
    ''' fields each followed by ";", with "C;" closing each line, then the text is padded with "*"
    ''' up to (section + 1) * block size characters.
    ''' </summary>
    Private Sub format_sc30_dataset(ByVal filename As String, ByRef final_sc30_dataset As System.Text.StringBuilder, ByRef spectrometer_instance As spectrometer_communication)
        ' Block size by electronics: 4096 for SDCM4 and SDCM3, 1024 for SDCM2 and BIM, and 0 for
        ' anything else, which makes the padding target 0 so no padding is added.
        Dim tot_block_size As Integer = 0
        If spectrometer_instance.general_properties._electronic_type_and_version.Contains("SDCM4") Then
            tot_block_size = 4096
        ElseIf spectrometer_instance.general_properties._electronic_type_and_version.Contains("SDCM3") Then
            tot_block_size = 4096
        ElseIf spectrometer_instance.general_properties._electronic_type_and_version.Contains("SDCM2") Then
            tot_block_size = 1024
        ElseIf spectrometer_instance.general_properties._electronic_type_and_version.Contains("BIM") Then
            tot_block_size = 1024
        End If

        Dim section_size As Integer = spectrometer_instance.format_converted_comment_line_properties.section

        ' ReadAllLines strips line endings and Trim removes surrounding whitespace, so a line "
        ' 1.5<tab>2.0  " becomes "1.5;2.0;C;". An empty line still yields ";C;" because Split
        ' returns one empty field.
        Dim lines As String() = System.IO.File.ReadAllLines(filename)

        For i As Integer = 0 To lines.Length - 1
            lines(i) = lines(i).Trim
        Next

        Dim columns As String() = New String(-1) {}
        For i As Integer = 0 To lines.Length - 1
            columns = lines(i).Split(Chr(9))
            For a As Integer = 0 To columns.Length - 1
                final_sc30_dataset.Append(columns(a)).Append(";")
            Next
            final_sc30_dataset.Append("C;")
            Dim good_conversion As String = Chr(13) & Chr(10)
            ' Removes any CR LF pair left anywhere in the accumulated text, scanning the whole
            ' builder again on each line.
            final_sc30_dataset.Replace(good_conversion, "")
        Next

        ' The entered value sets the padding length and is stored as the section value, which the
        ' caller then passes to set_SC30_dataset. Cancel returns an empty string, and that or any
        ' non-integer entry makes Convert.ToInt32 throw FormatException.
        If section_size = 0 Then
            section_size = Convert.ToInt32(InputBox("Please enter the size of SC30 dataset sections" + Chr(13) + Chr(10) + "Please enter a valid integer", "SPECview 7", "8"))
            ' The properties are copied into a local, changed and assigned back so the new section
            ' value stays on the instance for later calls.
            Dim comment_properties As struct_spectrometer_comment = spectrometer_instance.format_converted_comment_line_properties
            comment_properties.section = section_size
            spectrometer_instance.format_converted_comment_line_properties = comment_properties
        End If

        ' The target is a length in characters of the joined text, separators and markers
        ' included. With section 8 and block 4096 it is 9 * 4096 = 36864, so a 30000-character
        ' dataset gets 6864 asterisks. Text already at or over the target is left as is, not
        ' trimmed.
        Dim points_per_section As Integer = (section_size + 1) * tot_block_size
        Dim missing_patch_value As Integer = points_per_section - final_sc30_dataset.ToString.Length
        If missing_patch_value > 0 Then
            For i As Integer = 0 To missing_patch_value - 1
                final_sc30_dataset.Append("*")
            Next
        End If

    End Sub

    ''' <summary>
    ''' Public so progress can be reported into this form from outside it: shows "Section:
    ''' (block/end_count)" with succeeded or failed on the UV or NIR label chosen by device_type.
    ''' "uv" is tested first, and a device_type containing neither leaves both labels unchanged.
    ''' Refresh repaints the label at once even while the UI thread is busy.
    ''' </summary>
    Public Sub inform_sc30_status(ByVal device_type As String, ByVal block As Integer, ByVal status As Boolean, ByVal end_count As Integer)
        If status = True Then 'TRUE: SUCCEDED
            If device_type.Contains("uv") Then
                lb_sc30_flash_uv.Text = "Section: (" & block.ToString & "/" & end_count.ToString & ") succeded"
                lb_sc30_flash_uv.Refresh()
            ElseIf device_type.Contains("nir") Then
                lb_sc30_flash_nir.Text = "Section: (" & block.ToString & "/" & end_count.ToString & ") succeded"
                lb_sc30_flash_nir.Refresh()
            End If
        Else 'FALSE: FAILED
            If device_type.Contains("uv") Then
                lb_sc30_flash_uv.Text = "Section: (" & block.ToString & "/" & end_count.ToString & ") failed"
                lb_sc30_flash_uv.Refresh()
            ElseIf device_type.Contains("nir") Then
                lb_sc30_flash_nir.Text = "Section: (" & block.ToString & "/" & end_count.ToString & ") failed"
                lb_sc30_flash_nir.Refresh()
            End If
        End If
    End Sub
#End Region

#Region "temp"

    Private Sub bt_temp_nir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_temp_nir.Click
        bt_temp_nir.Enabled = False
        bt_temp_nir.Text = "Flashing..."
        bt_temp_nir.Refresh()

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_P_factor(tb_p_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_P_factor(tb_p_nir.Text, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_I_factor(tb_i_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_I_factor(tb_i_nir.Text, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_reference_temperature(tb_nom_temp_nir.Text, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_reference_temperature(tb_nom_temp_nir.Text, GUI.instance_nir_spectrometer)
        End If

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_TEC_on_off(cmb_temp_control_nir.SelectedItem.ToString, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            GUI.instance_nir_spectrometer.firmware_interface.set_TEC_on_off(cmb_temp_control_nir.SelectedItem.ToString, GUI.instance_nir_spectrometer)
        End If

        bt_temp_nir.Enabled = True
        bt_temp_nir.Text = "Set control"
        bt_temp_nir.Refresh()
        bool_flash_performed = True
    End Sub

#End Region

End Class
