' Sets up the main window's startup state and switches toolbar, menu and parameter controls on or
' off as the instrument moves through its stages: startup, connection, dark, reference or
' irradiance, sample, and disconnection. It also applies default styling to the MS Chart and
' ZedGraph plots, ensures the data folder exists, and wires the GUI, spectrometer-list and graph
' events to shared handlers. Measurement buttons only open up in order: connecting enables dark,
' dark enables reference and irradiance, and either of those enables sample. Continuous
' measurement saves five toolbar button states in the module's private fields on entry and
' restores them on exit, so the entry routine must run before the exit routine.
Imports ZedGraph
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.DataVisualization.Charting.Axis

Module Load_gui_defaults
    ''' <summary>
    ''' Saved Enabled state of a toolbar button while continuous mode runs: 1 means enabled, 0
    ''' disabled. Like the four fields below, it starts at 0, so a restore before any save disables
    ''' the button.
    ''' </summary>
    Private old_status_dark_button As Int16

    Private old_status_reference_button As Int16

    Private old_status_sample_button As Int16

    Private old_status_irradiance_button As Int16

    Private old_status_temperature_button As Int16

    ''' <summary>
    ''' Nothing gives an enum its zero value, so this starts at zero; the literal 0 test in
    ''' buttons_after_parameter_change matches it until a master is assigned.
    ''' </summary>
    Friend operating_master_spectrometer As enum_master_spectrometer = Nothing

    ''' <summary>
    ''' Const values are compiled into each place that uses them, so a change here only takes effect
    ''' in code that is rebuilt.
    ''' </summary>
    Public Const integration_time As Integer = 10

    Public Const average_scans As Integer = 1

    ''' <summary>
    ''' Left-pads the string in place with '0' to six characters: "1234" becomes "001234". A string
    ''' of six or more characters comes back unchanged, so the loop ends after its first pass.
    ''' </summary>
    Public Sub six_digits_serial_no(ByRef value As String)

        Do

            value = value.PadLeft(6, "0"c)

        Loop While value.Length < 6

    End Sub
    ''' <summary>
    ''' Makes sure a "SPECview" folder exists under the user's Documents folder.
    ''' Directory.CreateDirectory also creates any missing parent folders, and it does nothing if
    ''' the folder is already there.
    ''' </summary>
    Friend Sub check_default_directory()

        'this code will check if already has default directory for data transfer, if not then create...
        Dim check_directory As New Boolean
        ' The path is built by joining strings with a literal backslash, so it depends on
        ' Windows-style path separators.
        check_directory = System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\SPECview")

        If check_directory = False Then 'create the folder

            System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\SPECview")

        End If


    End Sub
    ''' <summary>
    ''' Sets the window's first-run layout: progress bars hidden, an empty status text, fixed panel
    ''' positions and plot sizes taken from the current form size. The zg1 parameter is not read;
    ''' the code works on GUI.zg1 directly.
    ''' </summary>
    Friend Sub initial_settings(ByRef zg1 As ZedGraph.ZedGraphControl)

        'this sub contains all initial settings of GUI

        'progress bar invisible 
        GUI.pgb_1.Visible = False
        ' The progress bars stay hidden until buttons_after_spectrometer_connection shows them,
        ' and disconnecting hides them again.
        GUI.pgb_2.Visible = False
        GUI.pgb_3.Visible = False
        GUI.pgb_4.Visible = False
        'status of operations
        GUI.ToolStripStatusLabel1.Text = ""
        ' Update forces the empty status text to paint at once instead of waiting for the next
        ' message loop pass.
        GUI.StatusStrip1.Update()
        'location of GUI boxes
        GUI.gb_dev_parameters_extended.Location = New Point(690, 160)
        'adjust the chart size
        GUI.Chart1.Size = New Size(GUI.Width - 250, GUI.Height - 150)
        'adjust the zedgraph size
        ' ZedGraphControl makes its window in its constructor, before the form has one; added again
        ' now, its window becomes a child of the form's (under Mono it otherwise stays unparented).
        GUI.Controls.Remove(GUI.zg1) : GUI.Controls.Add(GUI.zg1)
        ' The ZedGraph control is hidden by default, so Chart1 is the plot shown at startup.
        GUI.zg1.Visible = False
        ' The size is fixed from the form size at call time. A 1280x800 form gives Chart1 1030x650
        ' and zg1 982x650. Both are only set here, so resizing the form later does not change
        ' them.
        GUI.zg1.Size = New Size(GUI.Width - 298, GUI.Height - 150)

    End Sub

    ''' <summary>
    ''' Subscribes the shared handlers in event_handling_subroutine to status and parameter events
    ''' from the main window, the spectrometer-list window and the graph module. Status messages
    ''' from any of them therefore pass through the same four handlers. Each AddHandler adds another
    ''' subscription, so if this runs twice every handler fires twice per event. It must run once,
    ''' before any of these events can be raised.
    ''' </summary>
    Friend Sub GUI_event_handlers()

        'handles should be unambiguous throughout program, therefore in GUI and subRoutine modules should be unique

        'with this code the event handler sub is raised and while accepting the arguments of the triggered subRoutine

        'show status of operation
        AddHandler GUI.event_show_status_of_operation, AddressOf event_handling_subroutine.sub_show_status_of_operation
        'close status of operation
        AddHandler GUI.event_close_status_of_operation, AddressOf event_handling_subroutine.sub_close_status_of_operation
        'for updating status
        AddHandler GUI.event_update_status_bar, AddressOf event_handling_subroutine.UpdateStatusLabel
        'for reset status
        AddHandler GUI.event_reset_status_bar, AddressOf event_handling_subroutine.ResetStatusLabel

        'mouse click point in graph
        AddHandler GUI.zg1.PointValueEvent, AddressOf Zed_graph_module.zed_graph_value_at_mouse

        'also checking listspectrometers
        'show status of operation in listspectrometers
        AddHandler Window_list_spectrometers.event_show_status_of_operation, AddressOf event_handling_subroutine.sub_show_status_of_operation
        'close status of operation in listspectrometers
        AddHandler Window_list_spectrometers.event_close_status_of_operation, AddressOf event_handling_subroutine.sub_close_status_of_operation
        'for updating status in listspectrometers
        AddHandler Window_list_spectrometers.event_update_status_bar, AddressOf event_handling_subroutine.UpdateStatusLabel
        'for reset status in listspectrometers
        AddHandler Window_list_spectrometers.event_reset_status_bar, AddressOf event_handling_subroutine.ResetStatusLabel

        'update status in zed_graph_module
        AddHandler Zed_graph_module.event_ZED_update_status_bar, AddressOf event_handling_subroutine.UpdateStatusLabel

        'handle change of measurement parameters
        AddHandler GUI.measurement_parameter_change, AddressOf event_handling_subroutine.handle_change_of_measurement_parameters
        'handle change of device parameters
        AddHandler GUI.device_parameter_change, AddressOf event_handling_subroutine.handle_change_of_device_parameters

    End Sub


    ''' <summary>
    ''' Styles the first chart area of Chart1: the title, anti-aliasing, mouse range selection on
    ''' both axes, and matching axis settings. The axes differ only in label format, title, tooltip
    ''' and the Y axis's IntervalOffset. Assumes Chart1 already has at least one Title and one
    ''' ChartArea, because it reaches them by index 0.
    ''' </summary>
    Friend Sub mschart_default_settings()

        GUI.Chart1.Titles(0).Text = "SPECview 7"
        GUI.Chart1.AntiAliasing = AntiAliasingStyles.All

        ' With user selection on both cursors, dragging the mouse selects a range. Together with
        ' ScaleView.Zoomable below, this lets the user zoom into the selection.
        GUI.Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        GUI.Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True

        With GUI.Chart1.ChartAreas(0).AxisY
            .Crossing = 0
            .Interval = 100
            ' VariableCount lets the chart pick how many gridlines and labels to draw for the
            ' visible range, instead of keeping the fixed Interval of 100.
            .IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
            .IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Number
            .IsInterlaced = False
            .IntervalOffset = 0
            .IsLabelAutoFit = True
            ' "f1" shows one decimal place on count labels, so 1234.56 is shown as 1234.6. The X
            ' axis below uses "F2", two places, for wavelength.
            .LabelStyle.Format = "f1"
            .LabelStyle.Font = New System.Drawing.Font("arial", 10)
            .IsMarginVisible = False
            .IsMarksNextToAxis = False
            ' IsStartedFromZero False lets the axis minimum follow the data instead of always
            ' including zero.
            .IsStartedFromZero = False
            .LabelAutoFitMaxFontSize = 15
            .LabelAutoFitMinFontSize = 5
            ' The two flags are combined with Or so auto-fit can both grow and shrink label fonts,
            ' within the 5 to 15 point limits set just above.
            .LabelAutoFitStyle = System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.IncreaseFont Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont

            .LineColor = System.Drawing.Color.Black
            .LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
            .LineWidth = 1
            .ScaleView.Zoomable = True
            ' The scroll bar appears once the view is zoomed, so the user can pan the zoomed
            ' range.
            .ScrollBar.Enabled = True
            .Title = "Digital counts [cts]"
            .TitleAlignment = System.Drawing.StringAlignment.Center
            .TitleFont = New System.Drawing.Font("arial", 14)
            .TitleForeColor = System.Drawing.Color.Black
            .ToolTip = "Y-axis"
        End With


        With GUI.Chart1.ChartAreas(0).AxisX
            .Crossing = 0
            .Interval = 100
            .IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
            .IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Number
            .IsInterlaced = False
            .IsLabelAutoFit = True
            ' Wavelength labels use two decimals, so 532.1 is shown as 532.10.
            .LabelStyle.Format = "F2"
            .LabelStyle.Font = New System.Drawing.Font("arial", 10)
            .IsMarginVisible = False
            .IsMarksNextToAxis = False
            .IsStartedFromZero = False
            .LabelAutoFitMaxFontSize = 15
            .LabelAutoFitMinFontSize = 5
            .LabelAutoFitStyle = System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.IncreaseFont Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont

            .LineColor = System.Drawing.Color.Black
            .LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
            .LineWidth = 1
            .ScaleView.Zoomable = True
            .ScrollBar.Enabled = True
            .Title = "Wavelength [nm]"
            .TitleAlignment = System.Drawing.StringAlignment.Center
            .TitleFont = New System.Drawing.Font("arial", 14)
            .TitleForeColor = System.Drawing.Color.Black
            .ToolTip = "X-axis"
        End With

    End Sub

    ''' <summary>
    ''' Applies the standard look to any ZedGraph pane: titles, fixed starting scales, Arial fonts
    ''' at small sizes, the legend at top centre, no border and linear axes. Keeping these settings
    ''' in one routine means a new pane only needs this call.
    ''' </summary>
    Friend Sub setPane(ByVal mypane As GraphPane)

        'defaults for any new pane so that future changes
        'only need to be modified here.

        'titles
        mypane.Title.Text = "SPECview 7"
        ' The X title starts as a plain "x" placeholder, while the Y title matches the MS Chart
        ' count axis.
        mypane.XAxis.Title.Text = "x"
        mypane.YAxis.Title.Text = "Digital counts [cts]"

        'font sizes are independent so set as needed
        mypane.XAxis.Scale.Min = 0
        ' These are the starting X and Y scale ranges. Callers that plot real data are expected to
        ' change them, or to call AxisChange.
        mypane.XAxis.Scale.Max = 256
        mypane.YAxis.Scale.Min = 0
        mypane.YAxis.Scale.Max = 65536

        mypane.XAxis.Title.FontSpec.Family = "Arial"
        mypane.XAxis.Title.FontSpec.Size = 7
        mypane.YAxis.Title.FontSpec.Family = "Arial"
        mypane.YAxis.Title.FontSpec.Size = 7


        mypane.YAxis.Scale.FontSpec.Family = "Arial"
        mypane.YAxis.Scale.FontSpec.Size = 7
        mypane.XAxis.Scale.FontSpec.Family = "Arial"
        mypane.XAxis.Scale.FontSpec.Size = 7

        mypane.Title.FontSpec.Family = "Arial"
        mypane.Title.FontSpec.Size = 8

        ' TopCenter puts the legend above the plot area. The 5.5 point font keeps the legend
        ' smaller than the 7 point axis text.
        mypane.Legend.Position = LegendPos.TopCenter
        mypane.Legend.FontSpec.Family = "Arial"
        mypane.Legend.FontSpec.Size = 5.5

        mypane.Border.IsVisible = False

        mypane.XAxis.Type = ZedGraph.AxisType.Linear
        mypane.YAxis.Type = ZedGraph.AxisType.Linear

        mypane.XAxis.Type = ZedGraph.AxisType.Linear
        mypane.YAxis.Type = ZedGraph.AxisType.Linear

        ' Setting Mag to 0 on both axes means the tick labels are shown without a power-of-ten
        ' multiplier.
        mypane.YAxis.Scale.Mag = 0
        mypane.XAxis.Scale.Mag = 0

    End Sub

    ''' <summary>
    ''' Prepares GUI.zg1: it turns on point-value tooltips, applies setPane, and then calls
    ''' AxisChange. AxisChange must come after setPane so that the control recalculates its axes and
    ''' layout with the new scales and fonts.
    ''' </summary>
    Friend Sub zedgraph_default_settings()

        'show point value
        GUI.zg1.IsShowPointValues = True
        'format graph
        setPane(GUI.zg1.GraphPane)
        'change axis
        GUI.zg1.AxisChange()

    End Sub
    ''' <summary>
    ''' Puts the window in its not-connected state: only connect stays enabled among the instrument
    ''' actions, and the measurement, view and settings entries are disabled. Result labels and the
    ''' x_y_chart, temperature and byte displays are cleared or hidden. Selecting the "none" master
    ''' radio button gives both spectrometer parameter groups a neutral starting choice.
    ''' </summary>
    Friend Sub buttons_after_startup()

        GUI.peak_on.CheckState = CheckState.Unchecked

        GUI.tbar_connect.Enabled = True
        GUI.mbar_connect.Enabled = True

        GUI.tbar_disconnect.Enabled = False
        GUI.mbar_disconnect.Enabled = False

        GUI.tbar_dark.Enabled = False
        GUI.tbar_reference.Enabled = False
        GUI.tbar_sample.Enabled = False
        GUI.tbar_irradiance.Enabled = False
        GUI.tbar_absorbance.Enabled = False
        GUI.tbar_transmission.Enabled = False
        GUI.tbar_snr.Enabled = False
        GUI.tbar_sd.Enabled = False
        GUI.tbar_temp_control.Enabled = False
        ' Checking this radio button can raise its CheckedChanged handler if the button was not
        ' already checked.
        GUI.rb_none_master.Checked = True
        GUI.tbar_axes_properties.Enabled = False
        GUI.tbar_data_series_properties.Enabled = False
        GUI.tbar_chart_title.Enabled = False
        GUI.tbar_pix.Enabled = False
        GUI.tbar_wavelength.Enabled = False
        GUI.tbar_data_log.Enabled = False
        GUI.mbar_performance_settings.Enabled = False

        GUI.x_y_chart.Visible = False
        GUI.tb_temperature_result.Visible = False
        GUI.tb_receive_bytes.Visible = False
        GUI.lb_refresh_status.Text = ""
        GUI.lb_order1.Text = ""
        GUI.lb_order2.Text = ""
        GUI.lb_order3.Text = ""
        GUI.lb_noise2.Text = ""

        GUI.mbar_diagram.Enabled = False
        GUI.CalculationToolStripMenuItem.Enabled = False
        GUI.ChangeSpectrometerSettings.Enabled = False
        GUI.tbar_curve_fit_settings.Enabled = False
        GUI.tbar_data_transfer_settings.Enabled = False
        GUI.mbar_measurement.Enabled = False
        GUI.tbar_1_diff.Enabled = False
        GUI.tbar_2_diff.Enabled = False

    End Sub
    ''' <summary>
    ''' Moves the window to the connected state: connect is swapped for disconnect, dark and the
    ''' chart and analysis tools are enabled, and reference, sample, irradiance, transmission and
    ''' absorbance stay off until a dark measurement is taken. Which parameter controls are enabled
    ''' depends on the connection mode selected in the spectrometer list. The data-processing flags
    ''' are reset, so no curve-fitting tool is active after connecting.
    ''' </summary>
    Friend Sub buttons_after_spectrometer_connection()

        GUI.Chart1.Annotations.Clear()

        GUI.MenuStrip1.Enabled = True
        ' Clearing connection_success resets the list window's result flag after it has been acted
        ' on.
        Window_list_spectrometers.connection_success = False

        GUI.tbar_connect.Enabled = False
        GUI.mbar_connect.Enabled = False
        GUI.tbar_disconnect.Enabled = True
        GUI.mbar_disconnect.Enabled = True

        GUI.tbar_dark.Enabled = True
        GUI.tbar_reference.Enabled = False
        GUI.tbar_sample.Enabled = False
        GUI.tbar_irradiance.Enabled = False
        GUI.tbar_transmission.Enabled = False
        GUI.tbar_absorbance.Enabled = False
        GUI.tbar_sd.Enabled = True
        GUI.tbar_snr.Enabled = True
        GUI.tbar_axes_properties.Enabled = True
        GUI.tbar_data_series_properties.Enabled = True
        GUI.tbar_chart_title.Enabled = True

        ' Temperature control is offered only when bool_temperature_function_possible is set.
        ' Otherwise it keeps whatever state it already had, which after startup is disabled.
        If GUI.bool_temperature_function_possible Then
            GUI.tbar_temp_control.Enabled = True
        End If

        ' SelectedIndex is compared with enum_connection_mode values, so the enum order must match
        ' the order of the combo box items. Any other mode leaves the spectrometer parameter
        ' controls unchanged.
        If Window_list_spectrometers.cmb_connection_mode.SelectedIndex = enum_connection_mode.uv_vis_mode Then
            GUI.tb_integration_time.Enabled = True
            GUI.tb_average_scan.Enabled = True
            GUI.cb_digital_gain.Enabled = True
            GUI.trb_analog_gain.Enabled = True
            GUI.lb_analog_gain_display.Enabled = True
        ElseIf Window_list_spectrometers.cmb_connection_mode.SelectedIndex = enum_connection_mode.both_mode Then
            GUI.rb_nir_master.Enabled = True
            GUI.rb_none_master.Enabled = True
            GUI.rb_uv_vis_master.Enabled = True
            ' In both-spectrometer mode no master is chosen at first, so both the UV and NIR
            ' parameter groups below are enabled.
            GUI.rb_none_master.Checked = True
            GUI.tb_integration_time_uv.Enabled = True
            GUI.tb_average_scan_uv.Enabled = True
            GUI.cb_digital_gain_uv.Enabled = True
            GUI.trb_analog_gain_uv.Enabled = True
            GUI.lb_analog_gain_display_uv.Enabled = True

            GUI.tb_integration_time_nir.Enabled = True
            GUI.tb_average_scan_nir.Enabled = True
            GUI.cb_digital_gain_nir.Enabled = True
            GUI.trb_analog_gain_nir.Enabled = True
            GUI.lb_analog_gain_display_nir.Enabled = True
        End If

        GUI.chb_continuous_mode.Enabled = True
        GUI.tb_refresh_count.Enabled = True
        GUI.tb_waittime.Enabled = True
        GUI.cb_clear_graph.Enabled = True
        GUI.cb_export_graph.Enabled = True
        GUI.clb_curvefitting.Enabled = True

        GUI.pgb_1.Visible = True
        GUI.pgb_2.Visible = True
        GUI.pgb_3.Visible = True
        GUI.pgb_4.Visible = True

        GUI.x_y_chart.Visible = True

        GUI.tb_receive_bytes.Visible = True

        GUI.tbar_data_log.Enabled = True

        ' Once hot keys are turned on, keyboard shortcuts can start actions. Disconnecting turns
        ' them off again.
        GUI.bool_hot_keys_enabled = True

        GUI.status_of_data_processing_tools.bool_Lagrange = False
        GUI.status_of_data_processing_tools.bool_MOA = False
        GUI.status_of_data_processing_tools.bool_SC30 = False
        GUI.status_of_data_processing_tools.bool_Spline = False
        GUI.status_of_data_processing_tools.bool_SC30T = False

        GUI.mbar_diagram.Enabled = True
        GUI.CalculationToolStripMenuItem.Enabled = True
        GUI.ChangeSpectrometerSettings.Enabled = True
        GUI.tbar_curve_fit_settings.Enabled = True
        GUI.tbar_data_transfer_settings.Enabled = True
        GUI.mbar_performance_settings.Enabled = True
        GUI.mbar_measurement.Enabled = True
        GUI.mbar_dark.Enabled = True
        GUI.mbar_snr.Enabled = True
        GUI.mbar_noise.Enabled = True
    End Sub
    ''' <summary>
    ''' Returns the window to its not-connected state and reverses the connection routine. It also
    ''' disables the irradiance, reference and sample menu items that later stages may have enabled.
    ''' The parameter controls that get disabled again depend on the connection mode selected in the
    ''' combo box now, so this relies on that selection still matching the one used at connection
    ''' time.
    ''' </summary>
    Friend Sub buttons_after_spectrometer_disconnection()

        GUI.Chart1.Annotations.Clear()

        GUI.tbar_connect.Enabled = True
        GUI.mbar_connect.Enabled = True
        GUI.tbar_disconnect.Enabled = False
        GUI.mbar_disconnect.Enabled = False

        GUI.tbar_dark.Enabled = False
        GUI.tbar_reference.Enabled = False
        GUI.tbar_sample.Enabled = False
        GUI.tbar_irradiance.Enabled = False
        GUI.tbar_absorbance.Enabled = False
        GUI.tbar_transmission.Enabled = False
        GUI.tbar_temp_control.Enabled = False
        GUI.tbar_sd.Enabled = False
        GUI.tbar_snr.Enabled = False
        GUI.tbar_axes_properties.Enabled = False
        GUI.tbar_data_series_properties.Enabled = False
        GUI.tbar_chart_title.Enabled = False
        GUI.tbar_pix.Enabled = False
        GUI.tbar_wavelength.Enabled = False

        If Window_list_spectrometers.cmb_connection_mode.SelectedIndex = enum_connection_mode.uv_vis_mode Then
            GUI.tb_integration_time.Enabled = False
            GUI.tb_average_scan.Enabled = False
            GUI.cb_digital_gain.Enabled = False
            GUI.trb_analog_gain.Enabled = False
            GUI.lb_analog_gain_display.Enabled = False
        ElseIf Window_list_spectrometers.cmb_connection_mode.SelectedIndex = enum_connection_mode.both_mode Then
            GUI.rb_nir_master.Enabled = False
            GUI.rb_none_master.Enabled = False
            GUI.rb_uv_vis_master.Enabled = False
            GUI.tb_integration_time_uv.Enabled = False
            GUI.tb_average_scan_uv.Enabled = False
            GUI.cb_digital_gain_uv.Enabled = False
            GUI.trb_analog_gain_uv.Enabled = False
            GUI.lb_analog_gain_display_uv.Enabled = False
            GUI.tb_integration_time_nir.Enabled = False
            GUI.tb_average_scan_nir.Enabled = False
            GUI.cb_digital_gain_nir.Enabled = False
            GUI.trb_analog_gain_nir.Enabled = False
            GUI.lb_analog_gain_display_nir.Enabled = False
        End If

        GUI.chb_continuous_mode.Enabled = False
        GUI.tb_refresh_count.Enabled = False
        GUI.tb_waittime.Enabled = False
        GUI.cb_clear_graph.Enabled = False
        GUI.cb_export_graph.Enabled = False
        GUI.clb_curvefitting.Enabled = False

        ' The refresh status text is cleared so no continuous-mode count remains from the last
        ' session.
        GUI.lb_refresh_status.Text = ""

        GUI.pgb_1.Visible = False
        GUI.pgb_2.Visible = False
        GUI.pgb_3.Visible = False
        GUI.pgb_4.Visible = False

        GUI.x_y_chart.Visible = False
        GUI.tb_temperature_result.Visible = False
        GUI.tb_receive_bytes.Visible = False

        GUI.tbar_data_log.Enabled = False


        ' Hot keys are switched off together with the menus, so keyboard shortcuts cannot start a
        ' measurement without a connection.
        GUI.bool_hot_keys_enabled = False

        GUI.mbar_diagram.Enabled = False
        GUI.CalculationToolStripMenuItem.Enabled = False
        GUI.ChangeSpectrometerSettings.Enabled = False
        GUI.tbar_curve_fit_settings.Enabled = False
        GUI.tbar_data_transfer_settings.Enabled = False
        GUI.mbar_performance_settings.Enabled = False
        GUI.mbar_measurement.Enabled = False
        GUI.mbar_dark.Enabled = False
        GUI.mbar_reference.Enabled = False
        GUI.mbar_sample.Enabled = False
        GUI.mbar_irradiance.Enabled = False
        GUI.mbar_snr.Enabled = False
        GUI.mbar_noise.Enabled = False

        GUI.tbar_1_diff.Enabled = False
        GUI.tbar_2_diff.Enabled = False

    End Sub
    ''' <summary>
    ''' After a dark measurement, reference becomes available, and irradiance too but only when
    ''' bool_irradiance_possible is set. Transmission and absorbance are reset to disabled because
    ''' any earlier results no longer match the new dark. The tbar_1_diff and tbar_2_diff buttons
    ''' are also enabled at this stage.
    ''' </summary>
    Friend Sub buttons_after_dark_measurement()

        GUI.tbar_reference.Enabled = True
        If GUI.bool_irradiance_possible = True Then GUI.tbar_irradiance.Enabled = True
        GUI.tbar_absorbance.Enabled = False
        GUI.tbar_transmission.Enabled = False

        GUI.mbar_reference.Enabled = True
        If GUI.bool_irradiance_possible = True Then GUI.mbar_irradiance.Enabled = True

        GUI.tbar_1_diff.Enabled = True
        GUI.tbar_2_diff.Enabled = True

    End Sub
    ''' <summary>
    ''' Either a reference or an irradiance measurement unlocks sample, and the derived views are
    ''' disabled again until a new sample is taken. This routine and the irradiance one make the
    ''' same changes.
    ''' </summary>
    Friend Sub buttons_after_reference_measurement()
        GUI.tbar_sample.Enabled = True
        GUI.tbar_absorbance.Enabled = False
        GUI.tbar_transmission.Enabled = False

        GUI.mbar_sample.Enabled = True
    End Sub
    Friend Sub buttons_after_irradiance_measurement()
        GUI.tbar_sample.Enabled = True
        GUI.tbar_absorbance.Enabled = False
        GUI.tbar_transmission.Enabled = False

        GUI.mbar_sample.Enabled = True
    End Sub
    ''' <summary>
    ''' Chooses which derived view to offer after a sample. Both disabled, the usual state after a
    ''' reference: only transmission is enabled. Absorbance enabled and transmission disabled: the
    ''' states stay the same. Both enabled: absorbance is kept and transmission is turned off.
    ''' </summary>
    Friend Sub buttons_after_sample_measurement()
        If GUI.tbar_absorbance.Enabled = False Then
            GUI.tbar_transmission.Enabled = True
        ElseIf GUI.tbar_transmission.Enabled = False Then
            GUI.tbar_absorbance.Enabled = True
        Else
            GUI.tbar_absorbance.Enabled = True
            GUI.tbar_transmission.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' With UV-VIS as master, only the UV parameter group can be edited and the NIR group is greyed
    ''' out. buttons_after_nir_master does the reverse, and buttons_after_no_master enables both
    ''' groups.
    ''' </summary>
    Friend Sub buttons_after_uv_master()

        GUI.lb_heading_NIR.Enabled = False
        GUI.lb_ms_nir.Enabled = False
        GUI.tb_integration_time_nir.Enabled = False
        GUI.tb_average_scan_nir.Enabled = False
        GUI.cb_digital_gain_nir.Enabled = False
        GUI.trb_analog_gain_nir.Enabled = False
        GUI.lb_analog_gain_display_nir.Enabled = False

        GUI.lb_heading_uv.Enabled = True
        GUI.lb_ms_uv.Enabled = True
        GUI.tb_integration_time_uv.Enabled = True
        GUI.tb_average_scan_uv.Enabled = True
        GUI.cb_digital_gain_uv.Enabled = True
        GUI.trb_analog_gain_uv.Enabled = True
        GUI.lb_analog_gain_display_uv.Enabled = True

    End Sub
    Friend Sub buttons_after_nir_master()

        GUI.lb_heading_NIR.Enabled = True
        GUI.lb_ms_nir.Enabled = True
        GUI.tb_integration_time_nir.Enabled = True
        GUI.tb_average_scan_nir.Enabled = True
        GUI.cb_digital_gain_nir.Enabled = True
        GUI.trb_analog_gain_nir.Enabled = True
        GUI.lb_analog_gain_display_nir.Enabled = True

        GUI.lb_heading_uv.Enabled = False
        GUI.lb_ms_uv.Enabled = False
        GUI.tb_integration_time_uv.Enabled = False
        GUI.tb_average_scan_uv.Enabled = False
        GUI.cb_digital_gain_uv.Enabled = False
        GUI.trb_analog_gain_uv.Enabled = False
        GUI.lb_analog_gain_display_uv.Enabled = False

    End Sub
    Friend Sub buttons_after_no_master()

        GUI.lb_heading_NIR.Enabled = True
        GUI.lb_ms_nir.Enabled = True
        GUI.tb_integration_time_nir.Enabled = True
        GUI.tb_average_scan_nir.Enabled = True
        GUI.cb_digital_gain_nir.Enabled = True
        GUI.trb_analog_gain_nir.Enabled = True
        GUI.lb_analog_gain_display_nir.Enabled = True

        GUI.lb_heading_uv.Enabled = True
        GUI.lb_ms_uv.Enabled = True
        GUI.tb_integration_time_uv.Enabled = True
        GUI.tb_average_scan_uv.Enabled = True
        GUI.cb_digital_gain_uv.Enabled = True
        GUI.trb_analog_gain_uv.Enabled = True
        GUI.lb_analog_gain_display_uv.Enabled = True

    End Sub
    ''' <summary>
    ''' Makes the x-axis unit controls match the current unit flags. The matching unit is checked in
    ''' both the right-click menu and the main menu, and its toolbar button is disabled so the
    ''' toolbar only offers switching to the other unit. If neither flag is set, the axis controls
    ''' are left unchanged. The On item is always checked and the Off item cleared.
    ''' </summary>
    Friend Sub buttons_after_spectrometer_initialization()
        If GUI.bool_x_axis_in_wavelength Then

            GUI.rclk_x_axis_in_pixels.CheckState = CheckState.Unchecked
            GUI.PixelToolStripMenuItem.CheckState = CheckState.Unchecked
            GUI.rclk_x_axis_in_wavelength.CheckState = CheckState.Checked
            GUI.WavelengthToolStripMenuItem.CheckState = CheckState.Checked
            GUI.tbar_wavelength.Enabled = False
            GUI.tbar_pix.Enabled = True
        ElseIf GUI.bool_x_axis_in_pixel Then

            GUI.rclk_x_axis_in_pixels.CheckState = CheckState.Checked
            GUI.PixelToolStripMenuItem.CheckState = CheckState.Checked
            GUI.rclk_x_axis_in_wavelength.CheckState = CheckState.Unchecked
            GUI.WavelengthToolStripMenuItem.CheckState = CheckState.Unchecked
            GUI.tbar_wavelength.Enabled = True
            GUI.tbar_pix.Enabled = False
        End If
        GUI.OnToolStripMenuItem.CheckState = CheckState.Checked
        GUI.OffToolStripMenuItem.CheckState = CheckState.Unchecked
    End Sub
    ''' <summary>
    ''' Fixes the x axis to pixels and disables every unit switch. It sets the flags directly and
    ''' does not update any check marks. The right-click items are reached by position, so
    ''' reordering right_click_graph changes which entries are disabled.
    ''' </summary>
    Friend Sub buttons_disable_x_axis_change()

        GUI.right_click_graph.Items(1).Enabled = False
        GUI.right_click_graph.Items(2).Enabled = False
        GUI.WavelengthToolStripMenuItem.Enabled = False
        GUI.PixelToolStripMenuItem.Enabled = False

        GUI.tbar_wavelength.Enabled = False
        GUI.tbar_pix.Enabled = False

        GUI.bool_x_axis_in_wavelength = False
        GUI.bool_x_axis_in_pixel = True

    End Sub
    ''' <summary>
    ''' Does the same check-mark and toolbar update as the spectrometer-initialization routine,
    ''' without touching the On and Off items. It should be called after the unit flags change.
    ''' </summary>
    Friend Sub buttons_after_x_axis_change()

        If GUI.bool_x_axis_in_wavelength Then
            GUI.rclk_x_axis_in_wavelength.CheckState = CheckState.Checked
            GUI.WavelengthToolStripMenuItem.CheckState = CheckState.Checked
            GUI.rclk_x_axis_in_pixels.CheckState = CheckState.Unchecked
            GUI.PixelToolStripMenuItem.CheckState = CheckState.Unchecked

            GUI.tbar_wavelength.Enabled = False
            GUI.tbar_pix.Enabled = True
        ElseIf GUI.bool_x_axis_in_pixel Then
            GUI.rclk_x_axis_in_wavelength.CheckState = CheckState.Unchecked
            GUI.WavelengthToolStripMenuItem.CheckState = CheckState.Unchecked
            GUI.rclk_x_axis_in_pixels.CheckState = CheckState.Checked
            GUI.PixelToolStripMenuItem.CheckState = CheckState.Checked

            GUI.tbar_wavelength.Enabled = True
            GUI.tbar_pix.Enabled = False
        End If


    End Sub
    ''' <summary>
    ''' Freezes the controls that must not change while continuous measurement runs. The first step
    ''' saves the state of the dark, reference, sample, irradiance and temperature buttons so the
    ''' exit routine can restore them. This routine must run before
    ''' buttons_if_continuous_measurement_start; otherwise the saved state would show those buttons
    ''' as disabled, and they would stay disabled after exit.
    ''' </summary>
    Friend Sub buttons_on_entering_continuous_measurement()

        get_old_button_status()

        GUI.MenuStrip1.Enabled = False

        'this is not enough as this is OFF after closing
        GUI.bool_continuous_mode = True

        GUI.PrintToolStripButton.Enabled = False

        GUI.tbar_absorbance.Enabled = False
        GUI.tbar_transmission.Enabled = False
        GUI.tbar_snr.Enabled = False
        GUI.tbar_sd.Enabled = False
        GUI.tbar_temp_control.Enabled = False


        GUI.tbar_axes_properties.Enabled = False
        GUI.tbar_data_series_properties.Enabled = False
        GUI.tbar_chart_title.Enabled = False

        GUI.tbar_data_log.Enabled = False

        GUI.rb_nir_master.Enabled = False
        GUI.rb_uv_vis_master.Enabled = False
        GUI.rb_none_master.Enabled = False

        GUI.lb_analog_gain_display_nir.Enabled = False
        GUI.lb_analog_gain_display_uv.Enabled = False
        GUI.lb_analog_gain_display.Enabled = False

    End Sub
    ''' <summary>
    ''' Reverses the entry routine. It restores the saved button states, switches continuous mode
    ''' off and re-enables the menus, print, analysis tools, the master radio buttons and the gain
    ''' labels.
    ''' </summary>
    Friend Sub buttons_on_exiting_continuous_measurement()

        set_old_button_status()

        'this is not enough as this is ON after closing
        GUI.MenuStrip1.Enabled = True

        GUI.bool_continuous_mode = False

        GUI.PrintToolStripButton.Enabled = True

        ' These lines enable tbar_temp_control and both derived views whatever state they had
        ' before entering.
        GUI.tbar_absorbance.Enabled = True
        GUI.tbar_transmission.Enabled = True
        GUI.tbar_snr.Enabled = True
        GUI.tbar_sd.Enabled = True
        GUI.tbar_temp_control.Enabled = True

        GUI.tbar_axes_properties.Enabled = True
        GUI.tbar_data_series_properties.Enabled = True
        GUI.tbar_chart_title.Enabled = True

        GUI.tbar_data_log.Enabled = True
        ' This restore comes after the blanket enables, so tbar_temp_control ends up with its
        ' saved state rather than being left enabled.
        buttons_if_continuous_measurement_stop()

        GUI.rb_nir_master.Enabled = True
        GUI.rb_uv_vis_master.Enabled = True
        GUI.rb_none_master.Enabled = True

        GUI.lb_analog_gain_display_nir.Enabled = True
        GUI.lb_analog_gain_display_uv.Enabled = True
        GUI.lb_analog_gain_display.Enabled = True

    End Sub
    ''' <summary>
    ''' Disables the four measurement buttons for the length of a continuous run. Their earlier
    ''' state can only come back from the snapshot taken by get_old_button_status.
    ''' </summary>
    Friend Sub buttons_if_continuous_measurement_start()
        'button disable stuff
        GUI.tbar_dark.Enabled = False
        GUI.tbar_reference.Enabled = False
        GUI.tbar_sample.Enabled = False
        GUI.tbar_irradiance.Enabled = False
    End Sub
    Private Sub buttons_if_continuous_measurement_stop()
        set_old_button_status()
    End Sub
    ''' <summary>
    ''' Stores each button's Enabled state as 1 or 0 in the module fields. Calling it again
    ''' overwrites the earlier snapshot.
    ''' </summary>
    Private Sub get_old_button_status()
        If GUI.tbar_dark.Enabled = True Then
            old_status_dark_button = 1 'true
        Else
            old_status_dark_button = 0 'false
        End If
        If GUI.tbar_reference.Enabled = True Then
            old_status_reference_button = 1
        Else
            old_status_reference_button = 0
        End If
        If GUI.tbar_sample.Enabled = True Then
            old_status_sample_button = 1
        Else
            old_status_sample_button = 0
        End If
        If GUI.tbar_irradiance.Enabled = True Then
            old_status_irradiance_button = 1
        Else
            old_status_irradiance_button = 0
        End If


        If GUI.tbar_temp_control.Enabled = True Then
            old_status_temperature_button = 1
        Else
            old_status_temperature_button = 0
        End If
    End Sub
    ''' <summary>
    ''' Applies the saved 1 and 0 values to the buttons. A value other than 1 or 0 would leave that
    ''' button unchanged, but only 1 and 0 are ever stored here.
    ''' </summary>
    Private Sub set_old_button_status()
        If old_status_dark_button = 1 Then
            GUI.tbar_dark.Enabled = True
        ElseIf old_status_dark_button = 0 Then
            GUI.tbar_dark.Enabled = False
        End If

        If old_status_reference_button = 1 Then
            GUI.tbar_reference.Enabled = True
        ElseIf old_status_reference_button = 0 Then
            GUI.tbar_reference.Enabled = False
        End If
        If old_status_sample_button = 1 Then
            GUI.tbar_sample.Enabled = True
        ElseIf old_status_sample_button = 0 Then
            GUI.tbar_sample.Enabled = False
        End If
        If old_status_irradiance_button = 1 Then
            GUI.tbar_irradiance.Enabled = True
        ElseIf old_status_irradiance_button = 0 Then
            GUI.tbar_irradiance.Enabled = False
        End If

        If old_status_temperature_button = 1 Then
            GUI.tbar_temp_control.Enabled = True
        ElseIf old_status_temperature_button = 0 Then
            GUI.tbar_temp_control.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' After any parameter change the window returns to needing a dark measurement: dark is
    ''' enabled, and reference, sample, irradiance and both derived views are disabled in the
    ''' toolbar and menu. The parameter controls are then re-enabled for the current connection
    ''' mode.
    ''' </summary>
    Friend Sub buttons_after_parameter_change()

        GUI.tbar_dark.Enabled = True
        GUI.tbar_reference.Enabled = False
        GUI.tbar_sample.Enabled = False
        GUI.tbar_irradiance.Enabled = False
        GUI.tbar_transmission.Enabled = False
        GUI.tbar_absorbance.Enabled = False

        'update gui

        If Window_list_spectrometers.cmb_connection_mode.SelectedIndex = enum_connection_mode.uv_vis_mode Then
            GUI.tb_integration_time.Enabled = True
            GUI.tb_average_scan.Enabled = True
            GUI.cb_digital_gain.Enabled = True
            GUI.trb_analog_gain.Enabled = True
            GUI.lb_analog_gain_display.Enabled = True

        ElseIf Window_list_spectrometers.cmb_connection_mode.SelectedIndex = enum_connection_mode.both_mode Then

            'activate GUI functions for master spectrometers

            If operating_master_spectrometer = enum_master_spectrometer.NIR Then GUI.rb_nir_master.Enabled = True
            ' This uses the literal 0 while the lines below use enum_master_spectrometer.None, so
            ' the two tests agree only if None has the value zero. Only the radio button for the
            ' current master is enabled here, and the others keep their state.
            If operating_master_spectrometer = 0 Then GUI.rb_none_master.Enabled = True
            If operating_master_spectrometer = enum_master_spectrometer.UV_VIS Then GUI.rb_uv_vis_master.Enabled = True

            ' Example: with master None both groups are enabled, with UV_VIS only the UV group,
            ' and with NIR only the NIR group below.
            If operating_master_spectrometer = enum_master_spectrometer.UV_VIS Or operating_master_spectrometer = enum_master_spectrometer.None Then
                GUI.tb_integration_time_uv.Enabled = True
                GUI.tb_average_scan_uv.Enabled = True
                GUI.cb_digital_gain_uv.Enabled = True
                GUI.trb_analog_gain_uv.Enabled = True
                GUI.lb_analog_gain_display_uv.Enabled = True
            End If
            If operating_master_spectrometer = enum_master_spectrometer.NIR Or operating_master_spectrometer = enum_master_spectrometer.None Then
                GUI.tb_integration_time_nir.Enabled = True
                GUI.tb_average_scan_nir.Enabled = True
                GUI.cb_digital_gain_nir.Enabled = True
                GUI.trb_analog_gain_nir.Enabled = True
                GUI.lb_analog_gain_display_nir.Enabled = True
            End If

        End If

        GUI.mbar_dark.Enabled = True
        GUI.mbar_reference.Enabled = False
        GUI.mbar_sample.Enabled = False
        GUI.mbar_irradiance.Enabled = False

    End Sub

    ''' <summary>
    ''' Shows or hides the BASkit LED controls through Visible_BASkitGUI, then enables or disables
    ''' them, so the controls are visible exactly when they are usable. The function has no Return
    ''' statement, so callers always get Nothing.
    ''' </summary>
    Public Function Enabling_BASkitGUI(ByVal doEnable As Boolean) As Object

        Visible_BASkitGUI(doEnable)

        If doEnable = True Then

            GUI.gp_LED_BASkit.Enabled = True
            GUI.baskit_ON_CheckBox.Enabled = True
            GUI.Label10.Enabled = True
            GUI.BASkitCrossOverTB.Enabled = True
            GUI.LEDLabel.Enabled = True
            GUI.LabelIntegrat_blue.Enabled = True
            GUI.tb_integratTime_blue.Enabled = True
            GUI.Labelms_blue.Enabled = True

        Else

            GUI.gp_LED_BASkit.Enabled = False
            GUI.baskit_ON_CheckBox.Enabled = False
            GUI.Label10.Enabled = False
            GUI.BASkitCrossOverTB.Enabled = False
            GUI.LEDLabel.Enabled = False
            GUI.LabelIntegrat_blue.Enabled = False
            GUI.tb_integratTime_blue.Enabled = False
            GUI.Labelms_blue.Enabled = False

        End If

    End Function

    ''' <summary>
    ''' Sets the Visible property of the same eight BASkit controls that Enabling_BASkitGUI enables.
    ''' Like that function, it returns Nothing.
    ''' </summary>
    Public Function Visible_BASkitGUI(ByVal doVisible As Boolean) As Object

        If doVisible = True Then

            GUI.gp_LED_BASkit.Visible = True
            GUI.baskit_ON_CheckBox.Visible = True
            GUI.Label10.Visible = True
            GUI.BASkitCrossOverTB.Visible = True
            GUI.LEDLabel.Visible = True
            GUI.LabelIntegrat_blue.Visible = True
            GUI.tb_integratTime_blue.Visible = True
            GUI.Labelms_blue.Visible = True

        Else

            GUI.gp_LED_BASkit.Visible = False
            GUI.baskit_ON_CheckBox.Visible = False
            GUI.Label10.Visible = False
            GUI.BASkitCrossOverTB.Visible = False
            GUI.LEDLabel.Visible = False
            GUI.LabelIntegrat_blue.Visible = False
            GUI.tb_integratTime_blue.Visible = False
            GUI.Labelms_blue.Visible = False

        End If

    End Function

End Module
