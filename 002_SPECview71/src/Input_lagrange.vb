Public Class Input_lagrange
    ''' <summary>
    ''' A whole number replaces GUI.lagrange_order; anything else is reported and the previous
    ''' value is kept. The dialog always closes with OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Dim intValue As Integer = 0
        If Not Integer.TryParse(tb_lagrange_order.Text, intValue) Then
            MsgBox("Invalid input - " & vbTab & "Lagrange order", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.lagrange_order = intValue
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Input_lagrange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tb_lagrange_order.Text = GUI.lagrange_order.ToString
    End Sub
End Class
