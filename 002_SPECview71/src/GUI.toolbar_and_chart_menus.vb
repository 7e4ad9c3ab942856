' Handles the main form's toolbar, menu-bar and chart context-menu events. It starts sample,
' irradiance and noise measurements, switches the sample display between absorbance and
' transmission, opens dialogs, and changes the x-axis unit, formatting, copying, printing and
' saving of the chart. Each handler branches on shared form flags: bool_working_in_Mschart chooses
' between the MS Chart control Chart1 and the ZedGraph control zg1. bool_simple_mode uses the
' single instance_common_spectrometer, while bool_extended_mode combines the UV-VIS and NIR
' instances. Continuous measurements run on background workers and single ones run synchronously
' on the UI thread. Saves run on thread_save_data, and bool_save_completed guards them.
Imports System.Threading
Imports System.Math
Partial Public Class GUI
    Inherits System.Windows.Forms.Form
#Region "Toolbar"
    ''' <summary>
    ''' Starts a sample measurement, either continuous on bgwrk_sample or single and synchronous.
    ''' The raw-or-processed choice comes from the SampleRawSignal menu check mark, and the
    ''' transmission-or-absorbance choice comes from a prompt or from the toolbar button state.
    ''' </summary>
    Private Sub tbar_sample_Click(sender As Object, e As EventArgs) Handles tbar_sample.Click, mbar_sample.Click
        data_processing_tools_status()
        tbar_sample.Enabled = False
        ' Refresh repaints at once, so the disabled button shows before a single measurement
        ' blocks the UI thread.
        Me.Refresh()
        If SampleRawSignalToolStripMenuItem.Checked = True Then
            bool_sampleRaw = True
        Else
            bool_sampleRaw = False
        End If
        'Raw data measurement
        If bool_continuous_mode = True Then
            If bool_sampleRaw = True Then
                ' Records what started the continuous run, so the shared continuous code knows
                ' which kind of data it is producing.
                continuous_measurement_triggered_by = Continuous_trigger.RawSample
            Else
                continuous_measurement_triggered_by = Continuous_trigger.Transmission
            End If
            If bool_simple_mode = True Then

                ZED_X_axis_title_and_label(instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_common_spectrometer.general_properties._pixel_per_line, 0)
            ElseIf bool_extended_mode = True Then


                ' Extended mode spans both spectrometers: the axis runs from the NIR maximum down
                ' to the UV-VIS minimum. The point count is the two pixel counts summed minus one,
                ' so 1024 UV-VIS plus 256 NIR pixels gives 1279.
                ZED_X_axis_title_and_label(instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_uv_vis_spectrometer.general_properties._pixel_per_line + instance_nir_spectrometer.general_properties._pixel_per_line - 1, 0)
            End If

            If bool_sampleRaw = False Then
                ' With YesNo buttons, Yes selects transmission and No selects absorbance, and the
                ' two flags are always set as opposites.
                Dim result As DialogResult = MessageBox.Show("Click YES if the sample measurement has to be performed in 'Transmission' mode", "Transmission or Absorption", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    bool_transmission = True
                    bool_absorbance = False
                    ZED_Y_axis_title_and_label_transmission()
                ElseIf result = DialogResult.No Then
                    bool_transmission = False
                    bool_absorbance = True
                    ZED_Y_axis_title_and_label_absorbance()
                Else
                    bool_transmission = True
                    bool_absorbance = False
                    ZED_Y_axis_title_and_label_transmission()
                End If
            Else
                ZED_Y_axis_title_and_label_raw_sample()
            End If

            ' Cancellation has to be enabled before the run starts, or a later CancelAsync on this
            ' worker raises InvalidOperationException.
            bgwrk_sample.WorkerSupportsCancellation = True
            bgwrk_sample.RunWorkerAsync()
        Else
            'single measure set
            If bool_sampleRaw = False Then
                ' In single mode there is no prompt. The disabled button of the
                ' absorbance/transmission pair marks the active mode, because each of those
                ' handlers disables its own button. If neither button is disabled, the flags keep
                ' their previous values.
                If tbar_absorbance.Enabled = False Then
                    bool_transmission = False
                    bool_absorbance = True
                ElseIf tbar_transmission.Enabled = False Then
                    bool_transmission = True
                    bool_absorbance = False
                End If
            End If
            execute_sample_measurement()
        End If

        ' In continuous mode the worker is still running, so tbar_sample stays disabled and the
        ' continuous-run button layout applies. A single measurement has already finished here, so
        ' the button is re-enabled.
        If bool_continuous_mode = True Then
            buttons_if_continuous_measurement_start()
        Else

            'Raw data measurement complete
            'single measurement set
            tbar_sample.Enabled = True
            buttons_after_sample_measurement()

        End If
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Mirrors the sample handler for irradiance, but with no raw or mode choice: the y-axis is
    ''' always set to irradiance before a continuous run on bgwrk_irradiance.
    ''' </summary>
    Private Sub tbar_irradiance_Click(sender As Object, e As EventArgs) Handles tbar_irradiance.Click, mbar_irradiance.Click

        data_processing_tools_status()
        tbar_irradiance.Enabled = False
        Me.Refresh()

        If bool_continuous_mode = True Then
            'with a thread
            continuous_measurement_triggered_by = Continuous_trigger.Irradiance

            If bool_simple_mode = True Then
                ZED_X_axis_title_and_label(instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_common_spectrometer.general_properties._pixel_per_line, 0)
            ElseIf bool_extended_mode = True Then
                ' Same combined extended-mode x-range as the sample handler: NIR maximum, UV-VIS
                ' minimum, and summed pixel counts minus one.
                ZED_X_axis_title_and_label(instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_uv_vis_spectrometer.general_properties._pixel_per_line + instance_nir_spectrometer.general_properties._pixel_per_line - 1, 0)
            End If
            ZED_Y_axis_title_and_label_irradiance()

            bgwrk_irradiance.WorkerSupportsCancellation = True
            bgwrk_irradiance.RunWorkerAsync()
        Else
            execute_irradiance_measurement()
        End If

        ' tbar_irradiance is re-enabled only after a single measurement; during a continuous run
        ' it stays disabled.
        If bool_continuous_mode = True Then
            buttons_if_continuous_measurement_start()
        Else

            tbar_irradiance.Enabled = True

            buttons_after_irradiance_measurement()

        End If
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Switches the display to absorbance without a new measurement and replots
    ''' current_data_series. The button swap records the mode that tbar_sample_Click reads in single
    ''' mode.
    ''' </summary>
    Private Sub tbar_absorbance_Click(sender As Object, e As EventArgs) Handles tbar_absorbance.Click
        tbar_transmission.Enabled = True
        tbar_absorbance.Enabled = False
        bool_absorbance = True
        bool_transmission = False
        'Plot graph
        'absorbance transmission & irradiance enabled
        'Plot the saved data series (current data series) in Absorbance
        'Call the function which has to do this
        Mschart_Y_axis_title_and_label_sample_absorbance()
        sample_measurement_plotting_absorbance(current_data_series)
    End Sub
    ''' <summary>
    ''' Counterpart of the absorbance handler: it disables the transmission button, sets the flags
    ''' the other way, and replots the same stored series as transmission.
    ''' </summary>
    Private Sub tbar_transmission_Click(sender As Object, e As EventArgs) Handles tbar_transmission.Click
        tbar_transmission.Enabled = False
        tbar_absorbance.Enabled = True
        bool_absorbance = False
        bool_transmission = True
        'Plot graph
        'plot transmission & irradiance enabled.
        'Plot the saved data series (current data series) in Transmission
        'Call the function which has to do this
        Mschart_Y_axis_title_and_label_sample_transmission()
        sample_measurement_plotting_transmission(current_data_series)
    End Sub
    ''' <summary>
    ''' Runs repeated noise measurements and plots the SNR result. The True passed to the statistics
    ''' and update calls selects SNR, and tbar_sd_Click passes False for standard deviation.
    ''' </summary>
    Private Sub tbar_snr_Click(sender As Object, e As EventArgs) Handles tbar_snr.Click, mbar_snr.Click
        Dim result As DialogResult = Noise_measurement.ShowDialog()
        If result = DialogResult.OK Then

            Noise.initialization_statistics_measurement()
            Dim loop_statistics As Integer = 0
            ' No line in this method changes loop_statistics. The loop therefore ends only if a
            ' called method that receives the counter advances it to Noise.statistic_loop_count.
            While loop_statistics < Noise.statistic_loop_count

                execute_noise_measurement(Noise.bool_nir_statistics)

                If bool_simple_mode Then
                    Noise.measure_statistics_simple_and_extended_mode(instance_common_spectrometer, loop_statistics, True)
                ElseIf bool_extended_mode Then
                    ' In extended mode the statistics use one spectrometer at a time, UV-VIS
                    ' first. If neither flag is set, that pass measures but computes no
                    ' statistics.
                    If Noise.bool_uv_vis_statistics Then
                        Noise.measure_statistics_simple_and_extended_mode(instance_uv_vis_spectrometer, loop_statistics, True)
                    ElseIf Noise.bool_nir_statistics Then
                        Noise.measure_statistics_simple_and_extended_mode(instance_nir_spectrometer, loop_statistics, True)
                    End If
                End If
                update_noise_results(True, loop_statistics)
            End While
            If bool_working_in_Mschart Then
                ' Only the MS Chart path replaces current_data_series, with the series returned
                ' for the noise plot cast to a string array. In ZedGraph mode the previous value
                ' is passed on unchanged.
                current_data_series = CType(Mschart_format_for_Noise_measurement(True), String())
            End If
            after_noise_measurement_plotting(Noise.snr_buffer, current_data_series, Noise.bool_nir_statistics)

        End If
    End Sub
    ''' <summary>
    ''' Same loop as tbar_snr_Click, but False selects standard deviation, and Noise.st_dev is
    ''' plotted instead of Noise.snr_buffer.
    ''' </summary>
    Private Sub tbar_sd_Click(sender As Object, e As EventArgs) Handles tbar_sd.Click, mbar_noise.Click
        Dim result As DialogResult = Noise_measurement.ShowDialog()
        If result = DialogResult.OK Then

            Noise.initialization_statistics_measurement()

            Dim loop_statistics As Integer = 0
            While loop_statistics < Noise.statistic_loop_count

                execute_noise_measurement(Noise.bool_nir_statistics)

                If bool_simple_mode Then
                    Noise.measure_statistics_simple_and_extended_mode(instance_common_spectrometer, loop_statistics, False)
                ElseIf bool_extended_mode Then
                    If Noise.bool_uv_vis_statistics Then
                        Noise.measure_statistics_simple_and_extended_mode(instance_uv_vis_spectrometer, loop_statistics, False)
                    ElseIf Noise.bool_nir_statistics Then
                        Noise.measure_statistics_simple_and_extended_mode(instance_nir_spectrometer, loop_statistics, False)
                    End If
                End If
                update_noise_results(False, loop_statistics)

            End While
            If bool_working_in_Mschart Then
                current_data_series = CType(Mschart_format_for_Noise_measurement(False), String())
            End If
            after_noise_measurement_plotting(Noise.st_dev, current_data_series, Noise.bool_nir_statistics)

        End If
    End Sub
    ''' <summary>
    ''' The timed temperature thread is paused only when timed temperature is possible. Because
    ''' ShowDialog blocks, resume and re-enabling run only after the temperature window closes.
    ''' </summary>
    Private Sub tbar_temp_control_Click(sender As Object, e As EventArgs) Handles tbar_temp_control.Click

        If bool_timed_temperature_possible = True Then
            pause_temperature_thread()
        End If
        tbar_temp_control.Enabled = False

        update_controls_on_temperature_window()
        Temperature_control.ShowDialog(Me)


        If bool_timed_temperature_possible = True Then
            resume_temperature_thread()
        End If
        tbar_temp_control.Enabled = True
    End Sub
    ''' <summary>
    ''' Show is modeless and returns at once, so the button stays disabled after this handler.
    ''' Nothing here re-enables it.
    ''' </summary>
    Private Sub tbar_data_log_Click(sender As Object, e As EventArgs) Handles tbar_data_log.Click, mbar_datalog.Click
        tbar_data_log.Enabled = False

        data_logger.Show()

    End Sub
    ''' <summary>
    ''' As with the data logger, the console window opens modelessly and the button remains disabled
    ''' when this returns.
    ''' </summary>
    Private Sub tbar_console_Click(sender As Object, e As EventArgs) Handles tbar_console.Click
        tbar_console.Enabled = False

        Console_SPECview.Show()

    End Sub
    Private Sub HelpToolStripButton_Click(sender As Object, e As EventArgs) Handles HelpToolStripButton.Click
        AboutBox1.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Printing acts only on Chart1, and Print(True) shows the print dialog first. In ZedGraph mode
    ''' this handler does nothing.
    ''' </summary>
    Private Sub PrintToolStripButton_Click(sender As Object, e As EventArgs) Handles PrintToolStripButton.Click, mbar_print.Click
        'Check whether we are plotting with ZED or MSchart
        If bool_working_in_Mschart Then
            Chart1.Printing.Print(True)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Supplies the ZedGraph tooltip text for the point under the mouse by delegating to
    ''' zed_graph_value_at_mouse.
    ''' </summary>
    Private Function zg1_PointValueEvent(sender As ZedGraph.ZedGraphControl, pane As ZedGraph.GraphPane, curve As ZedGraph.CurveItem, iPt As Integer) As String Handles zg1.PointValueEvent
        Return zed_graph_value_at_mouse(sender, pane, curve, iPt)
    End Function
    Private Sub zg1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles zg1.MouseMove
        Dim pointD As ZedGraph.PointD
        ' ReverseTransform converts the pixel position into axis units. The "#.#" format rounds to
        ' one decimal, so 532.46 displays as "532.5".
        zg1.GraphPane.ReverseTransform(New PointF(e.X, e.Y), pointD.X, pointD.Y)
        x_y_chart.Text = pointD.X.ToString("#.#") + " , " + pointD.Y.ToString("#.#")
    End Sub
    Private Sub Chart1_MouseMove(sender As Object, e As MouseEventArgs) Handles Chart1.MouseMove
        'take the value at MSChart.
        'Display the value on toolstrip Status bar.
        If old_mouse_pointer_position <> New Point(e.X, e.Y) Then
            old_mouse_pointer_position = New Point(e.X, e.Y)
            'we need to reduce the burden of calling this function.
            'so we will call this function when value at mse mouse and 
            'location of mouse pointer are different.
            x_y_chart.Text = MSchart_value_at_mouse(sender, e)
        End If
    End Sub
    Private Sub Chart1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Chart1.MouseDoubleClick
        ' HitTest is called late-bound on sender, which is Chart1 here, to find the chart element
        ' under the double-click.
        Dim A As System.Windows.Forms.DataVisualization.Charting.HitTestResult = sender.HitTest(e.X, e.Y)
        Try
            ' The series formatting dialog opens only for the four legend element types;
            ' double-clicks elsewhere are ignored.
            If (A.ChartElementType = DataVisualization.Charting.ChartElementType.LegendArea) Or (A.ChartElementType = DataVisualization.Charting.ChartElementType.LegendHeader) Or (A.ChartElementType = DataVisualization.Charting.ChartElementType.LegendItem) Or (A.ChartElementType = DataVisualization.Charting.ChartElementType.LegendTitle) Then
                graph_data_series_formattting.ShowDialog(Me)
            End If
        Catch ex As ArgumentException
            'Do nothing
        End Try

    End Sub
#Region "x-axis limits & labels"
    ''' <summary>
    ''' Switches the x-axis to pixels. The two unit flags are kept as opposites and are set before
    ''' any redraw. MS Chart redraws its title, labels and limits. ZedGraph resets its title and
    ''' labels, then recomputes the range for the active mode.
    ''' </summary>
    Private Sub x_axis_in_pixels_Click(sender As Object, e As EventArgs) Handles rclk_x_axis_in_pixels.Click, PixelToolStripMenuItem.Click, tbar_pix.Click
        bool_x_axis_in_wavelength = False
        bool_x_axis_in_pixel = True
        If bool_working_in_Mschart = True Then
            Mschart_X_axis_title_and_label()
            Mschart_set_x_axis_min_max()
        Else
            ZED_X_axis_default_title()
            ZED_X_axis_default_label()
            If bool_simple_mode = True Then
                Zed_graph_module.set_chart_range(instance_common_spectrometer)
                ' Invalidate makes zg1 repaint with the new range. If neither simple nor extended
                ' mode is set, the range and repaint are skipped but the buttons are still
                ' updated.
                zg1.Invalidate()
            ElseIf bool_extended_mode = True Then
                Zed_graph_module.set_chart_range(instance_uv_vis_spectrometer, instance_nir_spectrometer)
                zg1.Invalidate()
            End If

        End If
        buttons_after_x_axis_change()
    End Sub
    ''' <summary>
    ''' Same steps as the pixel handler with the flags reversed, putting the x-axis in wavelength.
    ''' </summary>
    Private Sub x_axis_in_wavelength_Click(sender As Object, e As EventArgs) Handles rclk_x_axis_in_wavelength.Click, WavelengthToolStripMenuItem.Click, tbar_wavelength.Click
        bool_x_axis_in_wavelength = True
        bool_x_axis_in_pixel = False
        If bool_working_in_Mschart = True Then
            Mschart_X_axis_title_and_label()
            Mschart_set_x_axis_min_max()
        Else
            ZED_X_axis_default_title()
            ZED_X_axis_default_label()
            If bool_simple_mode = True Then
                Zed_graph_module.set_chart_range(instance_common_spectrometer)
                zg1.Invalidate()
            ElseIf bool_extended_mode = True Then
                Zed_graph_module.set_chart_range(instance_uv_vis_spectrometer, instance_nir_spectrometer)
                zg1.Invalidate()
            End If
        End If
        buttons_after_x_axis_change()
    End Sub
#End Region
    Private Sub chart_title_click(sender As Object, e As EventArgs) Handles rclk_chart_title.Click, EditGraphTitleToolStripMenuItem.Click, tbar_chart_title.Click
        set_graph_title()
    End Sub
    ''' <summary>
    ''' Copies Chart1's first chart area axis settings into the formatting dialog and then shows it
    ''' modally. Minimum, maximum and step are rounded to whole numbers, so a minimum of 199.6
    ''' appears as "200".
    ''' </summary>
    Private Sub rclk_axes_properties_Click(sender As Object, e As EventArgs) Handles rclk_axes_properties.Click, tbar_axes_properties.Click, AxesPropertiesToolStripMenuItem.Click
        'This add the current axis settings to the tb.

        graph_formatting.tb_xaxis_min.Text = Math.Round(Chart1.ChartAreas(0).AxisX.Minimum).ToString
        graph_formatting.tb_xaxis_max.Text = Math.Round(Chart1.ChartAreas(0).AxisX.Maximum).ToString
        graph_formatting.tb_xaxis_step.Text = Math.Round(Chart1.ChartAreas(0).AxisX.Interval).ToString
        graph_formatting.tb_xaxis_title.Text = Chart1.ChartAreas(0).AxisX.Title

        ' Matches the label format case-sensitively: a format containing "f" selects the first
        ' style item, one containing "e" selects the second, and any other format leaves the
        ' previous selection.
        If Chart1.ChartAreas(0).AxisX.LabelStyle.Format.Contains("f") Then
            graph_formatting.cb_xaxis_style.SelectedItem = graph_formatting.cb_xaxis_style.Items(0)
        ElseIf Chart1.ChartAreas(0).AxisX.LabelStyle.Format.Contains("e") Then
            graph_formatting.cb_xaxis_style.SelectedItem = graph_formatting.cb_xaxis_style.Items(1)
        End If

        ' The second character of the format string is taken as the decimal places, so "f3"
        ' selects the item "3".
        graph_formatting.cb_xaxis_decimal_places.SelectedItem = Chart1.ChartAreas(0).AxisX.LabelStyle.Format.Substring(1, 1)

        graph_formatting.tb_yaxis_min.Text = Math.Round(Chart1.ChartAreas(0).AxisY.Minimum).ToString
        graph_formatting.tb_yaxis_max.Text = Math.Round(Chart1.ChartAreas(0).AxisY.Maximum).ToString
        graph_formatting.tb_yaxis_step.Text = Math.Round(Chart1.ChartAreas(0).AxisY.Interval).ToString
        graph_formatting.tb_yaxis_title.Text = Chart1.ChartAreas(0).AxisY.Title

        If Chart1.ChartAreas(0).AxisY.LabelStyle.Format.Contains("f") Then
            graph_formatting.cb_yaxis_style.SelectedItem = graph_formatting.cb_yaxis_style.Items(0)
        ElseIf Chart1.ChartAreas(0).AxisY.LabelStyle.Format.Contains("e") Then
            graph_formatting.cb_yaxis_style.SelectedItem = graph_formatting.cb_yaxis_style.Items(1)
        End If

        graph_formatting.cb_yaxis_decimal_places.SelectedItem = Chart1.ChartAreas(0).AxisY.LabelStyle.Format.Substring(1, 1)

        ' The font boxes are filled only from the y-axis label font.
        graph_formatting.tb_font_type.Text = Chart1.ChartAreas(0).AxisY.LabelStyle.Font.Name.ToString
        graph_formatting.tb_font_size.Text = Chart1.ChartAreas(0).AxisY.LabelStyle.Font.Size.ToString

        graph_formatting.ShowDialog(Me)
    End Sub
    Private Sub DataSeriesPropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles rclk_ChartFormatting.Click, DataSeriesPropertiesToolStripMenuItem.Click, tbar_data_series_properties.Click

        graph_data_series_formattting.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' The clipboard is cleared first, then the curve list is rebuilt so the copy reflects the
    ''' current chart.
    ''' </summary>
    Private Sub CopyToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToClipboardToolStripMenuItem.Click
        Clipboard.Clear()
        generate_list_of_available_curves()
        copy_to_clipboard()
    End Sub
    Private Sub rclk_save_as_image_Click(sender As Object, e As EventArgs) Handles rclk_save_as_image.Click, mbar_save_image.Click
        ' Because And evaluates both operands, the file dialog is always shown, even while an
        ' earlier save is running. The busy message appears only when bool_save_completed is
        ' False. A cancelled dialog with no save running shows nothing.
        If ask_user_for_location_to_save("JPEG files (*.jpg)|*.jpg|PNG files (*.png)|*.png|BMP files (*.bmp)|*.bmp|TIFF files (*.tiff)|*.tiff") And bool_save_completed Then
            If bool_working_in_Mschart Then
                save_image_MSchart()
            Else
                save_image_ZEDgraph()
            End If
        Else
            If bool_save_completed = False Then
                MsgBox("Previous operation is still executing", MsgBoxStyle.Information, module_name)
            End If
        End If
    End Sub
    Private Sub rclk_SaveAsExcel_Click(sender As Object, e As EventArgs) Handles rclk_SaveAsExcel.Click, mbar_save_excel.Click
        ' Same guard as the image save, covering the location prompt and the busy message.
        If ask_user_for_location_to_save("EXCEL files (*.xls)|*.xls|EXCEL files (*.xlsx)|*.xlsx") And bool_save_completed Then
            If bool_working_in_Mschart Then
                ' Each back end prepares its data differently before saving: MS Chart rebuilds the
                ' curve list, and ZedGraph fills data tables. Both then use the same save routine.
                generate_list_of_available_curves()
            Else
                populate_datatables_from_ZED_graph()
            End If
            ' The save runs on a new thread so the form stays responsive, and thread_save_data
            ' holds the latest one.
            thread_save_data = New Thread(AddressOf excel_save_data_MSChart)
            thread_save_data.Start()
        Else
            If bool_save_completed = False Then
                MsgBox("Previous operation is still executing", MsgBoxStyle.Information, module_name)
            End If
        End If

    End Sub
    Private Sub rclk_SaveAsText_Click(sender As Object, e As EventArgs) Handles rclk_SaveAsText.Click, mbar_save_text.Click
        ' Text export follows the same path as the Excel export, with text_save_data as the thread
        ' routine.
        If ask_user_for_location_to_save("TEXT files (*.txt)|*.txt") And bool_save_completed Then
            If bool_working_in_Mschart Then
                generate_list_of_available_curves()
            Else
                populate_datatables_from_ZED_graph()
            End If
            thread_save_data = New Thread(AddressOf text_save_data)
            thread_save_data.Start()
        Else
            If bool_save_completed = False Then
                MsgBox("Previous operation is still executing", MsgBoxStyle.Information, module_name)
            End If
        End If
    End Sub
    ''' <summary>
    ''' ZedGraph version of the axes dialog. The autocolor and font groups are disabled while it is
    ''' shown. Because ShowDialog blocks, they are re-enabled only after the dialog closes.
    ''' </summary>
    Private Sub zed_axes_properties_Click()
        graph_formatting.gb_autocolor_mode.Enabled = False
        graph_formatting.gb_font.Enabled = False
        'This add the current axis settings to the tb.
        graph_formatting.tb_xaxis_min.Text = Math.Round(zg1.GraphPane.XAxis.Scale.Min).ToString
        graph_formatting.tb_xaxis_max.Text = Math.Round(zg1.GraphPane.XAxis.Scale.Max).ToString
        graph_formatting.tb_xaxis_step.Text = Math.Round(zg1.GraphPane.XAxis.Scale.MajorStep).ToString
        graph_formatting.tb_xaxis_title.Text = zg1.GraphPane.XAxis.Title.Text
        ' Same case-sensitive "f"/"e" style matching and second-character decimal places as for
        ' Chart1, read here from the ZedGraph scale formats.
        If zg1.GraphPane.XAxis.Scale.Format.Contains("f") Then
            graph_formatting.cb_xaxis_style.SelectedItem = graph_formatting.cb_xaxis_style.Items(0)
        ElseIf zg1.GraphPane.XAxis.Scale.Format.Contains("e") Then
            graph_formatting.cb_xaxis_style.SelectedItem = graph_formatting.cb_xaxis_style.Items(1)
        End If
        graph_formatting.cb_xaxis_decimal_places.SelectedItem = zg1.GraphPane.XAxis.Scale.Format.Substring(1, 1)

        graph_formatting.tb_yaxis_min.Text = Math.Round(zg1.GraphPane.YAxis.Scale.Min).ToString
        graph_formatting.tb_yaxis_max.Text = Math.Round(zg1.GraphPane.YAxis.Scale.Max).ToString
        graph_formatting.tb_yaxis_step.Text = Math.Round(zg1.GraphPane.YAxis.Scale.MajorStep).ToString
        graph_formatting.tb_yaxis_title.Text = zg1.GraphPane.YAxis.Title.Text
        If zg1.GraphPane.YAxis.Scale.Format.Contains("f") Then
            graph_formatting.cb_yaxis_style.SelectedItem = graph_formatting.cb_yaxis_style.Items(0)
        ElseIf zg1.GraphPane.YAxis.Scale.Format.Contains("e") Then
            graph_formatting.cb_yaxis_style.SelectedItem = graph_formatting.cb_yaxis_style.Items(1)
        End If

        graph_formatting.cb_yaxis_decimal_places.SelectedItem = zg1.GraphPane.YAxis.Scale.Format.Substring(1, 1)
        graph_formatting.tb_font_type.Text = Chart1.ChartAreas(0).AxisY.LabelStyle.Font.Name.ToString
        graph_formatting.tb_font_size.Text = Chart1.ChartAreas(0).AxisY.LabelStyle.Font.Size.ToString
        graph_formatting.ShowDialog(Me)
        graph_formatting.gb_autocolor_mode.Enabled = True
        graph_formatting.gb_font.Enabled = True
    End Sub
    ''' <summary>
    ''' Runs while ZedGraph builds its context menu and adds an "Axes properties" item.
    ''' </summary>
    Private Sub zg1_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As ContextMenuStrip, ByVal mousePt As Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles zg1.ContextMenuBuilder
        Dim master_slave_menu As ToolStripMenuItem = New ToolStripMenuItem
        'add new menu item
        master_slave_menu.Name = "axes_properties"
        master_slave_menu.Tag = ("axes_properties")       'don't forget to associate the tag!
        master_slave_menu.Text = "Axes properties"
        ' The lambda ignores the click arguments and opens the ZedGraph axes dialog.
        AddHandler master_slave_menu.Click, Sub() zed_axes_properties_Click()
        ' Inserting at index 0 puts the added item above ZedGraph's built-in entries.
        menuStrip.Items.Insert(0, master_slave_menu)
    End Sub

#Region "Unused code"
    Private Sub data_binding_wavelength(ByRef data1_X() As Double, ByRef data2_X() As Double, ByRef data1_Y() As Double, ByRef data2_Y() As Double)
        'Lets introduce an Integer variable to bind the two backgrounds together.
        Dim int_bind As Integer = 0
        For d1 = 0 To data1_X.Length - 1 Step 1
            'Make sure that the necessary array is sufficiently to accommadate all possible values
            ReDim Preserve plot_data_X(int_bind)
            ReDim Preserve plot_data_Y(int_bind)
            'Check whether the wavelength is less than or equal to the cutoff and add the plot_data
            If data1_X(d1) <= cut_off_wavelength Then
                'Bind the first backround into the plot_data
                plot_data_X(int_bind) = data1_X(d1)
                plot_data_Y(int_bind) = data1_Y(d1)
                'update the counter
                int_bind = int_bind + 1
            End If
        Next
        For d2 = 0 To data2_X.Length - 1 Step 1
            ReDim Preserve plot_data_X(int_bind)
            ReDim Preserve plot_data_Y(int_bind)
            'Same as above expect that the greater than condition is imposed.
            If data2_X(d2) >= cut_off_wavelength Then
                plot_data_X(int_bind) = data2_X(d2)
                plot_data_Y(int_bind) = data2_Y(d2)
                'update the counter.
                int_bind = int_bind + 1
            End If
        Next
    End Sub
    Private Sub data_binding_pixelsXY(ByRef data1_X() As Double, ByRef data2_X() As Double, ByRef data1_Y() As Double, ByRef data2_Y() As Double)
        'We have already done the delinating point calculation
        For d1 = 0 To data1_X.Length - 1 Step 1
            'Make sure that the necessary array is sufficiently to accommadate all possible values
            ReDim Preserve plot_data_X(d1)
            ReDim Preserve plot_data_Y(d1)
            plot_data_X(d1) = data1_X(d1)
            plot_data_Y(d1) = data1_Y(d1)
        Next
        'we have a common delineation point (which is zero)
        For d2 = 0 To data2_X.Length - 1 Step 1
            ReDim Preserve plot_data_X(d2)
            ReDim Preserve plot_data_Y(d2)
            plot_data_X(d2) = data2_X(d2)
            plot_data_Y(d2) = data2_Y(d2)
        Next
    End Sub
#End Region
End Class
