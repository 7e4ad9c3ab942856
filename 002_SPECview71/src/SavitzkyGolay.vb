''' <summary>
''' Edits the Savitzky-Golay window size and polynomial order held in shared GUI fields. Load fills
''' both text boxes from those fields; OK runs checkParam, which writes accepted values back to GUI,
''' and the dialog closes only when that check passes; Cancel closes without writing.
''' </summary>
Public Class SavitzkyGolay

    Private Function checkParam() As Boolean
        Dim n As Integer
        If Integer.TryParse(windowSizeSGTextBox1.Text, n) = False Then
            MsgBox("Invalid window size input- 	Savitzky Golay", vbInformation, "SPECview 7")
            checkParam = False
        Else
            ' TryParse accepted the text as Int32, but Convert.ToInt16 throws OverflowException
            ' above 32767, so a window of 40001 passes the first check and then raises.
            Dim n2 As Integer = Convert.ToInt16(windowSizeSGTextBox1.Text)
            If IsEven(n2) = True Then
                MsgBox("Window size is not uneven number- 	Savitzky Golay", vbInformation, "SPECview 7")
                checkParam = False
            Else
                ' The window size is stored before the order is checked, so entering 9 with an
                ' order of x stores 9 yet keeps the dialog open.
                GUI.savitzkyGolay_size = n2
                If Integer.TryParse(polynomialSGTextBox2.Text, n) = False Then
                    MsgBox("Invalid polynom order input- 	Savitzky Golay", vbInformation, "SPECview 7")
                    checkParam = False
                Else
                    GUI.savitzkyGolay_order = Convert.ToInt16(polynomialSGTextBox2.Text)
                    checkParam = True
                End If
            End If
        End If
    End Function

    Private Sub SG_ok_Button_Click(sender As Object, e As EventArgs) Handles SG_ok_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.DialogResult = MsgBox("Transmit ckecked settings?", MsgBoxStyle.Question, "SPECview 7")
        If checkParam() = True Then
            Me.Close()
        Else
            ' A failed check keeps the dialog open for a corrected entry.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub SavitzkyGolay_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        windowSizeSGTextBox1.Text = GUI.savitzkyGolay_size.ToString
        polynomialSGTextBox2.Text = GUI.savitzkyGolay_order.ToString
    End Sub

    Private Sub SG_Cancel_Button_Click(sender As Object, e As EventArgs) Handles SG_Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
End Class
