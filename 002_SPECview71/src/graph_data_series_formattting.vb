Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Edits the look of one Chart1 series at a time. The controls hold the chosen colour, width and
''' marker, and only OK writes them to the series, so Cancel leaves the chart as it was.
''' </summary>
Public Class graph_data_series_formattting

    ''' <summary>
    ''' Lists the series of Chart1 each time the dialog opens and shows the first one.
    ''' </summary>
    Private Sub graph_data_series_formattting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Cleared first so that a repeated load does not list the series names twice.
        cb_series.Items.Clear()
        For i As Integer = 0 To GUI.Chart1.Series.Count - 1
            cb_series.Items.Add(GUI.Chart1.Series(i).Name)
        Next
        If cb_series.Items.Count >= 1 Then
            ' Setting index 0 fires SelectedIndexChanged, which loads that series' colour, width
            ' and marker into the controls.
            cb_series.SelectedIndex = 0
        End If
    End Sub

    Private Sub cb_series_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_series.SelectedIndexChanged
        If cb_series.SelectedIndex <> -1 Then
            ' The series is looked up by the name shown in the list, so the list has to match the
            ' names in Chart1.
            Dim chart_series As Series = GUI.Chart1.Series(cb_series.SelectedItem.ToString)
            pnl_color.BackColor = chart_series.Color
            ' Setting NumericUpDown.Value outside Minimum to Maximum throws
            ' ArgumentOutOfRangeException, so the control's range must cover every border width in
            ' use.
            nud_line_width.Value = chart_series.BorderWidth
            cb_marker_style.SelectedItem = chart_series.MarkerStyle.ToString
        End If
    End Sub

    Private Sub bt_color_Click(sender As Object, e As EventArgs) Handles bt_color.Click
        ' The colour is only shown here; it reaches the series when OK is pressed.
        Dim cd As New ColorDialog
        cd.Color = pnl_color.BackColor
        If cd.ShowDialog = DialogResult.OK Then
            pnl_color.BackColor = cd.Color
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If cb_series.SelectedIndex <> -1 Then
            Dim chart_series As Series = GUI.Chart1.Series(cb_series.SelectedItem.ToString)
            chart_series.Color = pnl_color.BackColor
            ' CInt rounds the decimal value to the nearest whole number, with halves going to the
            ' even number.
            chart_series.BorderWidth = CInt(nud_line_width.Value)
            ' Enum.Parse turns the combo text back into a MarkerStyle, so the combo items must be
            ' MarkerStyle member names. With no item selected, ToString on Nothing throws.
            chart_series.MarkerStyle = [Enum].Parse(GetType(MarkerStyle), cb_marker_style.SelectedItem.ToString)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
