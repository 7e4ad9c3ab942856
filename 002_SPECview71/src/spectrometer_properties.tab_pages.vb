Partial Public Class spectrometer_properties
    Inherits System.Windows.Forms.Form

    Private Sub bt_spec_prop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_spec_prop.Click
        ' The reconnect prompt appears only if a flash write happened while the dialog was open.
        ' Either way, the dialog then closes.
        If bool_flash_performed = True Then
            MsgBox("Please disconnect and reconnect the spectrometer to make the changes take effect", MsgBoxStyle.Information, "SPECview 7")
        End If
        Me.Close()
    End Sub

    Friend Sub remove_all_tab_pages()
        ' Clear only detaches the pages. The GUI page objects are not disposed, so later calls can
        ' add them again.
        tab_spec_prop.TabPages.Clear()
    End Sub

    ''' <summary>
    ''' The serial number prefix decides which single settings page is shown.
    ''' </summary>
    Friend Sub renew_tab_pages(ByRef string_spectrometer_comment As string_struct_spectrometer_comment)
        ' Clearing first keeps a repeat call from adding the same page twice.
        remove_all_tab_pages()
        Dim device_serial_number_prefix As String
        ' Substring(0, 2) throws if the serial number is null or shorter than two characters. On a
        ' two-character string, Contains("67") is the same as an exact match, so "67x" picks
        ' UV/VIS and "24x" picks NIR.
        device_serial_number_prefix = string_spectrometer_comment.device_serial_no.Substring(0, 2)
        ' If the prefix is neither 67 nor 24, the dialog is left with no tab pages, and
        ' set_readonly_prop is not called.
        If device_serial_number_prefix.Contains("67") Then
            ' The page object belongs to GUI. Adding it here makes this tab control its parent,
            ' because a control can have only one parent.
            tab_spec_prop.TabPages.Add(GUI.settings_tab_uv_vis) 'Adding UV/vis tabpage to the tab control to set the contents visible
            set_readonly_prop() 'Making all the contents of the TextBox readonly
        ElseIf device_serial_number_prefix.Contains("24") Then
            tab_spec_prop.TabPages.Add(GUI.settings_tab_nir) 'Adding NIR tabpage to the tab control to set the contents visible
            set_readonly_prop() 'Making all the contents of the TextBox readonly
        End If
    End Sub

    ''' <summary>
    ''' This overload needs no device information. It always shows both the UV/VIS and NIR pages.
    ''' </summary>
    Friend Sub renew_tab_pages()
        remove_all_tab_pages()
        tab_spec_prop.TabPages.Add(GUI.settings_tab_uv_vis) 'Adding UV/vis tabpage to the tab control to set the contents visible
        tab_spec_prop.TabPages.Add(GUI.settings_tab_nir) 'Adding NIR tabpage to the tab control to set the contents visible
        ' This runs after both pages are added. It makes the fields read-only, as it does in the
        ' single-device overload.
        set_readonly_prop() 'Making all the contents of the TextBox readonly
    End Sub

End Class
