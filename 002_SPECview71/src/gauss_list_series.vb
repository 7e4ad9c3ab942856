Public Class gauss_list_series

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The callers go on only with OK and exactly one checked series.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Friend Sub uncheck_all_entries()
        For i As Integer = 0 To cb_graph_list.Items.Count - 1
            cb_graph_list.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Copies the points of the named Chart1 series: returns the y values and fills x_values, both
    ''' in point order and of the same length.
    ''' </summary>
    Friend Function populate_data_from_MSchart_for_math(ByVal series_name As String, ByRef x_values() As Single) As Single()
        Dim data_points(GUI.Chart1.Series(series_name).Points.Count - 1) As DataVisualization.Charting.DataPoint
        GUI.Chart1.Series(series_name).Points.CopyTo(data_points, 0)

        Dim y_values(data_points.Length - 1) As Single
        ReDim x_values(data_points.Length - 1)

        For i As Integer = 0 To data_points.Length - 1
            x_values(i) = CSng(data_points(i).XValue)
            y_values(i) = CSng(data_points(i).YValues(0))
        Next

        Return y_values
    End Function

End Class
