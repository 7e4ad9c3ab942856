Public Class hardware_connection_type
    ''' <summary>
    ''' Shared so callers can read the choice after this dialog closes. Both are cleared at the
    ''' start of each query, so a cancelled query never keeps an earlier choice.
    ''' </summary>
    Friend Shared hardware_query_success As Boolean = False
    Friend Shared com_port_connection As Boolean = False

    ''' <summary>
    ''' Asks which hardware connection to use. The query succeeds only when the dialog closes with
    ''' OK and a connection type is selected; the COM port is the only type offered.
    ''' </summary>
    Friend Shared Sub query_for_hardware_connection_type()
        hardware_query_success = False
        com_port_connection = False

        Using query_dialog As New hardware_connection_type
            If query_dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If query_dialog.rb_com_port.Checked = True Then
                    com_port_connection = True
                    hardware_query_success = True
                End If
            End If
        End Using
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
