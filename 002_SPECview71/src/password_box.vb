''' <summary>
''' Dialog that checks the typed text against the configured super-user password and reports the
''' outcome through the shared bool_password flag, which Load resets on each showing. A wrong entry
''' leaves the dialog open for another try.
''' </summary>
Public Class password_box
    ' The super-user password is the appSettings value "super_login_password" in App.config.
    Private super_login_password As String = Configuration.ConfigurationManager.AppSettings("super_login_password")
    ''' <summary>
    ''' Shared, so code outside the form can read the result without holding this dialog instance.
    ''' </summary>
    Friend Shared bool_password As Boolean = False


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        check_password()
        ' Returns OK only after a successful check; a failed check sets no result, so the dialog
        ' stays open.
        If bool_password Then Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub check_password()


        If tb_pass.Text = super_login_password Then
            bool_password = True
            MsgBox("Password accepted", MsgBoxStyle.Information, "Super-user")
            Me.Close()
        Else
            MsgBox("Invalid password", MsgBoxStyle.Information, "Super-user")
            bool_password = False
        End If
    End Sub

    Private Sub password_box_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bool_password = False

        For Each itm As Control In Me.Controls()

            ' Only top-level controls are scanned, and if several names match, the last one gets
            ' focus.
            If itm.Name.Contains("tb_pass") Then
                Me.ActiveControl = itm
            End If
        Next


    End Sub
End Class
