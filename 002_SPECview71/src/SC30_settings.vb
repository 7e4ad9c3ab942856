''' <summary>
''' Dialog that edits three SC30 settings held as shared fields on GUI: the Load handler copies
''' their current values into the text boxes, and OK parses each box and writes it back. Cancel
''' closes without writing anything.
''' </summary>
Public Class SC30_settings
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        ' DialogResult is already OK before this runs. A box that fails to parse only shows a
        ' message and keeps its old GUI value, and the dialog still closes as OK.
        check_input_values()
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each field is checked on its own. For example, width "12" with iterations "abc" saves the
    ''' width, shows one message, and leaves the iterations unchanged.
    ''' </summary>
    Private Sub check_input_values()
        Dim intValues As Integer = 0
        If Not Integer.TryParse(tb_col_width.Text, intValues) Then
            MsgBox("Invalid input - " & vbTab & "SC30 column width", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.sc30_dia_col_width = Convert.ToInt32(tb_col_width.Text)
        End If
        If Not Integer.TryParse(tb_iteration.Text, intValues) Then
            MsgBox("Invalid input - " & vbTab & "SC30 iterations", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.sc30_dia_iteration = Convert.ToInt32(tb_iteration.Text)
        End If
        Dim singleValue As Single = 0
        ' Single.TryParse and Convert.ToSingle both use the current culture's number format, so
        ' the decimal separator follows the system settings.
        If Not Single.TryParse(tb_corr_factor.Text, singleValue) Then
            MsgBox("Invalid input - " & vbTab & "SC30 correction factor", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.sc30_dia_corr_factor = Convert.ToSingle(tb_corr_factor.Text)
        End If
    End Sub

    Private Sub SC30_settings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        tb_col_width.Text = GUI.sc30_dia_col_width.ToString
        tb_corr_factor.Text = GUI.sc30_dia_corr_factor.ToString
        tb_iteration.Text = GUI.sc30_dia_iteration.ToString
    End Sub
End Class
