Public Class password_properties
    ' The super-user password is the appSettings value "super_login_password" in App.config.
    Private super_login_password As String = Configuration.ConfigurationManager.AppSettings("super_login_password")

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        check_password()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The same super-user check as password_box. Only the right password opens the properties
    ''' for editing and closes the prompt with OK; after a wrong one the prompt stays open.
    ''' </summary>
    Private Sub check_password()


        If tb_pass.Text = super_login_password Then
            MsgBox("Password accepted", MsgBoxStyle.Information, "Super-user")
            ' Hidden first, so only the properties dialog is on screen while it is open.
            Me.Hide()
            show_editable_properties()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("Invalid password", MsgBoxStyle.Information, "Super-user")
        End If
    End Sub

    ''' <summary>
    ''' Builds the properties dialog as Show properties does (GUI.mbar_ShowProperties_Click), but
    ''' leaves every control on every tab enabled so the values can be edited and flashed.
    ''' </summary>
    Private Sub show_editable_properties()

        spectrometer_properties.remove_all_tab_pages()
        If GUI.bool_simple_mode Then
            spectrometer_properties.renew_tab_pages(GUI.instance_common_spectrometer.string_comment_line_properties)
        Else
            spectrometer_properties.renew_tab_pages()
        End If

        For j As Integer = 0 To spectrometer_properties.tab_spec_prop.TabPages.Count - 1
            For Each ctrl As Control In spectrometer_properties.tab_spec_prop.TabPages(j).Controls
                ctrl.Enabled = True
            Next
        Next

        spectrometer_properties.append_data_to_settings_dialog_box() 'Load the values to the dialog boxes
        spectrometer_properties.ShowDialog(GUI)

    End Sub

    Private Sub password_properties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared on every load so an earlier entry is not offered again.
        tb_pass.Text = ""
        Me.ActiveControl = tb_pass
    End Sub
End Class
