''' <summary>
''' Dialog for viewing and flashing the pixel binning and oversampling settings of spectrometers
''' whose electronics report "SDCM3". One renew_tab_pages overload serves the single common
''' spectrometer and picks a UV-VIS or NIR tab from its serial number. The other checks the separate
''' UV-VIS and NIR instances and can show both tabs. After adding tabs, the append routines read the
''' current values from each device's firmware into the tab's combo boxes. bt_flash then writes the
''' user's selections back through the same firmware interface, choosing the source according to the
''' GUI's simple or extended mode flag.
''' </summary>
Public Class Image_sensor

    Dim uv_vis_dialog_tab_possible As Boolean = True
    Dim nir_dialog_tab_possible As Boolean = True

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Friend Sub remove_all_tab_pages()
        tab_sensor_settings.TabPages.Clear()
    End Sub

    Friend Function renew_tab_pages(ByRef string_spectrometer_comment As string_struct_spectrometer_comment) As Boolean
        ' Clearing first means a False return still leaves the tab control empty rather than
        ' holding pages from an earlier call.
        remove_all_tab_pages()

        ' The first two characters of the serial choose the tab, e.g. a serial beginning "67" gets
        ' the UV-VIS tab and one beginning "24" gets the NIR tab. A serial shorter than two
        ' characters makes Substring throw.
        Dim dev_type As String = string_spectrometer_comment.device_serial_no.Substring(0, 2)

        If GUI.instance_common_spectrometer.general_properties._electronic_type_and_version.Contains("SDCM3") Then

            If dev_type.Contains("67") Then
                tab_sensor_settings.TabPages.Add(GUI.Image_sensor_tab_uv_vis)
            ElseIf dev_type.Contains("24") Then
                tab_sensor_settings.TabPages.Add(GUI.Image_sensor_tab_nir)
            Else
                ' An unrecognised serial prefix returns False with no message and no firmware
                ' read.
                renew_tab_pages = False
                Exit Function
            End If

            ' append_simple_mode reads TabPages(0), which here is the only page just added.
            append_simple_mode()

            renew_tab_pages = True
        Else
            ' Any electronics string without "SDCM3" gets this notice and an empty tab control.
            MsgBox("Only compatible with SDCM3 electronics", MsgBoxStyle.Information)
            renew_tab_pages = False
        End If
    End Function

    ''' <summary>
    ''' Extended-mode overload with one tab per SDCM3 instance. The UV-VIS tab is always added
    ''' before the NIR tab, so UV-VIS sits at index 0 and NIR at the last index whenever each is
    ''' present.
    ''' </summary>
    Friend Function renew_tab_pages() As Boolean

        Dim bool_uv_vis_detected As Boolean = False
        Dim bool_nir_detected As Boolean = False

        remove_all_tab_pages()

        If GUI.instance_uv_vis_spectrometer.general_properties._electronic_type_and_version.Contains("SDCM3") Then
            tab_sensor_settings.TabPages.Add(GUI.Image_sensor_tab_uv_vis)
            bool_uv_vis_detected = True
            ' Safe to read TabPages(0) here because the UV-VIS page is the only one added so far.
            append_uv_vis()
        Else
            bool_uv_vis_detected = False
        End If

        If GUI.instance_nir_spectrometer.general_properties._electronic_type_and_version.Contains("SDCM3") Then
            tab_sensor_settings.TabPages.Add(GUI.Image_sensor_tab_nir)
            bool_nir_detected = True
            ' append_nir uses the last page, which is the NIR page whether or not the UV-VIS page
            ' was added before it.
            append_nir()
        Else
            bool_nir_detected = False
        End If

        ' The result is True when at least one of the two tabs was added, and False when neither
        ' was.
        If bool_nir_detected = False And bool_uv_vis_detected = False Then
            renew_tab_pages = False
        ElseIf bool_nir_detected = True And bool_uv_vis_detected = False Then
            renew_tab_pages = True
        ElseIf bool_nir_detected = False And bool_uv_vis_detected = True Then
            renew_tab_pages = True
        ElseIf bool_nir_detected = True And bool_uv_vis_detected = True Then
            renew_tab_pages = True
        Else
            renew_tab_pages = False
        End If

    End Function

    Private Sub append_simple_mode()

        ' Only direct children of the page are scanned, so each combo must sit inside a group box
        ' whose name contains the matching text.
        For Each c_gb As Control In tab_sensor_settings.TabPages(0).Controls
            If c_gb.Name.Contains("gb_pixel_binning") Then
                append_pixel_binning(c_gb, GUI.instance_common_spectrometer)
            End If
            If c_gb.Name.Contains("gb_oversampling") Then
                append_oversampling(c_gb, GUI.instance_common_spectrometer)
            End If
        Next

    End Sub

    Private Sub append_uv_vis()

        For Each c_gb As Control In tab_sensor_settings.TabPages(0).Controls
            If c_gb.Name.Contains("gb_pixel_binning") Then
                append_pixel_binning(c_gb, GUI.instance_uv_vis_spectrometer)
            End If
            If c_gb.Name.Contains("gb_oversampling") Then
                append_oversampling(c_gb, GUI.instance_uv_vis_spectrometer)
            End If
        Next

    End Sub

    Private Sub append_nir()

        For Each c_gb As Control In tab_sensor_settings.TabPages(tab_sensor_settings.TabPages.Count - 1).Controls
            If c_gb.Name.Contains("gb_pixel_binning") Then
                append_pixel_binning(c_gb, GUI.instance_nir_spectrometer)
            End If
            If c_gb.Name.Contains("gb_oversampling") Then
                append_oversampling(c_gb, GUI.instance_nir_spectrometer)
            End If
        Next

    End Sub

    Private Sub append_pixel_binning(ByRef cc As Control, ByRef spectrometer_instance As spectrometer_communication)

        Dim rd_pixel_binning As String

        ' The value comes from a live firmware query, so opening the tabs communicates with the
        ' device.
        rd_pixel_binning = spectrometer_instance.firmware_interface.get_pixel_binning(spectrometer_instance)
        ' Trim strips surrounding whitespace from the firmware reply so it can match a combo item
        ' string.
        rd_pixel_binning = rd_pixel_binning.Trim

        For Each c As Control In cc.Controls
            If c.Name.Contains("cmb_pixel_binning") Then
                DirectCast(c, ComboBox).SelectedItem = rd_pixel_binning
            End If
        Next

    End Sub

    Private Sub append_oversampling(ByRef cc As Control, ByRef spectrometer_instance As spectrometer_communication)

        Dim rd_oversampling As String

        ' Same read-then-select pattern as append_pixel_binning, using the oversampling query and
        ' combo.
        rd_oversampling = spectrometer_instance.firmware_interface.get_oversampling(spectrometer_instance)
        rd_oversampling = rd_oversampling.Trim

        For Each c As Control In cc.Controls
            If c.Name.Contains("cmb_oversampling") Then
                DirectCast(c, ComboBox).SelectedItem = rd_oversampling
            End If
        Next

    End Sub

    Private Sub bt_flash_Click(sender As Object, e As EventArgs) Handles bt_flash.Click

        ' Update forces an immediate repaint, because both flash calls run synchronously on the UI
        ' thread and the label would otherwise not change until they return.
        bt_flash.Text = "Flashing"
        bt_flash.Update()

        ' Pixel binning is written before oversampling. Both confirmation boxes appear afterwards,
        ' even though neither setter's result is checked here.
        flash_pixel_binning()
        flash_oversampling()

        bt_flash.Text = "Flash"
        bt_flash.Update()

        MsgBox("Flash operation complete", MsgBoxStyle.Information, "Flash")
        MsgBox("Please disconnect and reconnect the spectrometer for the changes to take effect." & vbNewLine & "Please ensure that the 'Pooling delay' is changed considerably for reliable operation", MsgBoxStyle.Information, "Flash")
    End Sub

    ''' <summary>
    ''' In extended mode the per-device combos are used by their field names, while simple mode
    ''' searches the first tab. If neither mode flag is set, nothing is written.
    ''' </summary>
    Private Sub flash_pixel_binning()

        ' Simple mode writes only the value from the first tab; extended mode writes each device
        ' whose tab renew_tab_pages added.
        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_pixel_binning(get_user_set_pixel_binning, GUI.instance_common_spectrometer)

        ElseIf GUI.bool_extended_mode Then
            If tab_sensor_settings.TabPages.Contains(GUI.Image_sensor_tab_uv_vis) Then
                GUI.instance_uv_vis_spectrometer.firmware_interface.set_pixel_binning(CStr(cmb_pixel_binning_uv_vis.SelectedItem), GUI.instance_uv_vis_spectrometer)
            End If
            If tab_sensor_settings.TabPages.Contains(GUI.Image_sensor_tab_nir) Then
                GUI.instance_nir_spectrometer.firmware_interface.set_pixel_binning(CStr(cmb_pixel_binning_nir.SelectedItem), GUI.instance_nir_spectrometer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors flash_pixel_binning for the oversampling setting.
    ''' </summary>
    Private Sub flash_oversampling()

        If GUI.bool_simple_mode Then
            GUI.instance_common_spectrometer.firmware_interface.set_oversampling(get_user_set_oversampling, GUI.instance_common_spectrometer)

        ElseIf GUI.bool_extended_mode Then
            If tab_sensor_settings.TabPages.Contains(GUI.Image_sensor_tab_uv_vis) Then
                GUI.instance_uv_vis_spectrometer.firmware_interface.set_oversampling(CStr(cmb_oversampling_uv_vis.SelectedItem), GUI.instance_uv_vis_spectrometer)
            End If
            If tab_sensor_settings.TabPages.Contains(GUI.Image_sensor_tab_nir) Then
                GUI.instance_nir_spectrometer.firmware_interface.set_oversampling(CStr(cmb_oversampling_nir.SelectedItem), GUI.instance_nir_spectrometer)
            End If
        End If
    End Sub

    Private Function get_user_set_pixel_binning() As String

        ' Searches only the first tab, which in simple mode is the single page added by the
        ' serial-based renew_tab_pages. If no matching combo is found, the function returns
        ' Nothing, and that is what gets passed to set_pixel_binning.
        For Each c_gb As Control In tab_sensor_settings.TabPages(0).Controls
            If c_gb.Name.Contains("gb_pixel_binning") Then
                For Each c As Control In c_gb.Controls
                    If c.Name.Contains("cmb_pixel_binning") Then
                        get_user_set_pixel_binning = CStr(DirectCast(c, ComboBox).SelectedItem)
                        Exit Function
                    End If
                Next
            End If
        Next

    End Function

    Private Function get_user_set_oversampling() As String

        ' Same search as get_user_set_pixel_binning for the oversampling group box and combo. It
        ' also returns Nothing when nothing matches.
        For Each c_gb As Control In tab_sensor_settings.TabPages(0).Controls
            If c_gb.Name.Contains("gb_oversampling") Then
                For Each c As Control In c_gb.Controls
                    If c.Name.Contains("cmb_oversampling") Then
                        get_user_set_oversampling = CStr(DirectCast(c, ComboBox).SelectedItem)
                        Exit Function
                    End If
                Next
            End If
        Next

    End Function

End Class
