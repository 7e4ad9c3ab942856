''' <summary>
''' A modal dialog that applies a user's axis, title, label-format and font settings to two charts
''' on the main GUI form: the Chart1 control and the ZedGraph control zg1. On open, the Load handler
''' copies shared auto-mode flags into the checkboxes. Each checkbox handler writes its flag back
''' and enables or disables the matching manual inputs. OK first runs check_valid_values, which sets
''' bool_ok, and only when that passes does format_graph_with_user_settings read the same flags and
''' text boxes to push ranges, steps, titles, label formats and fonts onto both charts before the
''' dialog closes.
''' </summary>
Public Class graph_formatting
    ''' <summary>
    ''' Scratch target for Integer.TryParse; only the success result is used, never the parsed
    ''' value.
    ''' </summary>
    Dim temp As Integer = 0
    ''' <summary>
    ''' Set by check_valid_values and read by the OK handler; it gates whether the graph is
    ''' reformatted and the dialog closed.
    ''' </summary>
    Dim bool_ok As Boolean = False
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' If validation fails, the graph is not reformatted and Close is not called here, leaving
        ' the user on the dialog to correct the value named in the message box.
        check_valid_values()
        If bool_ok = True Then
            format_graph_with_user_settings()
            Me.Close()
            ' Reset after closing so a later OK press starts from False until check_valid_values
            ' runs again.
            bool_ok = False
        End If
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
        ' Cleared so no earlier successful validation carries over into the next use of the
        ' dialog.
        bool_ok = False
    End Sub
    ''' <summary>
    ''' Keeps the main form's On/Off menu items mutually exclusive and in step with the shared
    ''' auto-colour flag, so either control shows the same state.
    ''' </summary>
    Private Sub chb_auto_color_on_CheckedChanged(sender As Object, e As EventArgs) Handles chb_auto_color_on.CheckedChanged
        If chb_auto_color_on.CheckState = CheckState.Checked Then
            bool_auto_color = True
            GUI.OnToolStripMenuItem.CheckState = CheckState.Checked
            GUI.OffToolStripMenuItem.CheckState = CheckState.Unchecked
        Else
            bool_auto_color = False
            GUI.OnToolStripMenuItem.CheckState = CheckState.Unchecked
            GUI.OffToolStripMenuItem.CheckState = CheckState.Checked
        End If
    End Sub
    ''' <summary>
    ''' Checked means automatic range, so the manual min/max boxes are disabled;
    ''' format_graph_with_user_settings later reads the flag, not the boxes' Enabled state.
    ''' </summary>
    Private Sub chb_xaxis_range_CheckedChanged(sender As Object, e As EventArgs) Handles chb_xaxis_range.CheckedChanged
        If chb_xaxis_range.CheckState = CheckState.Checked Then
            bool_auto_x_axis_range = True
            tb_xaxis_min.Enabled = False
            tb_xaxis_max.Enabled = False
        Else
            bool_auto_x_axis_range = False
            tb_xaxis_min.Enabled = True
            tb_xaxis_max.Enabled = True
        End If
    End Sub
    Private Sub chb_yaxis_range_CheckedChanged(sender As Object, e As EventArgs) Handles chb_yaxis_range.CheckedChanged
        If chb_yaxis_range.CheckState = CheckState.Checked Then
            bool_auto_y_axis_range = True
            tb_yaxis_min.Enabled = False
            tb_yaxis_max.Enabled = False
        Else
            bool_auto_y_axis_range = False
            tb_yaxis_min.Enabled = True
            tb_yaxis_max.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the range checkboxes: Checked selects automatic X step and greys out the
    ''' manual step box.
    ''' </summary>
    Private Sub chb_xaxis_step_CheckedChanged(sender As Object, e As EventArgs) Handles chb_xaxis_step.CheckedChanged
        If chb_xaxis_step.CheckState = CheckState.Checked Then
            bool_auto_x_axis_interval = True
            tb_xaxis_step.Enabled = False
        Else
            bool_auto_x_axis_interval = False
            tb_xaxis_step.Enabled = True
        End If
    End Sub
    Private Sub chb_yaxis_step_CheckedChanged(sender As Object, e As EventArgs) Handles chb_yaxis_step.CheckedChanged
        If chb_yaxis_step.CheckState = CheckState.Checked Then
            bool_auto_y_axis_interval = True
            tb_yaxis_step.Enabled = False
        Else
            bool_auto_y_axis_interval = False
            tb_yaxis_step.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Checked keeps the default axis title, so the custom title text box is disabled.
    ''' </summary>
    Private Sub cb_xaxis_title_CheckedChanged(sender As Object, e As EventArgs) Handles cb_xaxis_title.CheckedChanged
        If cb_xaxis_title.CheckState = CheckState.Checked Then
            bool_auto_x_axis_title = True
            tb_xaxis_title.Enabled = False
        Else
            bool_auto_x_axis_title = False
            tb_xaxis_title.Enabled = True
        End If
    End Sub
    Private Sub cb_yaxis_title_CheckedChanged(sender As Object, e As EventArgs) Handles cb_yaxis_title.CheckedChanged
        If cb_yaxis_title.CheckState = CheckState.Checked Then
            bool_auto_y_axis_title = True
            tb_yaxis_title.Enabled = False
        Else
            bool_auto_y_axis_title = False
            tb_yaxis_title.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Checked keeps the default number labels, so the style and decimal-places pickers are
    ''' disabled.
    ''' </summary>
    Private Sub cb_xaxis_no_format_CheckedChanged(sender As Object, e As EventArgs) Handles cb_xaxis_no_format.CheckedChanged
        If cb_xaxis_no_format.CheckState = CheckState.Checked Then
            bool_auto_x_axis_numbering_format = True
            cb_xaxis_style.Enabled = False
            cb_xaxis_decimal_places.Enabled = False
        Else
            bool_auto_x_axis_numbering_format = False
            cb_xaxis_style.Enabled = True
            cb_xaxis_decimal_places.Enabled = True
        End If
    End Sub
    Private Sub cb_yaxis_no_format_CheckedChanged(sender As Object, e As EventArgs) Handles cb_yaxis_no_format.CheckedChanged
        If cb_yaxis_no_format.CheckState = CheckState.Checked Then
            bool_auto_y_axis_numbering_format = True
            cb_yaxis_style.Enabled = False
            cb_yaxis_decimal_places.Enabled = False
        Else
            bool_auto_y_axis_numbering_format = False
            cb_yaxis_style.Enabled = True
            cb_yaxis_decimal_places.Enabled = True
        End If
    End Sub
    ' ***********************
    ' Check validity of input
    ' ***********************
    Private Sub check_valid_values()
        ' Checks run in order X min, X max, X step, Y min, Y max, Y step and stop at the first
        ' text that is not an integer, so the user sees one message at a time. bool_ok ends True
        ' only when all six parse. Boxes disabled by auto mode are still checked, so they must
        ' hold integers too.
        If Integer.TryParse(tb_xaxis_min.Text, temp) = False Then
            bool_ok = False
            MsgBox("Value at X-axis minimum is not a valid integer", , "SPECview 7")
            Exit Sub
        Else
            bool_ok = True
        End If
        If Integer.TryParse(tb_xaxis_max.Text, temp) = False Then
            bool_ok = False
            MsgBox("Value at X-axis maximum is not a valid integer", , "SPECview 7")
            Exit Sub
        Else
            bool_ok = True
        End If
        If Integer.TryParse(tb_xaxis_step.Text, temp) = False Then
            bool_ok = False
            MsgBox("Value at X-axis steps is not a valid integer", , "SPECview 7")
            Exit Sub
        Else
            bool_ok = True
        End If
        If Integer.TryParse(tb_yaxis_min.Text, temp) = False Then
            bool_ok = False
            MsgBox("Value at Y-axis minimum is not a valid integer", , "SPECview 7")
            Exit Sub
        Else
            bool_ok = True
        End If
        If Integer.TryParse(tb_yaxis_max.Text, temp) = False Then
            bool_ok = False
            MsgBox("Value at Y-axis maximum is not a valid integer", , "SPECview 7")
            Exit Sub
        Else
            bool_ok = True
        End If
        If Integer.TryParse(tb_yaxis_step.Text, temp) = False Then
            bool_ok = False
            MsgBox("Value at Y-axis steps is not a valid integer", , "SPECview 7")
            Exit Sub
        Else
            bool_ok = True
        End If
    End Sub
    ' ***************************************
    ' Format graph based on user's preference
    ' ***************************************
    Private Sub format_graph_with_user_settings()
        ' X-axis range
        If bool_auto_x_axis_range = True Then
            ' Auto X range is delegated to Mschart.set_chart_range: one spectrometer instance in
            ' simple mode, the UV-VIS and NIR instances in extended mode. If neither mode flag is
            ' set, the X range is left unchanged.
            If GUI.bool_simple_mode = True Then
                Mschart.set_chart_range(GUI.instance_common_spectrometer)
            ElseIf GUI.bool_extended_mode = True Then
                Mschart.set_chart_range(GUI.instance_uv_vis_spectrometer, GUI.instance_nir_spectrometer)
            End If
        Else
            ' Manual range goes to both charts so they stay aligned; the Convert calls cannot fail
            ' here because check_valid_values already parsed these texts.
            GUI.Chart1.ChartAreas(0).AxisX.Maximum = Convert.ToInt32(tb_xaxis_max.Text)
            GUI.Chart1.ChartAreas(0).AxisX.Minimum = Convert.ToInt32(tb_xaxis_min.Text)
            GUI.zg1.GraphPane.XAxis.Scale.Min = Convert.ToInt32(tb_xaxis_min.Text)
            GUI.zg1.GraphPane.XAxis.Scale.Max = Convert.ToInt32(tb_xaxis_max.Text)
        End If
        ' Y-axis range
        If bool_auto_y_axis_range = False Then
            ' Only the manual Y case writes anything, so with auto Y range the axes keep whatever
            ' range they already have.
            GUI.Chart1.ChartAreas(0).AxisY.Maximum = Convert.ToInt32(tb_yaxis_max.Text)
            GUI.Chart1.ChartAreas(0).AxisY.Minimum = Convert.ToInt32(tb_yaxis_min.Text)
            GUI.zg1.GraphPane.YAxis.Scale.Min = Convert.ToInt32(tb_yaxis_min.Text)
            GUI.zg1.GraphPane.YAxis.Scale.Max = Convert.ToInt32(tb_yaxis_max.Text)
        End If
        ' X-axis step
        If bool_auto_x_axis_interval = True Then
            ' Auto X step is a tenth of the current ZedGraph X span, rounded. For example, Min 200
            ' and Max 1100 give |900| / 10 = 90. Abs keeps the step positive if Min exceeds Max.
            ' Chart1's interval is not touched in this branch.
            GUI.zg1.GraphPane.XAxis.Scale.MajorStep = Math.Round(Math.Abs(GUI.zg1.GraphPane.XAxis.Scale.Max - GUI.zg1.GraphPane.XAxis.Scale.Min) / 10)
        Else
            ' A manual step is written to both Chart1's interval and ZedGraph's major step.
            GUI.Chart1.ChartAreas(0).AxisX.Interval = Convert.ToInt32(tb_xaxis_step.Text)
            GUI.zg1.GraphPane.XAxis.Scale.MajorStep = Convert.ToInt32(tb_xaxis_step.Text)
        End If
        ' Y-axis step
        If bool_auto_y_axis_interval = False Then
            GUI.Chart1.ChartAreas(0).AxisY.Interval = Convert.ToInt32(tb_yaxis_step.Text)
            GUI.zg1.GraphPane.YAxis.Scale.MajorStep = Convert.ToInt32(tb_yaxis_step.Text)
        End If
        ' x-axis title
        If bool_auto_x_axis_title = True Then
            ' Auto title restores the default through a helper; a custom title is copied unchanged
            ' to both charts.
            ZED_X_axis_default_title()
        Else
            GUI.Chart1.ChartAreas(0).AxisX.Title = tb_xaxis_title.Text
            GUI.zg1.GraphPane.XAxis.Title.Text = tb_xaxis_title.Text
        End If
        ' y-axis title
        If bool_auto_y_axis_title = True Then
            ZED_Y_axis_default_title()
        Else
            GUI.Chart1.ChartAreas(0).AxisY.Title = tb_yaxis_title.Text
            GUI.zg1.GraphPane.YAxis.Title.Text = tb_yaxis_title.Text
        End If
        ' Axes numbering format
        ' x-axis label format
        If bool_auto_x_axis_numbering_format = True Then
            ZED_X_axis_default_label()
        Else
            Dim format As String = ""
            ' The first style item maps to fixed-point "f" and the second to exponential "e".
            ' Decimal places are then appended, so item 0 with 2 gives "f2" (350.5 shows as
            ' 350.50) and item 1 with 3 gives "e3". With no style selected, the format is only the
            ' digit text.
            If cb_xaxis_style.SelectedItem = cb_xaxis_style.Items(0) Then
                format = "f"
            ElseIf cb_xaxis_style.SelectedItem = cb_xaxis_style.Items(1) Then
                format = "e"
            End If
            ' Convert.ToString turns a missing decimal-places selection into an empty string, so
            ' the format then holds just the letter.
            format = format + Convert.ToString(cb_xaxis_decimal_places.SelectedItem)
            GUI.Chart1.ChartAreas(0).AxisX.LabelStyle.Format = format
            GUI.Chart1.ChartAreas(0).AxisX.LabelStyle.Format = format
            GUI.zg1.GraphPane.XAxis.Scale.Format = format
        End If
        ' y-axis label format
        If bool_auto_y_axis_numbering_format = True Then
            ZED_Y_axis_default_label()
        Else
            Dim format As String = ""
            ' The same style mapping as the X axis; the resulting format string goes to both
            ' Chart1 and ZedGraph.
            If cb_yaxis_style.SelectedItem = cb_yaxis_style.Items(0) Then
                format = "f"
            ElseIf cb_yaxis_style.SelectedItem = cb_yaxis_style.Items(1) Then
                format = "e"
            End If
            format = format + Convert.ToString(cb_yaxis_decimal_places.SelectedItem)
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = format
            GUI.zg1.GraphPane.YAxis.Scale.Format = format
        End If
        ' Overall font
        GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Font = New Drawing.Font(tb_font_type.Text, Convert.ToSingle(tb_font_size.Text))
        ' The font from the text boxes applies only to Chart1's tick labels, not to ZedGraph. Its
        ' size comes from Convert.ToSingle on the size text.
        GUI.Chart1.ChartAreas(0).AxisX.LabelStyle.Font = New Drawing.Font(tb_font_type.Text, Convert.ToSingle(tb_font_size.Text))
    End Sub
    Private Sub graph_formatting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set checkbox for auto/manual axes range and steps
        If bool_auto_x_axis_range = True Then
            ' Setting a CheckState different from the current one raises the matching
            ' CheckedChanged handler, which also sets the Enabled state of the related inputs. A
            ' value equal to the designer default raises nothing, so the inputs keep their
            ' designer state.
            chb_xaxis_range.CheckState = CheckState.Checked
        Else
            chb_xaxis_range.CheckState = CheckState.Unchecked
        End If
        If bool_auto_y_axis_range = True Then
            chb_yaxis_range.CheckState = CheckState.Checked
        Else
            chb_yaxis_range.CheckState = CheckState.Unchecked
        End If
        If bool_auto_x_axis_interval = True Then
            chb_xaxis_step.CheckState = CheckState.Checked
        Else
            chb_xaxis_step.CheckState = CheckState.Unchecked
        End If
        If bool_auto_y_axis_interval = True Then
            chb_yaxis_step.CheckState = CheckState.Checked
        Else
            chb_yaxis_step.CheckState = CheckState.Unchecked
        End If
        ' Set checkbox for auto-color mode
        If bool_auto_color = True Then
            ' Restoring this checkbox can also fire its handler, which then reapplies the same
            ' flag value and menu check states on the main form.
            chb_auto_color_on.CheckState = CheckState.Checked
        Else
            chb_auto_color_on.CheckState = CheckState.Unchecked
        End If
        ' Set checkbox for auto title
        If bool_auto_x_axis_title = True Then
            cb_xaxis_title.CheckState = CheckState.Checked
        Else
            cb_xaxis_title.CheckState = CheckState.Unchecked
        End If
        If bool_auto_y_axis_title = True Then
            cb_yaxis_title.CheckState = CheckState.Checked
        Else
            cb_yaxis_title.CheckState = CheckState.Unchecked
        End If
        ' Set checkbox for numbering format
        If bool_auto_x_axis_numbering_format = True Then
            cb_xaxis_no_format.CheckState = CheckState.Checked
        Else
            cb_xaxis_no_format.CheckState = CheckState.Unchecked
        End If
        If bool_auto_y_axis_numbering_format = True Then
            cb_yaxis_no_format.CheckState = CheckState.Checked
        Else
            cb_yaxis_no_format.CheckState = CheckState.Unchecked
        End If
    End Sub
    ''' <summary>
    ''' The font chosen in the standard dialog is stored only as name and size text. It reaches the
    ''' charts when OK is pressed, where a new Font is built from these two boxes.
    ''' </summary>
    Private Sub bt_font_Click(sender As Object, e As EventArgs) Handles bt_font.Click
        Dim fd As New FontDialog
        If fd.ShowDialog = DialogResult.OK Then
            tb_font_type.Text = fd.Font.Name.ToString
            ' The size is written with Single.ToString, so it uses the current culture's format.
            ' That is the same culture Convert.ToSingle reads with when the font is applied.
            tb_font_size.Text = fd.Font.Size.ToString
        End If
    End Sub
End Class
