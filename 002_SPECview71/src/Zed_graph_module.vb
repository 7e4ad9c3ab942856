' Drives the ZedGraph control on the main form for spectrometer plots: it sets up placeholder
' legend curves, creates an empty named curve for each new measurement, fills it with points,
' scales the axes and copies every plotted series into the shared temporary DataTable. A
' ZED_format_for_* function must run before Zed_plot_data or Zed_plot_data2, because it assigns
' the line_item slots that plotting writes into and returns the newseries names that are passed
' back as series_name. The module fields line_item, min_point, max_point, newseries and tep_backup
' carry state between these calls. Once the continuous measurement count reaches the user's
' target, plotting copies and empties the table, writes the copy to an XML file under My
' Documents\SPECview, clears the curves back to the legend entries and sets the count to 1.
Imports System.Data
Imports ZedGraph
Module Zed_graph_module
    ''' <summary>
    ''' Number of curves on the pane right after the placeholder legend curves are added; the format
    ''' functions compare CurveList.Count with it to tell whether any measurement curve has been
    ''' added since.
    ''' </summary>
    Public zed_graph_legend_count As Integer = 0
    ''' <summary>
    ''' Y bounds per slot, filled by ZED_axis_interval_normal or ZED_axis_interval_invalid and read
    ''' to set the automatic Y range; slot 0 is the single, VIS or blue line, slot 1 the NIR or
    ''' white line.
    ''' </summary>
    Private min_point(1) As PointD '2 lines for plotting in the same zedgraph (to compare reference vs sample)
    Private max_point(1) As PointD
    ''' <summary>
    ''' Curves most recently created by the format functions, into which plotting adds points; slot
    ''' 1 is assigned only in the divided-view branches.
    ''' </summary>
    Private line_item(1) As LineItem '2 lines for plotting in the same zedgraph (to compare reference vs sample)
    Private newseries(1) As String '2 lines for plotting in the same zedgraph (to compare reference vs sample)
    ''' <summary>
    ''' Holds the copy of the temporary graph table while it is written out;
    ''' zed_save_all_data_to_xml resets it after writing.
    ''' </summary>
    Private tep_backup As New DataTable
    ''' <summary>
    ''' Raised after a backup file is written, carrying the elapsed time in seconds.
    ''' </summary>
    Friend Event event_ZED_update_status_bar(ByVal txt As String)
#Region "All the code pertaining to changes in appearance of the zedgraph"
    ''' <summary>
    ''' Adds four empty curves so the legend shows one entry per measurement kind in a fixed colour,
    ''' because every measurement curve has its own label hidden. On an empty pane the legend count
    ''' becomes 4.
    ''' </summary>
    Sub zed_add_legend_entry()
        GUI.zg1.GraphPane.AddCurve("Dark", New PointPairList(), Color.Gray, SymbolType.None)
        GUI.zg1.GraphPane.AddCurve("Reference", New PointPairList(), Color.Black, SymbolType.None)
        GUI.zg1.GraphPane.AddCurve("Sample", New PointPairList(), Color.Blue, SymbolType.None)
        GUI.zg1.GraphPane.AddCurve("Irradiance", New PointPairList(), Color.Brown, SymbolType.None)
        zed_graph_legend_count = GUI.zg1.GraphPane.CurveList.Count
    End Sub
    ''' <summary>
    ''' Flips the chart flag, resizes the control for the current layout mode and then toggles its
    ''' visibility. In simple mode a 1000 by 700 client area gives 760 by 622 (700 - 26 - 52); if
    ''' neither mode flag is set, the size is left as it was.
    ''' </summary>
    Sub zed_toggle_visibility()

        If GUI.bool_working_in_Mschart = True Then
            GUI.bool_working_in_Mschart = False
        Else
            GUI.bool_working_in_Mschart = True
        End If
        If GUI.bool_simple_mode = True Then
            Call zed_graph_resize(GUI.ClientRectangle.Width - 240, GUI.ClientRectangle.Height - 26 - 52)
        ElseIf GUI.bool_extended_mode = True Then
            Call zed_graph_resize(GUI.ClientRectangle.Width - 290, GUI.ClientRectangle.Height - 26 - 52)
        End If
        ' Shown means brought in front of the overlapping controls; hidden means sent behind them.
        If GUI.zg1.Visible = False Then
            GUI.zg1.Visible = True
            GUI.zg1.BringToFront()
        ElseIf GUI.zg1.Visible = True Then
            GUI.zg1.Visible = False
            GUI.zg1.SendToBack()
        End If


    End Sub

    ''' <summary>
    ''' The fixed top offset of 52 matches the 52 subtracted from the height by
    ''' zed_toggle_visibility.
    ''' </summary>
    Sub zed_graph_resize(ByVal width As Integer, ByVal height As Integer)
        GUI.zg1.Location = New Point(10, 52) 'This is the top left corner location for everything else to reference to.
        GUI.zg1.Size = New Size(width, height)
    End Sub
#End Region
#Region "All the graph handling parts have been moved over here, including formating, plotting and saving settings"
#Region "Formating sub function dealing with range,label and title of Zed graph"

    ''' <summary>
    ''' Prepares the pane for a new dark spectrum and returns the module's newseries array, not a
    ''' copy. With clear-always on, the pane is cleared only if it holds curves beyond the legend,
    ''' but the GUI counters are reset each time. Otherwise the continuous count rises by one, which
    ''' later drives the backup check in plotting. The running dark count goes into the curve name,
    ''' so each curve is unique, e.g. "Dark 3". In single view slot 1 keeps whatever name a previous
    ''' call left there.
    ''' </summary>
    Function ZED_format_for_dark_measurement()
        If graph_default_settings.bool_clear_always = True Then
            ' Clearing also removes the legend curves, so they are added again straight away.
            If GUI.zg1.GraphPane.CurveList.Count > zed_graph_legend_count Then
                GUI.zg1.GraphPane.CurveList.Clear() 'need to make sure the legend is in place or not.
                Call zed_add_legend_entry()
            End If
            Call GUI.reset_measurement_counters()
        Else
            GUI.continuous_measurement_count = GUI.continuous_measurement_count + 1
        End If
        graph_default_settings.count_of_dark_measurement_performed += 1
        ' Three layouts: single view gives one curve, divided view gives a VIS/NIR pair, and
        ' divided view on a BAS kit gives a blue/white pair.
        If GUI.dividedView = False Then
            newseries(0) = "Dark " & graph_default_settings.count_of_dark_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.dark_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False
        ElseIf GUI.isBASkit = False Then
            newseries(0) = "VIS Dark " & graph_default_settings.count_of_dark_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.dark_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False
            newseries(1) = "NIR Dark " & graph_default_settings.count_of_dark_measurement_performed.ToString

            line_item(1) = GUI.zg1.GraphPane.AddCurve(newseries(1), New PointPairList(), graph_default_settings.dark_spectrum_color, SymbolType.None)
            line_item(1).Label.IsVisible = False
        Else
            newseries(0) = "Dark blue " & graph_default_settings.count_of_dark_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.dark_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False
            newseries(1) = "Dark white " & graph_default_settings.count_of_dark_measurement_performed.ToString

            line_item(1) = GUI.zg1.GraphPane.AddCurve(newseries(1), New PointPairList(), graph_default_settings.dark_spectrum_color, SymbolType.None)
            line_item(1).Label.IsVisible = False
        End If
        Return newseries
    End Function
    ''' <summary>
    ''' Dark, reference and raw sample spectra all share the count title and a linear axis;
    ''' transmission, absorbance and irradiance only change the title.
    ''' </summary>
    Sub ZED_Y_axis_title_and_label_dark()

        GUI.zg1.GraphPane.YAxis.Title.Text = "Digital counts [cts]"
        GUI.zg1.GraphPane.YAxis.Type = AxisType.Linear
    End Sub
    ''' <summary>
    ''' Same flow as the dark setup, using the reference counter and colour; the BAS kit pair is
    ''' named "VIS blue Reference n" and "VIS white Reference n".
    ''' </summary>
    Function ZED_format_for_reference_measurement()
        If graph_default_settings.bool_clear_always = True Then
            If GUI.zg1.GraphPane.CurveList.Count > zed_graph_legend_count Then
                GUI.zg1.GraphPane.CurveList.Clear() 'need to make sure the legend is in place or not.
                Call zed_add_legend_entry()
            End If
            Call GUI.reset_measurement_counters()
        Else
            GUI.continuous_measurement_count = GUI.continuous_measurement_count + 1
        End If
        graph_default_settings.count_of_reference_measurement_performed += 1

        If GUI.dividedView = False Then
            newseries(0) = "Reference " & graph_default_settings.count_of_reference_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.reference_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False
        ElseIf GUI.isBASkit = False Then
            newseries(0) = "VIS Reference " & graph_default_settings.count_of_reference_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.reference_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False

            newseries(1) = "NIR Reference " & graph_default_settings.count_of_reference_measurement_performed.ToString

            line_item(1) = GUI.zg1.GraphPane.AddCurve(newseries(1), New PointPairList(), graph_default_settings.reference_spectrum_color, SymbolType.None)
            line_item(1).Label.IsVisible = False
        Else
            newseries(0) = "VIS blue Reference " & graph_default_settings.count_of_reference_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.reference_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False

            newseries(1) = "VIS white Reference " & graph_default_settings.count_of_reference_measurement_performed.ToString

            line_item(1) = GUI.zg1.GraphPane.AddCurve(newseries(1), New PointPairList(), graph_default_settings.reference_spectrum_color, SymbolType.None)
            line_item(1).Label.IsVisible = False
        End If
        Return newseries
    End Function
    Sub ZED_Y_axis_title_and_label_reference()

        GUI.zg1.GraphPane.YAxis.Title.Text = "Digital counts [cts]"
        GUI.zg1.GraphPane.YAxis.Type = AxisType.Linear
    End Sub
    ''' <summary>
    ''' Same flow as the dark setup, using the sample counter and colour, e.g. the third sample in
    ''' single view is named "Sample 3".
    ''' </summary>
    Function ZED_format_for_sample_measurement()
        If graph_default_settings.bool_clear_always = True Then
            If GUI.zg1.GraphPane.CurveList.Count > zed_graph_legend_count Then
                GUI.zg1.GraphPane.CurveList.Clear() 'need to make sure the legend is in place or not.
                Call zed_add_legend_entry()
            End If
            Call GUI.reset_measurement_counters()
        Else
            GUI.continuous_measurement_count = GUI.continuous_measurement_count + 1
        End If
        graph_default_settings.count_of_sample_measurement_performed += 1

        If GUI.dividedView = False Then
            newseries(0) = "Sample " & graph_default_settings.count_of_sample_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.sample_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False
        ElseIf GUI.isBASkit = False Then
            newseries(0) = "VIS Sample " & graph_default_settings.count_of_sample_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.sample_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False
            newseries(1) = "NIR Sample " & graph_default_settings.count_of_sample_measurement_performed.ToString

            line_item(1) = GUI.zg1.GraphPane.AddCurve(newseries(1), New PointPairList(), graph_default_settings.sample_spectrum_color, SymbolType.None)
            line_item(1).Label.IsVisible = False
        Else
            newseries(0) = "VIS blue Sample " & graph_default_settings.count_of_sample_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.sample_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False

            newseries(1) = "VIS white Sample " & graph_default_settings.count_of_sample_measurement_performed.ToString

            line_item(1) = GUI.zg1.GraphPane.AddCurve(newseries(1), New PointPairList(), graph_default_settings.sample_spectrum_color, SymbolType.None)
            line_item(1).Label.IsVisible = False
        End If
        Return newseries
    End Function
    Sub ZED_Y_axis_title_and_label_raw_sample()

        GUI.zg1.GraphPane.YAxis.Title.Text = "Digital counts [cts]"
        GUI.zg1.GraphPane.YAxis.Type = AxisType.Linear
    End Sub
    Sub ZED_Y_axis_title_and_label_transmission()

        GUI.zg1.GraphPane.YAxis.Title.Text = "Transmission [%]"
        GUI.zg1.GraphPane.YAxis.Type = AxisType.Linear
    End Sub
    Sub ZED_Y_axis_title_and_label_absorbance()

        GUI.zg1.GraphPane.YAxis.Title.Text = "Absorbance [AU]"
        GUI.zg1.GraphPane.YAxis.Type = AxisType.Linear
    End Sub
    ''' <summary>
    ''' Same flow as the dark setup, but with only two layouts: divided view always gives a VIS/NIR
    ''' pair, whatever the kit flag says.
    ''' </summary>
    Function ZED_format_for_irradiance_measurement()

        If graph_default_settings.bool_clear_always = True Then
            If GUI.zg1.GraphPane.CurveList.Count > zed_graph_legend_count Then
                GUI.zg1.GraphPane.CurveList.Clear() 'need to make sure the legend is in place or not.
                Call zed_add_legend_entry()
            End If
            Call GUI.reset_measurement_counters()
        Else
            GUI.continuous_measurement_count = GUI.continuous_measurement_count + 1
        End If
        graph_default_settings.count_of_irradiance_measurement_performed += 1
        If GUI.dividedView = False Then
            newseries(0) = "Irradiance " & graph_default_settings.count_of_irradiance_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.irradinace_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False
        Else
            newseries(0) = "VIS Irradiance " & graph_default_settings.count_of_irradiance_measurement_performed.ToString

            line_item(0) = GUI.zg1.GraphPane.AddCurve(newseries(0), New PointPairList(), graph_default_settings.irradinace_spectrum_color, SymbolType.None)
            line_item(0).Label.IsVisible = False
            newseries(1) = "NIR Irradiance " & graph_default_settings.count_of_irradiance_measurement_performed.ToString

            line_item(1) = GUI.zg1.GraphPane.AddCurve(newseries(1), New PointPairList(), graph_default_settings.irradinace_spectrum_color, SymbolType.None)
            line_item(1).Label.IsVisible = False
        End If
        Return newseries
    End Function
    Sub ZED_Y_axis_title_and_label_irradiance()

        GUI.zg1.GraphPane.YAxis.Title.Text = "Irradiance [mW/(m²nm)]"
        GUI.zg1.GraphPane.YAxis.Type = AxisType.Linear
    End Sub
    ''' <summary>
    ''' The maximum comes before the minimum in the parameter list; only the pair matching the
    ''' current X unit is applied, and the other pair is ignored.
    ''' </summary>
    Sub ZED_X_axis_title_and_label(ByVal wave_max As Double, ByVal wave_min As Double, ByVal pix_max As Integer, ByVal pix_min As Integer)

        GUI.zg1.GraphPane.XAxis.Type = AxisType.Linear
        If GUI.bool_x_axis_in_wavelength = True Then
            GUI.zg1.GraphPane.XAxis.Title.Text = "Wavelength [nm]"
            GUI.zg1.GraphPane.XAxis.Scale.Max = wave_max
            GUI.zg1.GraphPane.XAxis.Scale.Min = wave_min
        Else
            GUI.zg1.GraphPane.XAxis.Title.Text = "Pixel number"
            GUI.zg1.GraphPane.XAxis.Scale.Max = pix_max
            GUI.zg1.GraphPane.XAxis.Scale.Min = pix_min
        End If
    End Sub
    Sub ZED_X_axis_default_title()
        If GUI.bool_x_axis_in_wavelength = True Then
            GUI.zg1.GraphPane.XAxis.Title.Text = "Wavelength [nm]"
        Else
            GUI.zg1.GraphPane.XAxis.Title.Text = "Pixel number"
        End If
    End Sub
    ''' <summary>
    ''' Wavelength ticks show two decimals, e.g. 532.47; pixel ticks show whole numbers.
    ''' </summary>
    Sub ZED_X_axis_default_label()
        If GUI.bool_x_axis_in_wavelength = True Then
            GUI.zg1.GraphPane.XAxis.Scale.Format = "f2"
        Else
            GUI.zg1.GraphPane.XAxis.Scale.Format = "f0"
        End If
    End Sub
    ''' <summary>
    ''' The title follows what started the continuous run; a trigger value not listed here leaves
    ''' the current title unchanged.
    ''' </summary>
    Sub ZED_Y_axis_default_title()
        Select Case GUI.continuous_measurement_triggered_by
            Case Continuous_trigger.Transmission
                GUI.zg1.GraphPane.YAxis.Title.Text = "Transmission [%]"
            Case Continuous_trigger.Irradiance
                GUI.zg1.GraphPane.YAxis.Title.Text = "Irradiance [mW/(m²nm)]"
            Case Continuous_trigger.Absorbance
                GUI.zg1.GraphPane.YAxis.Title.Text = "Absorbance [AU]"
            Case Continuous_trigger.Dark
                GUI.zg1.GraphPane.YAxis.Title.Text = "Digital counts [cts]"
            Case Continuous_trigger.Reference
                GUI.zg1.GraphPane.YAxis.Title.Text = "Digital counts [cts]"
        End Select
    End Sub
    ''' <summary>
    ''' Derived quantities get two decimals and raw counts get one; a trigger value not listed here
    ''' leaves the format unchanged.
    ''' </summary>
    Sub ZED_Y_axis_default_label()
        Select Case GUI.continuous_measurement_triggered_by
            Case Continuous_trigger.Transmission
                GUI.zg1.GraphPane.YAxis.Scale.Format = "f2"
            Case Continuous_trigger.Irradiance
                GUI.zg1.GraphPane.YAxis.Scale.Format = "f2"
            Case Continuous_trigger.Absorbance
                GUI.zg1.GraphPane.YAxis.Scale.Format = "f2"
            Case Continuous_trigger.Dark
                GUI.zg1.GraphPane.YAxis.Scale.Format = "f1"
            Case Continuous_trigger.Reference
                GUI.zg1.GraphPane.YAxis.Scale.Format = "f1"
        End Select
    End Sub
#End Region
#Region "To be used for Simultaneous dual Spec measurements (interchangable)"

    ''' <summary>
    ''' The pixel flag is checked first; if neither unit flag is set, the range is left as it was.
    ''' In pixel mode the axis runs from 0 to the spectrometer's pixel count.
    ''' </summary>
    Sub set_chart_range(ByVal spectrometer_instance As spectrometer_communication)
        If GUI.bool_x_axis_in_pixel = True Then
            GUI.zg1.GraphPane.XAxis.Scale.Min = 0
            GUI.zg1.GraphPane.XAxis.Scale.Max = spectrometer_instance.general_properties._pixel_per_line
        ElseIf GUI.bool_x_axis_in_wavelength = True Then
            GUI.zg1.GraphPane.XAxis.Scale.Min = spectrometer_instance.format_converted_comment_line_properties.minimum_wavlength
            GUI.zg1.GraphPane.XAxis.Scale.Max = spectrometer_instance.format_converted_comment_line_properties.maxmum_wavlength
        End If
    End Sub

#End Region

#Region "For DUAL-view mode"
    ''' <summary>
    ''' In pixel mode both detectors share one axis, e.g. 2048 and 512 pixels give a range of 0 to
    ''' 2560. In wavelength mode the minimum comes from the first instrument and the maximum from
    ''' the second.
    ''' </summary>
    Sub set_chart_range(ByVal uv_spectrometer_instance As spectrometer_communication, ByVal nir_spectrometer_instance As spectrometer_communication)
        If GUI.bool_x_axis_in_pixel = True Then
            GUI.zg1.GraphPane.XAxis.Scale.Min = 0
            GUI.zg1.GraphPane.XAxis.Scale.Max = uv_spectrometer_instance.general_properties._pixel_per_line + nir_spectrometer_instance.general_properties._pixel_per_line
        ElseIf GUI.bool_x_axis_in_wavelength = True Then
            GUI.zg1.GraphPane.XAxis.Scale.Min = uv_spectrometer_instance.format_converted_comment_line_properties.minimum_wavlength
            GUI.zg1.GraphPane.XAxis.Scale.Max = nir_spectrometer_instance.format_converted_comment_line_properties.maxmum_wavlength
        End If
    End Sub
#End Region

#End Region
#Region "Plotting the graph using Zedgraph"
    ''' <summary>
    ''' Adds each finite point to line_item(0) and skips Infinity and NaN; x_value must be at least
    ''' as long as y_value. The arrays are passed ByRef but are not changed here.
    ''' </summary>
    Sub Zed_plot_data(ByRef x_value() As Double, ByRef y_value() As Double, ByRef series_name As String)
        Dim bool_out_of_range As Boolean = False
        For i = 0 To y_value.Length - 1
            If Double.IsInfinity(y_value(i)) Or Double.IsNaN(y_value(i)) Then
                bool_out_of_range = True
            Else
                line_item(0).AddPoint(x_value(i), y_value(i))
            End If
        Next

        ' When any value was skipped, the Y bounds come from sorting the raw values; otherwise
        ' they come from the curve's own range, which also sets the X bounds.
        If bool_out_of_range = True Then
            ZED_axis_interval_invalid(y_value, min_point(0), max_point(0))
        Else
            ZED_axis_interval_normal(min_point(0), max_point(0), 0)
        End If

        ' The automatic range uses only this curve's bounds, even when earlier curves are still on
        ' the pane.
        If graph_default_settings.bool_auto_y_axis_range = True Then
            GUI.zg1.GraphPane.YAxis.Scale.Min = min_point(0).Y
            GUI.zg1.GraphPane.YAxis.Scale.Max = max_point(0).Y
        End If
        If graph_default_settings.bool_auto_y_axis_interval = True Then
            ' The major step is a tenth of the y span, rounded to the nearest whole number with
            ' ties going to even: a span of 0 to 65535 gives 6554, and a span of 25 gives 2. Where
            ' rounding would give 0, the unrounded tenth of the span is used instead.
            Dim y_span As Double = Math.Abs(GUI.zg1.GraphPane.YAxis.Scale.Max - GUI.zg1.GraphPane.YAxis.Scale.Min)
            GUI.zg1.GraphPane.YAxis.Scale.MajorStep = If(Math.Round(y_span / 10) > 0, Math.Round(y_span / 10), y_span / 10)
        End If
        ' AxisChange recomputes the scale for the new data, and Invalidate queues a repaint with
        ' the result.
        GUI.zg1.Refresh()
        GUI.zg1.AxisChange()
        GUI.zg1.Invalidate()
        ' The full arrays, skipped values included, are copied into the table under the curve's
        ' name.
        Call data_table_entry(series_name, x_value, y_value)
        Call update_refresh_count_label()

        'Do a pre-emptive data backup before the temporary graph database becomes too big that it slows down the overall perfromance of the expected spectrometer continous measurement
        If GUI.continuous_measurement_count = GUI.continuous_measurement_count_from_user Or (GUI.continuous_measurement_count_from_user - GUI.continuous_measurement_count) <= 0 Then

            ' The second test already covers the first: with a target of 10, counts of 10 and 12
            ' both trigger. The live table is emptied of columns and rows, and only the copy is
            ' written; the save then sets the count to 1 and clears the curves.
            tep_backup = GUI.temporary_graph_database.Copy() : GUI.temporary_graph_database.Reset()
            Call zed_save_all_data_to_xml(tep_backup)

        End If
    End Sub
    ''' <summary>
    ''' Dual-line version of Zed_plot_data: the VIS data goes to slot 0 and the NIR data to slot 1,
    ''' each with its own bounds, and then one Y range is set that covers both. Both slots must have
    ''' been created by a divided-view format call.
    ''' </summary>
    Sub Zed_plot_data2(ByRef x_vis_value() As Double, ByRef y_vis_value() As Double, ByRef x_nir_value() As Double, ByRef y_nir_value() As Double, ByVal addString As String, ByRef series_name() As String)
        Dim bool_out_of_range(1) As Boolean

        bool_out_of_range(0) = False
        For i = 0 To y_vis_value.Length - 1
            If Double.IsInfinity(y_vis_value(i)) Or Double.IsNaN(y_vis_value(i)) Then
                bool_out_of_range(0) = True
            Else
                line_item(0).AddPoint(x_vis_value(i), y_vis_value(i))
            End If
        Next

        If bool_out_of_range(0) = True Then
            ZED_axis_interval_invalid(y_vis_value, min_point(0), max_point(0))
        Else
            ZED_axis_interval_normal(min_point(0), max_point(0), 0)
        End If

        bool_out_of_range(1) = False
        For i = 0 To y_nir_value.Length - 1
            If Double.IsInfinity(y_nir_value(i)) Or Double.IsNaN(y_nir_value(i)) Then
                bool_out_of_range(1) = True
            Else
                line_item(1).AddPoint(x_nir_value(i), y_nir_value(i))
            End If
        Next
        If bool_out_of_range(1) = True Then
            ZED_axis_interval_invalid(y_nir_value, min_point(1), max_point(1))
        Else
            ZED_axis_interval_normal(min_point(1), max_point(1), 1)
        End If
        Dim min_all_point As PointD
        Dim max_all_point As PointD
        min_all_point = min_point(0)
        ' The lower of the two minima wins; on a tie, slot 0 is kept.
        If min_point(1).Y < min_point(0).Y Then
            min_all_point = min_point(1)
        End If

        ' The higher maximum wins; on a tie, slot 1 is kept. E.g. a VIS range of 100 to 3000 and a
        ' NIR range of 50 to 2500 give an axis of 50 to 3000.
        max_all_point = max_point(1)
        If max_point(1).Y < max_point(0).Y Then
            max_all_point = max_point(0)
        End If

        If graph_default_settings.bool_auto_y_axis_range = True Then
            GUI.zg1.GraphPane.YAxis.Scale.Min = min_all_point.Y
            GUI.zg1.GraphPane.YAxis.Scale.Max = max_all_point.Y
        End If
        If graph_default_settings.bool_auto_y_axis_interval = True Then
            Dim y_span As Double = Math.Abs(GUI.zg1.GraphPane.YAxis.Scale.Max - GUI.zg1.GraphPane.YAxis.Scale.Min)
            GUI.zg1.GraphPane.YAxis.Scale.MajorStep = If(Math.Round(y_span / 10) > 0, Math.Round(y_span / 10), y_span / 10)
        End If
        GUI.zg1.Refresh()
        GUI.zg1.AxisChange()
        GUI.zg1.Invalidate()
        ' Each call appends its own x and y column pair, so one dual measurement adds four
        ' columns.
        Call data_table_entry(series_name(0), x_vis_value, y_vis_value)
        Call data_table_entry(series_name(1), x_nir_value, y_nir_value)
        Call update_refresh_count_label()

        If GUI.continuous_measurement_count = GUI.continuous_measurement_count_from_user Or (GUI.continuous_measurement_count_from_user - GUI.continuous_measurement_count) <= 0 Then
            tep_backup = GUI.temporary_graph_database.Copy() : GUI.temporary_graph_database.Reset()
            Call zed_save_all_data_to_xml(tep_backup)
        End If
    End Sub

    ''' <summary>
    ''' Legend entries are re-added at once, since clearing the list also removes them.
    ''' </summary>
    Sub clear_all_ZED_graph()
        GUI.zg1.GraphPane.CurveList.Clear()
        zed_add_legend_entry()
    End Sub
    ''' <summary>
    ''' The parameters shadow the module arrays of the same name; the caller passes an array element
    ''' ByRef, so GetRange fills that element's X and Y bounds directly.
    ''' </summary>
    Private Sub ZED_axis_interval_normal(ByRef min_point As PointD, ByRef max_point As PointD, ByVal lineNr As Integer)
        line_item(lineNr).GetRange(min_point.X, max_point.X, min_point.Y, max_point.Y, False, False, GUI.zg1.GraphPane)
    End Sub
    ''' <summary>
    ''' Array.Sort places NaN and negative Infinity first and positive Infinity last, so scanning
    ''' from each end finds the smallest and largest finite values. E.g. {5, NaN, +Inf, 2} sorts to
    ''' {NaN, 2, 5, +Inf}, giving 2 and 5. Only Y is set; X and, when no value is finite, both Y
    ''' bounds keep their earlier values. An empty input gives an empty copy and changes nothing.
    ''' </summary>
    Private Sub ZED_axis_interval_invalid(ByVal y() As Double, ByRef min_point As PointD, ByRef max_point As PointD)
        'sort the array first
        Dim sorted_y() As Double = New Double() {}
        ReDim sorted_y(y.Length - 1)
        For j = 0 To y.Length - 1
            sorted_y(j) = y(j)
        Next
        Array.Sort(sorted_y)
        For k = 0 To sorted_y.Length - 1
            If Double.IsInfinity(sorted_y(k)) Or Double.IsNaN(sorted_y(k)) Then
            Else
                min_point.Y = sorted_y(k)
                Exit For
            End If
        Next

        For l = sorted_y.Length - 1 To 0 Step -1
            If Double.IsInfinity(sorted_y(l)) Or Double.IsNaN(sorted_y(l)) Then
            Else
                max_point.Y = sorted_y(l)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Counts down to the next automatic refresh, e.g. a target of 10 and a count of 7 show "Graph
    ''' refresh in 3 measurments".
    ''' </summary>
    Private Sub update_refresh_count_label()
        If GUI.continuous_measurement_count_from_user = GUI.continuous_measurement_count Or GUI.continuous_measurement_count_from_user - GUI.continuous_measurement_count < 0 Then
            GUI.lb_refresh_status.Text = "Refreshing Graph"
        Else
            GUI.lb_refresh_status.Text = "Graph refresh in " & (GUI.continuous_measurement_count_from_user - GUI.continuous_measurement_count).ToString & " measurments"
        End If
    End Sub
    ''' <summary>
    ''' The column test looks only at the x column name, which has two spaces before the bracket.
    ''' Rows are added until the table is as long as this series, e.g. 1024 existing rows and 2048
    ''' points add 1024 rows; shorter series leave the remaining rows empty in their columns. Values
    ''' are always written into the last two columns of the table.
    ''' </summary>
    Sub data_table_entry(ByRef newseries As String, ByRef x_array() As Double, ByRef y_array() As Double)
        'This module is to create and add data to the database specific for ZEDgraph.
        If GUI.temporary_graph_database.Columns.Contains(newseries & "  (x values)") = False Then 'only add in if not already exist
            GUI.temporary_graph_database.Columns.Add(newseries & "  (x values)", GetType(System.Double)) 'Add in x value column
            GUI.temporary_graph_database.Columns.Add(newseries & "  (y values)", GetType(System.Double)) 'add in y value column
        End If
        If GUI.temporary_graph_database.Rows.Count < y_array.Length Then 'This only adds new rows to the database if needed for the next column
            Do Until GUI.temporary_graph_database.Rows.Count = y_array.Length
                GUI.temporary_graph_database.Rows.Add()
            Loop
        End If
        For g = 0 To y_array.Length - 1
            GUI.temporary_graph_database.Rows(g).Item(GUI.temporary_graph_database.Columns.Count - 2) = x_array(g)
            GUI.temporary_graph_database.Rows(g).Item(GUI.temporary_graph_database.Columns.Count - 1) = y_array(g)
        Next
    End Sub

#End Region
#Region "Generic Sub to handle all the functions pertaining to saving"

    ''' <summary>
    ''' The table is wrapped in a new DataSet so that WriteXml stores it with its schema name. The
    ''' time of the call is used both in the file name and for the elapsed time that is reported.
    ''' </summary>
    Private Sub zed_save_all_data_to_xml(ByVal dt As DataTable)
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        Dim start_time As DateTime = Now
        Dim fileName As String
        fileName = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview"

        ' If the folder cannot be created, the message box is shown, the data is put back into
        ' the live table and nothing is written.
        If Not IO.Directory.Exists(fileName) Then
            Try
                IO.Directory.CreateDirectory(fileName) 'create directory first
            Catch ex As Exception
                MsgBox("Failed to create folder SPECview data folder. Please make sure that you have sufficient privilegde to write in My Documents", MsgBoxStyle.Information)
                GUI.temporary_graph_database.Merge(dt)
                Exit Sub
            End Try
        End If

        ' If a file with the same second already exists, an index is inserted, giving
        ' "_1_backup.xml", "_2_backup.xml" and so on until the name is free.
        Dim fullFileName_with_date As String = fileName & "\" & start_time.ToString("yyyy-MM-dd") & "_" & start_time.ToString("HH.mm.ss") & "_backup.xml"
        Dim backup_index As Integer = 1
        Do While IO.File.Exists(fullFileName_with_date)
            fullFileName_with_date = fileName & "\" & start_time.ToString("yyyy-MM-dd") & "_" & start_time.ToString("HH.mm.ss") & "_" & backup_index.ToString & "_backup.xml"
            backup_index += 1
        Loop
        ds.WriteXml(fullFileName_with_date)
        RaiseEvent event_ZED_update_status_bar("Time required for backup is " & (Now - start_time).TotalSeconds.ToString & " seconds")
        ' After writing, the module copy is emptied, counting restarts at 1 and the pane goes back
        ' to only the legend curves.
        tep_backup.Reset()
        GUI.continuous_measurement_count = 1

        GUI.zg1.GraphPane.CurveList.Clear()
        zed_add_legend_entry()
    End Sub

#End Region
#Region "Save current graph data to xml file"
    ''' <summary>
    ''' Only Yes saves; No and Cancel both delete the table and set the count to 0 without clearing
    ''' the curves, whereas a saved backup leaves the count at 1 and the curves cleared.
    ''' </summary>
    Sub ZED_do_you_need_to_backup()
        If MessageBox.Show("Do you want to backup all the available graph data?", "Backup graph data", MessageBoxButtons.YesNoCancel) = DialogResult.Yes Then
            tep_backup = GUI.temporary_graph_database.Copy() : GUI.temporary_graph_database.Reset()
            Call zed_save_all_data_to_xml(tep_backup)
        Else
            MsgBox("SPECview is deleting all the graph data")
            GUI.temporary_graph_database.Reset()
            GUI.continuous_measurement_count = 0
        End If
    End Sub

#End Region
#Region "To get x, y or label of curve when mouse hovers over it"
    ''' <summary>
    ''' Builds the hover text from the curve's label and, on the next line, the text form of the
    ''' point at index iPt.
    ''' </summary>
    Function zed_graph_value_at_mouse(ByVal sender As ZedGraphControl, ByVal pane As GraphPane, ByVal curve As CurveItem, ByVal iPt As Integer) As String
        Dim label As String
        label = curve.Label.Text.ToString & vbNewLine & curve.Points(iPt).ToString()
        Return label
    End Function

#End Region
End Module
