Public Class Input_MOA
    ''' <summary>
    ''' A whole number replaces GUI.MOA_smoothing_width; anything else is reported and the previous
    ''' value is kept. The dialog always closes with OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Dim intValue As Integer = 0
        If Not Integer.TryParse(tb_MOA_width.Text, intValue) Then
            MsgBox("Invalid input - " & vbTab & "MOA smoothing width", MsgBoxStyle.Information, "SPECview 7")
        Else
            GUI.MOA_smoothing_width = intValue
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Input_MOA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tb_MOA_width.Text = GUI.MOA_smoothing_width.ToString
    End Sub
End Class
