''' <summary>
''' Dialog that returns OK or Cancel to its caller through DialogResult, letting a "check all"
''' checkbox tick or clear every entry of the checked list box cb_graph_list in one step.
''' </summary>
Public Class list_graph_series

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chb_check_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chb_check_all.CheckedChanged
        ' Only the Checked and Unchecked states act; an Indeterminate state leaves the entries
        ' unchanged.
        If chb_check_all.CheckState = CheckState.Checked Then
            If cb_graph_list.Items.Count >= 1 Then
                check_all_entries()
            End If
        Else
            If chb_check_all.CheckState = CheckState.Unchecked Then
                If cb_graph_list.Items.Count >= 1 Then
                    uncheck_all_entries()
                End If
            End If
        End If
    End Sub

    Private Sub check_all_entries()
        For i As Integer = 0 To cb_graph_list.Items.Count - 1
            cb_graph_list.SetItemChecked(i, True)
        Next
    End Sub

    ''' <summary>
    ''' Declared Friend, unlike check_all_entries, so code elsewhere in the assembly can clear every
    ''' entry too; an empty list does nothing.
    ''' </summary>
    Friend Sub uncheck_all_entries()
        For i As Integer = 0 To cb_graph_list.Items.Count - 1
            cb_graph_list.SetItemChecked(i, False)
        Next
    End Sub

End Class
