' Fills the spectrometer settings form from the property objects of the connected spectrometer
' instances, and writes an edited comment block back to the device when a flash button is clicked.
' Loading starts at append_data_to_settings_dialog_box, which picks the simple or extended path.
' Each path walks one tab page, hands each group box whose name contains a known fragment to an
' append_ routine, and that routine copies one property into each child control whose name
' matches. The flash handlers read the raw comment, cut it into fixed-width fields, replace some
' fields with form values, rejoin it, send it and refresh a saved copy. bool_flash_performed is
' cleared when the form is loaded and set at the end of every flash attempt.
Imports System.IO
Imports System.IO.File
Imports System.Windows.Forms.Control

Partial Public Class spectrometer_properties
    Inherits System.Windows.Forms.Form

#Region "Member variables"
#End Region

#Region "Private subs"
    ''' <summary>
    ''' Walks every tab page, then group boxes named with "gb_1kb", then those named with
    ''' "gb_serial", and makes each matching serial text box read-only. Matching is by substring, so
    ''' both the UV and the NIR serial boxes are caught. Any control whose name contains "tb_serial"
    ''' must be a TextBox, because the loop variable is assigned to one directly.
    ''' </summary>
    Private Sub set_readonly_prop()
        Dim i As Integer
        Dim tab_control As Control
        Dim group_box As Control
        Dim child_element As Control

        For i = 0 To tab_spec_prop.TabPages.Count - 1

            For Each tab_control In tab_spec_prop.TabPages(i).Controls

                If tab_control.Name.Contains("gb_1kb") = True Then

                    For Each group_box In tab_control.Controls

                        If group_box.Name.Contains("gb_serial") = True Then

                            For Each child_element In group_box.Controls

                                If child_element.Name.Contains("tb_serial") = True Then

                                    Dim tb As TextBox = child_element

                                    tb.ReadOnly = True

                                End If

                            Next
                        End If
                    Next
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Loading entry point. Clearing the flag first lets the caller tell whether a flash happened
    ''' after this load. Simple mode wins if both mode flags are set, and nothing is filled if
    ''' neither is set.
    ''' </summary>
    Friend Sub append_data_to_settings_dialog_box()
        bool_flash_performed = False

        If GUI.bool_simple_mode = True Then

            append_simple_mode()

        ElseIf GUI.bool_extended_mode = True Then

            append_extended_mode()

        End If
    End Sub
    ''' <summary>
    ''' Simple mode uses only the first tab page and only the common spectrometer instance.
    ''' </summary>
    Private Sub append_simple_mode()
        Dim tab_control As Control

        For Each tab_control In tab_spec_prop.TabPages(0).Controls

            If tab_control.Name.Contains("gb_1kb") = True Then

                append_comment_data(tab_control, GUI.instance_common_spectrometer)

            End If
            If tab_control.Name.Contains("gb_poly_fit") = True Then

                append_poly_fit_data(tab_control, GUI.instance_common_spectrometer)

            End If
            If tab_control.Name.Contains("gb_ADC") = True Then

                append_ADC_data(tab_control, GUI.instance_common_spectrometer)

            End If

            If tab_control.Name.Contains("gb_sc30") = True Then

                append_SC30_dataset(tab_control, GUI.instance_common_spectrometer)

            End If

            ' The serial prefix and the electronics type are read again for every control in the
            ' loop. Substring(0, 2) needs a serial at least two characters long, or it throws
            ' ArgumentOutOfRangeException.
            Dim serial_no As String = GUI.instance_common_spectrometer.string_comment_line_properties.device_serial_no.Substring(0, 2)
            Dim electronic_type As String = GUI.instance_common_spectrometer.general_properties._electronic_type_and_version

            ' The TEC group is filled only when the first two serial characters contain "24" and
            ' the electronics type contains "BIM"; with And, both sides are always evaluated. For
            ' example, a serial starting "24" with a BIM type fills gb_temp, while one starting
            ' "67" leaves it untouched.
            If serial_no.Contains("24") And electronic_type.Contains("BIM") Then

                If tab_control.Name.Contains("gb_temp") = True Then

                    append_TEC_data(tab_control, GUI.instance_common_spectrometer)

                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Extended mode fills page 0 from the UV-VIS instance and page 1 from the NIR instance. The
    ''' two calls write to different pages, so their order does not matter.
    ''' </summary>
    Private Sub append_extended_mode()

        append_uv_vis()
        append_nir()


    End Sub
    ''' <summary>
    ''' Uses the same dispatch as the simple path but reads the UV-VIS instance and has no TEC
    ''' branch, so the TEC group is never filled on this page.
    ''' </summary>
    Private Sub append_uv_vis()
        Dim tab_control As Control

        For Each tab_control In tab_spec_prop.TabPages(0).Controls

            If tab_control.Name.Contains("gb_1kb") = True Then

                append_comment_data(tab_control, GUI.instance_uv_vis_spectrometer)

            End If
            If tab_control.Name.Contains("gb_poly_fit") = True Then

                append_poly_fit_data(tab_control, GUI.instance_uv_vis_spectrometer)

            End If
            If tab_control.Name.Contains("gb_ADC") = True Then

                append_ADC_data(tab_control, GUI.instance_uv_vis_spectrometer)

            End If

            If tab_control.Name.Contains("gb_sc30") = True Then

                append_SC30_dataset(tab_control, GUI.instance_uv_vis_spectrometer)

            End If

        Next

    End Sub
    ''' <summary>
    ''' Fills the second tab page from the NIR instance. This is the only extended-mode route to the
    ''' TEC fields.
    ''' </summary>
    Private Sub append_nir()
        Dim tab_control As Control

        For Each tab_control In tab_spec_prop.TabPages(1).Controls

            If tab_control.Name.Contains("gb_1kb") = True Then

                append_comment_data(tab_control, GUI.instance_nir_spectrometer)

            End If
            If tab_control.Name.Contains("gb_poly_fit") = True Then

                append_poly_fit_data(tab_control, GUI.instance_nir_spectrometer)

            End If
            If tab_control.Name.Contains("gb_ADC") = True Then

                append_ADC_data(tab_control, GUI.instance_nir_spectrometer)

            End If

            If tab_control.Name.Contains("gb_sc30") = True Then

                append_SC30_dataset(tab_control, GUI.instance_nir_spectrometer)

            End If

            Dim serial_no As String = ""
            Dim electronic_type As String = ""

            ' The mode flag decides which instance's serial and electronics type gate the TEC
            ' group. If neither flag is set, both strings stay empty and the gate below fails.
            If GUI.bool_simple_mode = True Then

                serial_no = GUI.instance_common_spectrometer.string_comment_line_properties.device_serial_no.Substring(0, 2)
                electronic_type = GUI.instance_common_spectrometer.general_properties._electronic_type_and_version

            ElseIf GUI.bool_extended_mode = True Then

                serial_no = GUI.instance_nir_spectrometer.string_comment_line_properties.device_serial_no.Substring(0, 2)
                electronic_type = GUI.instance_nir_spectrometer.general_properties._electronic_type_and_version

            End If

            If serial_no.Contains("24") And electronic_type.Contains("BIM") Then

                If tab_control.Name.Contains("gb_temp") = True Then

                    append_TEC_data(tab_control, GUI.instance_nir_spectrometer)

                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Dispatches the subgroups inside a comment group box by name fragment. The If blocks are
    ''' independent, so a group whose name matched several fragments would be passed to each
    ''' matching routine.
    ''' </summary>
    Private Sub append_comment_data(ByRef c As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim group_box As Control

        For Each group_box In c.Controls

            If group_box.Name.Contains("gb_serial") = True Then

                append_spectrometer_serial(group_box, spectrometer_instance)

            End If
            If group_box.Name.Contains("gb_type") = True Then

                append_spectrometer_type(group_box, spectrometer_instance)

            End If
            If group_box.Name.Contains("gb_Def_pix") = True Then

                append_defective_pixels(group_box, spectrometer_instance)

            End If
            If group_box.Name.Contains("gb_1k_x_axis") = True Then

                append_x_axis_properties(group_box, spectrometer_instance)

            End If
            If group_box.Name.Contains("gb_1k_sc30") = True Then

                append_sc30_properties(group_box, spectrometer_instance)

            End If

        Next

    End Sub
    Private Sub append_spectrometer_serial(ByRef cc As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In cc.Controls

            If child_element.Name.Contains("tb_serial") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.device_serial_no

            End If
        Next
    End Sub
    ''' <summary>
    ''' Maps the stored type code to a combo item. A code containing "T" becomes "Trigger" when the
    ''' scan delay is nonzero and "Flash lamp" when it is zero; a code containing "L" becomes "Light
    ''' source". "T" is tested first, and a code with neither letter leaves the selection unchanged.
    ''' </summary>
    Private Sub append_spectrometer_type(ByRef cc As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In cc.Controls

            If child_element.Name.Contains("cmb_type") = True Then

                If spectrometer_instance.string_comment_line_properties.spectrometer_type.Contains("T") = True Then

                    If spectrometer_instance.general_properties._scan_delay <> 0 Then

                        Dim cb As ComboBox = child_element

                        cb.SelectedItem = "Trigger"
                    Else
                        Dim cb As ComboBox = child_element

                        cb.SelectedItem = "Flash lamp"
                    End If

                ElseIf spectrometer_instance.string_comment_line_properties.spectrometer_type.Contains("L") = True Then

                    Dim cb As ComboBox = child_element

                    cb.SelectedItem = "Light source"

                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' Copies the five defective-pixel entries one to one into the boxes tb_def1 to tb_def5.
    ''' </summary>
    Private Sub append_defective_pixels(ByRef cc As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In cc.Controls

            If child_element.Name.Contains("tb_def1") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.defective_pixel_no1

            End If
            If child_element.Name.Contains("tb_def2") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.defective_pixel_no2

            End If
            If child_element.Name.Contains("tb_def3") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.defective_pixel_no3

            End If
            If child_element.Name.Contains("tb_def4") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.defective_pixel_no4

            End If
            If child_element.Name.Contains("tb_def5") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.defective_pixel_no5

            End If
        Next
    End Sub
    ''' <summary>
    ''' The x-axis values come from the shared GUI chart state, not from spectrometer_instance. In
    ''' extended mode the NIR minimum and the UV maximum both show cut_off_wavelength, so the two
    ''' tabs meet there. Example: a chart from 200 to 1700 with a cutoff of 1000 shows UV as 200 to
    ''' 1000 and NIR as 1000 to 1700.
    ''' </summary>
    Private Sub append_x_axis_properties(ByRef cc As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In cc.Controls

            If child_element.Name.Contains("tb_x_min") = True Then

                If child_element.Name.Contains("nir") And GUI.bool_extended_mode Then
                    Dim tb As TextBox = child_element

                    tb.Text = GUI.cut_off_wavelength.ToString

                Else
                    Dim tb As TextBox = child_element

                    tb.Text = GUI.Chart1.ChartAreas(0).AxisX.Minimum.ToString

                End If

            End If
            If child_element.Name.Contains("tb_x_max") = True Then

                If child_element.Name.Contains("uv") And GUI.bool_extended_mode Then
                    Dim tb As TextBox = child_element

                    tb.Text = GUI.cut_off_wavelength.ToString

                Else
                    Dim tb As TextBox = child_element

                    tb.Text = GUI.Chart1.ChartAreas(0).AxisX.Maximum.ToString

                End If

            End If
            ' If neither x-axis flag is set, the combo keeps its current selection.
            If child_element.Name.Contains("cmb_x_axis") = True Then

                If GUI.bool_x_axis_in_pixel = True Then

                    Dim cb As ComboBox = child_element

                    cb.SelectedItem = "Pixels"

                ElseIf GUI.bool_x_axis_in_wavelength = True Then

                    Dim cb As ComboBox = child_element

                    cb.SelectedItem = "Wavelength"

                End If

            End If

        Next
    End Sub
    ''' <summary>
    ''' Numeric SC-30 values are shown with ToString, so the factor is formatted in the current
    ''' culture.
    ''' </summary>
    Private Sub append_sc30_properties(ByRef cc As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In cc.Controls

            If child_element.Name.Contains("tb_Sc30_min_wav") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.i_sc30_minimum_wavelength.ToString

            End If
            If child_element.Name.Contains("tb_Sc30_max_wav") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.i_sc30_maximum_wavelength.ToString

            End If
            If child_element.Name.Contains("tb_sc30_factor") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.f_sc30_factor.ToString

            End If
            If child_element.Name.Contains("tb_sc30_col_width") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.string_comment_line_properties.i_sc30_column_width.ToString

            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies the five polynomial fit coefficients, from _fit_0 to _fit_4, into tb_fit0 to tb_fit4.
    ''' </summary>
    Private Sub append_poly_fit_data(ByRef c As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In c.Controls

            If child_element.Name.Contains("tb_fit0") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.general_properties._fit_0.ToString

            End If
            If child_element.Name.Contains("tb_fit1") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.general_properties._fit_1.ToString

            End If
            If child_element.Name.Contains("tb_fit2") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.general_properties._fit_2.ToString

            End If
            If child_element.Name.Contains("tb_fit3") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.general_properties._fit_3.ToString

            End If
            If child_element.Name.Contains("tb_fit4") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.general_properties._fit_4.ToString

            End If
        Next
    End Sub
    ''' <summary>
    ''' The voltage range string is tested for "2" before "4". A range string containing both digits
    ''' therefore selects "2V", and one containing neither leaves the combo unchanged.
    ''' </summary>
    Private Sub append_ADC_data(ByRef c As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In c.Controls

            If child_element.Name.Contains("tb_adc_offset") = True Then

                Dim tb As TextBox = child_element

                tb.Text = spectrometer_instance.general_properties._adc_offset.ToString

            End If
            If child_element.Name.Contains("cmb_adc_range") = True Then

                If spectrometer_instance.general_properties._adc_voltage_range.Contains("2") = True Then

                    Dim cmb As ComboBox = child_element

                    cmb.SelectedItem = "2V"

                ElseIf spectrometer_instance.general_properties._adc_voltage_range.Contains("4") = True Then

                    Dim cmb As ComboBox = child_element

                    cmb.SelectedItem = "4V"

                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the section text on the SC-30 label, after a fixed caption.
    ''' </summary>
    Private Sub append_SC30_dataset(ByRef c As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In c.Controls

            If child_element.Name.Contains("lb_sc30_flash") = True Then

                Dim tb As Label = child_element

                tb.Text = "Data sections = " + spectrometer_instance.string_comment_line_properties.section

            End If
        Next
    End Sub

    Private Sub append_TEC_data(ByRef c As Control, ByRef spectrometer_instance As spectrometer_communication)
        Dim child_element As Control

        For Each child_element In c.Controls

            If child_element.Name.Contains("tb_p") = True Then

                Dim tb_p As TextBox = child_element

                tb_p.Text = spectrometer_instance.general_properties.tec_p_factor.ToString

            End If
            If child_element.Name.Contains("tb_i") = True Then

                Dim tb_i As TextBox = child_element

                tb_i.Text = spectrometer_instance.general_properties.tec_i_factor.ToString

            End If
            If child_element.Name.Contains("tb_nom_temp") = True Then

                Dim tb_temp As TextBox = child_element

                tb_temp.Text = spectrometer_instance.general_properties.tec_nominal_temperature.ToString

            End If
            If child_element.Name.Contains("cmb_temp_control") = True Then

                If spectrometer_instance.general_properties.tec_control_status.Contains("Off") = True Then

                    Dim cmb_temp_contr As ComboBox = child_element

                    cmb_temp_contr.SelectedItem = "Off"


                ElseIf spectrometer_instance.general_properties.tec_control_status.Contains("On") = True Then

                    Dim cmb_temp_contr As ComboBox = child_element

                    cmb_temp_contr.SelectedItem = "On"

                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' The button is disabled and relabelled, and Refresh repaints it at once, because the firmware
    ''' calls below run on the UI thread and would otherwise block the repaint until the handler
    ''' ends.
    ''' </summary>
    Private Sub bt_flash_1k_uv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_flash_1k_uv.Click
        bt_flash_1k_uv.Enabled = False
        bt_flash_1k_uv.Text = "Flashing..."
        bt_flash_1k_uv.Refresh()
        ' The UV-VIS comment is split into 29 fields, with indices 0 to 28, to match
        ' format_uv_vis_comment.
        Dim comment_line(-1) As String
        ReDim comment_line(28)
        Dim _comment_line As String = ""

        ' Reads the raw comment from whichever instance the current mode uses. If neither mode
        ' flag is set, the string stays empty and the default template is used.
        If GUI.bool_simple_mode = True Then
            _comment_line = GUI.instance_common_spectrometer.firmware_interface.get_1KB_comment_without_formatting(GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode = True Then
            _comment_line = GUI.instance_uv_vis_spectrometer.firmware_interface.get_1KB_comment_without_formatting(GUI.instance_uv_vis_spectrometer)
        End If

		'Check that the communication has worked and more than 300 characters have been read.  
		'00067-.00-0012-123456780-0-16-0112-376-0002-1002-0004.000-400-1002-.0001.0000.00478W

		'This is the total comment line that is being formatted below.
		'00067-.00-0012-123456780-0-16-0112-376-0002-1002-0004.000-400-1002-.0001.0000.003M5W
		If _comment_line.Length > 300 Then
			' A read longer than 300 characters is used as the template. A shorter or failed read
			' falls back to default_uv_vis_comment_line, so the form values are still laid over a
			' known field layout.
			format_uv_vis_comment(comment_line, _comment_line)
		Else
			format_uv_vis_comment(comment_line, default_uv_vis_comment_line)
		End If

        ' Rejoins the fields in index order. The fields were cut contiguously, so untouched fields
        ' come back in their original places; later offsets line up only if each replaced field
        ' keeps the width of the slice it replaces.
        _comment_line = ""
        For j = 0 To comment_line.Length - 1
            _comment_line = _comment_line + comment_line(j)
        Next
        ' No padding is added on this path, so the length sent is the sum of the field lengths.
        Dim bool_flashed As Boolean = False
        If GUI.bool_simple_mode = True Then
            bool_flashed = GUI.instance_common_spectrometer.firmware_interface.set_1KB_comment(_comment_line, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode = True Then
            bool_flashed = GUI.instance_uv_vis_spectrometer.firmware_interface.set_1KB_comment(_comment_line, GUI.instance_uv_vis_spectrometer)
        End If
        ' A failed flash only shows a message. The handler still runs on, so the button is
        ' restored and bool_flash_performed is set either way.
        If bool_flashed = False Then
            MsgBox("Flashing unsuccessful", MsgBoxStyle.Critical, "SPECview 7")
        End If

        ' The saved copy is named from field 7, which now holds the six serial characters taken
        ' from the form. This path uses the "67" prefix and the NIR handler uses "24".
        Dim file_name As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\SPECview\67" + comment_line(7) + "_comment.txt"
        ' The file is refreshed only after a successful flash and only if a copy already exists.
        ' The old file is first renamed with a time-stamped prefix in the same folder, and the new
        ' comment is then written to the original name. If no copy exists, nothing is written.
        If bool_flashed AndAlso File.Exists(file_name) Then
            Dim t_now As Date = Now
            My.Computer.FileSystem.RenameFile(file_name, t_now.ToString("yyyy_MM_dd_hhmmss_") + "67" + comment_line(7) + "_comment.txt")
            File.WriteAllText(file_name, _comment_line)
        End If

        bt_flash_1k_uv.Enabled = True
        bt_flash_1k_uv.Text = "Flash"
        bt_flash_1k_uv.Refresh()
        bool_flash_performed = True
    End Sub
    ''' <summary>
    ''' Cuts the comment at fixed offsets, so the input must be at least 274 characters long or
    ''' Substring throws. Field 28 takes everything from offset 274 to the end. Then fields 1, 3, 7,
    ''' 13, 15, 23, 25 and 27 are overwritten from the UV form controls, and all other fields keep
    ''' the device or default text.
    ''' </summary>
    Private Sub format_uv_vis_comment(ByRef comment_line() As String, ByRef _uv_vis_comment_line As String)

        comment_line(0) = _uv_vis_comment_line.Substring(0, 21)	'7 ADC board type, 6 device serial no, 1 dash, 2 max lamps, 1 dash, 2 autoscan off(00), autoscan on, autoscan with lamp control(01), autoscan w lamp control and force offset(02).
        comment_line(1) = _uv_vis_comment_line.Substring(21, 4) 'sc-30 factor
        comment_line(2) = _uv_vis_comment_line.Substring(25, 5) 'sc-30 factor negative exponent
        comment_line(3) = _uv_vis_comment_line.Substring(30, 3) 'column width sc-30
        comment_line(4) = _uv_vis_comment_line.Substring(33, 4) 'maximum sc-30 counts
        comment_line(5) = _uv_vis_comment_line.Substring(37, 3) 'ADC_offset
        comment_line(6) = _uv_vis_comment_line.Substring(40, 2) 'ADC voltage range
        comment_line(7) = _uv_vis_comment_line.Substring(42, 6) 'device serial no without 67
        comment_line(8) = _uv_vis_comment_line.Substring(48, 47) 'defective pixels
        comment_line(9) = _uv_vis_comment_line.Substring(95, 2) 'reserved
        comment_line(10) = _uv_vis_comment_line.Substring(97, 19) 'wavelength calibration
        comment_line(11) = _uv_vis_comment_line.Substring(116, 3) 'pre-/offset scan control					14 F30 fit parameter
        comment_line(12) = _uv_vis_comment_line.Substring(119, 15) 'sc-30 flash parameters: 5 minimum wavelength, 5 maximum wavelength, 5 column width
        comment_line(13) = _uv_vis_comment_line.Substring(134, 4) 'auto scan x-axis minimum
        comment_line(14) = _uv_vis_comment_line.Substring(138, 15) 'pre-/offset scan control					15 F30 fit parameter
        comment_line(15) = _uv_vis_comment_line.Substring(153, 4) 'auto scan x-axis maximum
        comment_line(16) = _uv_vis_comment_line.Substring(157, 14) 'pre-/offset scan control					16 F30 fit parameter
        comment_line(17) = _uv_vis_comment_line.Substring(171, 4)	'# fit parameters
        comment_line(18) = _uv_vis_comment_line.Substring(175, 17) 'aquisition frequency, # lines, scan type ('01' efficiency, '02' tranmitance, '03' absorbance, '04' waveform, '05' sc-30) data sections
        comment_line(19) = _uv_vis_comment_line.Substring(192, 4) 'negative exponent factor y-axis
        comment_line(20) = _uv_vis_comment_line.Substring(196, 11) 'auto scan
        comment_line(21) = _uv_vis_comment_line.Substring(207, 3)	'#sections
        comment_line(22) = _uv_vis_comment_line.Substring(210, 18)
        comment_line(23) = _uv_vis_comment_line.Substring(228, 4) 'sc30 factor minimum wavelength
        comment_line(24) = _uv_vis_comment_line.Substring(232, 19)
        comment_line(25) = _uv_vis_comment_line.Substring(251, 4) 'sc30 factor maximum wavelength
        comment_line(26) = _uv_vis_comment_line.Substring(255, 18)
        comment_line(27) = _uv_vis_comment_line.Substring(273, 1)
        comment_line(28) = _uv_vis_comment_line.Substring(274, _uv_vis_comment_line.Length - 274)	 'reserved

        ' Each form value is forced to the width of the slice it replaces, so the field positions
        ' of the rejoined string stay aligned.
        comment_line(1) = string_length_correction(tb_sc30_factor_uv.Text, 4)
        comment_line(3) = string_length_correction(tb_sc30_col_width_uv.Text, 3)
        ' Takes characters 2 to 7 of the serial box, so that box must hold at least 8 characters
        ' or Substring throws. For example, a box holding "AB123456" gives "123456".
        comment_line(7) = string_length_correction(tb_serial_uv.Text.Substring(2, 6), 6)
        comment_line(13) = string_length_correction(tb_x_min_uv.Text, 4)
        comment_line(15) = string_length_correction(tb_x_max_uv.Text, 4)
        comment_line(23) = string_length_correction(tb_Sc30_min_wav_uv.Text, 4)
        comment_line(25) = string_length_correction(tb_Sc30_max_wav_uv.Text, 4)
        ' "Trigger" and "Flash lamp" both store "T"; on loading they are told apart only by the
        ' scan delay. "Light source" stores "L", and any other selection keeps the original
        ' character at offset 273.
        If cmb_type_uv.SelectedItem.Contains("Trigger") Or cmb_type_uv.SelectedItem.Contains("Flash") Then
            comment_line(27) = "T"
        ElseIf cmb_type_uv.SelectedItem.Contains("Light") Then
            comment_line(27) = "L"
        Else
            comment_line(27) = _uv_vis_comment_line.Substring(273, 1)
        End If

    End Sub
    ''' <summary>
    ''' Runs the same flash sequence as the UV-VIS handler, but for the NIR comment, its template
    ''' and the NIR instance.
    ''' </summary>
    Private Sub bt_flash_1k_nir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_flash_1k_nir.Click
        bt_flash_1k_nir.Enabled = False
        bt_flash_1k_nir.Text = "Flashing..."
        bt_flash_1k_nir.Refresh()

        ' The NIR comment is split into 30 fields, with indices 0 to 29, as laid out by
        ' format_nir_comment.
        Dim comment_line(-1) As String
        ReDim comment_line(29)

        Dim _comment_line As String = ""

        If GUI.bool_simple_mode = True Then
            _comment_line = GUI.instance_common_spectrometer.firmware_interface.get_1KB_comment_without_formatting(GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode = True Then

            _comment_line = GUI.instance_nir_spectrometer.firmware_interface.get_1KB_comment_without_formatting(GUI.instance_nir_spectrometer)
        End If

        ' The same 300-character test decides between the device's comment and
        ' default_nir_comment_line as the template.
        If _comment_line.Length > 300 Then
            format_nir_comment(comment_line, _comment_line)
        Else
            format_nir_comment(comment_line, default_nir_comment_line)
        End If

        _comment_line = ""

        For j = 0 To comment_line.Length - 1
            _comment_line = _comment_line + comment_line(j)
        Next

        ' Pads the joined comment with "*" up to 1024 characters. For example, a joined length of
        ' 1000 appends 24 asterisks; at 1024 or more the loop does not run and nothing is added.
        For m = _comment_line.Length To 1023
            _comment_line = _comment_line + "*"
        Next

        Dim bool_flashed As Boolean = False
        If GUI.bool_simple_mode = True Then
            bool_flashed = GUI.instance_common_spectrometer.firmware_interface.set_1KB_comment(_comment_line, GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode = True Then
            bool_flashed = GUI.instance_nir_spectrometer.firmware_interface.set_1KB_comment(_comment_line, GUI.instance_nir_spectrometer)
        End If
        If bool_flashed = False Then
            MsgBox("Flashing unsuccessful", MsgBoxStyle.Critical, "SPECview 7")
        End If

        ' Names the saved copy with the "24" prefix plus field 7. The rename and rewrite that
        ' follow work as in the UV-VIS handler.
        Dim file_name As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\SPECview\24" + comment_line(7) + "_comment.txt"
        If bool_flashed AndAlso File.Exists(file_name) Then
            Dim t_now As Date = Now
            My.Computer.FileSystem.RenameFile(file_name, t_now.ToString("yyyy_MM_dd_hhmmss_") + "24" + comment_line(7) + "_comment.txt")
            File.WriteAllText(file_name, _comment_line)
        End If

        bt_flash_1k_nir.Enabled = True
        bt_flash_1k_nir.Text = "Flash"
        bt_flash_1k_nir.Refresh()
        bool_flash_performed = True
    End Sub
#End Region

End Class
