Partial Class GUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GUI))
        Me.right_click_graph = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.rclk_chart_title = New System.Windows.Forms.ToolStripMenuItem()
        Me.rclk_x_axis_in_pixels = New System.Windows.Forms.ToolStripMenuItem()
        Me.rclk_x_axis_in_wavelength = New System.Windows.Forms.ToolStripMenuItem()
        Me.rclk_axes_properties = New System.Windows.Forms.ToolStripMenuItem()
        Me.rclk_ChartFormatting = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.rclk_save_as_image = New System.Windows.Forms.ToolStripMenuItem()
        Me.rclk_SaveAsExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.rclk_SaveAsText = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lb_refresh_status = New System.Windows.Forms.Label()
        Me.tb_refresh_count = New System.Windows.Forms.TextBox()
        Me.lb_Refresh_count = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lb_noise2 = New System.Windows.Forms.Label()
        Me.pgb_4 = New System.Windows.Forms.TextBox()
        Me.pgb_3 = New System.Windows.Forms.TextBox()
        Me.pgb_2 = New System.Windows.Forms.TextBox()
        Me.pgb_1 = New System.Windows.Forms.TextBox()
        Me.tb_receive_bytes = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mbar_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_print = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_save = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_save_image = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_save_text = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_save_excel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpectrometerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_connect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_disconnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeSpectrometerSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_ShowProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_EditProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupAndRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpectrometerSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.USBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.USBAndSerialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_measurement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_dark = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_reference = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_sample = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_irradiance = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_noise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_snr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_curve_fit_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_lagrange_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_MOA_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_gdc_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.SavitzkyGolayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_data_transfer_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_pooling_delay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_scan_delay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_performance_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_sensor_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeakDetectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.peak_on = New System.Windows.Forms.ToolStripMenuItem()
        Me.peak_off = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_continuous_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_diff_settings = New System.Windows.Forms.ToolStripMenuItem()
        Me.SC30SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_cutoff_wavelength = New System.Windows.Forms.ToolStripMenuItem()
        Me.SC30TSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SampleRawSignalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_diagram = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxesPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataSeriesPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditGraphTitleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XaxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PixelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WavelengthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutocolorModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_always = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_all = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_last = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_selection = New System.Windows.Forms.ToolStripMenuItem()
        Me.View2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalculationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_gauss = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_GDC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbar_console = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_datalog = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HotkeysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_connect = New System.Windows.Forms.ToolStripButton()
        Me.tbar_disconnect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_dark = New System.Windows.Forms.ToolStripButton()
        Me.tbar_reference = New System.Windows.Forms.ToolStripButton()
        Me.tbar_sample = New System.Windows.Forms.ToolStripButton()
        Me.tbar_irradiance = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_absorbance = New System.Windows.Forms.ToolStripButton()
        Me.tbar_transmission = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_snr = New System.Windows.Forms.ToolStripButton()
        Me.tbar_sd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_temp_control = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_axes_properties = New System.Windows.Forms.ToolStripButton()
        Me.tbar_data_series_properties = New System.Windows.Forms.ToolStripButton()
        Me.tbar_chart_title = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_pix = New System.Windows.Forms.ToolStripButton()
        Me.tbar_wavelength = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_data_log = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbar_1_diff = New System.Windows.Forms.ToolStripButton()
        Me.tbar_2_diff = New System.Windows.Forms.ToolStripButton()
        Me.SplitGraphToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.gb_dev_parameters_extended = New System.Windows.Forms.GroupBox()
        Me.lb_analog_gain_display_uv = New System.Windows.Forms.Label()
        Me.rb_none_master = New System.Windows.Forms.RadioButton()
        Me.rb_nir_master = New System.Windows.Forms.RadioButton()
        Me.rb_uv_vis_master = New System.Windows.Forms.RadioButton()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.lb_heading_NIR = New System.Windows.Forms.Label()
        Me.lb_analog_gain_display_nir = New System.Windows.Forms.Label()
        Me.lb_heading_uv = New System.Windows.Forms.Label()
        Me.lb_ms_nir = New System.Windows.Forms.Label()
        Me.trb_analog_gain_nir = New System.Windows.Forms.TrackBar()
        Me.cb_digital_gain_nir = New System.Windows.Forms.ComboBox()
        Me.tb_average_scan_nir = New System.Windows.Forms.TextBox()
        Me.tb_integration_time_nir = New System.Windows.Forms.TextBox()
        Me.lb_ms_uv = New System.Windows.Forms.Label()
        Me.trb_analog_gain_uv = New System.Windows.Forms.TrackBar()
        Me.cb_digital_gain_uv = New System.Windows.Forms.ComboBox()
        Me.tb_average_scan_uv = New System.Windows.Forms.TextBox()
        Me.tb_integration_time_uv = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.clb_curvefitting = New System.Windows.Forms.CheckedListBox()
        Me.gb_curve_fitting_common = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cb_clear_graph = New System.Windows.Forms.ComboBox()
        Me.cb_export_graph = New System.Windows.Forms.ComboBox()
        Me.gb_graph_settings_common = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tb_integration_time = New System.Windows.Forms.TextBox()
        Me.tb_average_scan = New System.Windows.Forms.TextBox()
        Me.cb_digital_gain = New System.Windows.Forms.ComboBox()
        Me.trb_analog_gain = New System.Windows.Forms.TrackBar()
        Me.lb_analog_gain_display = New System.Windows.Forms.Label()
        Me.lb_ms = New System.Windows.Forms.Label()
        Me.gb_dev_parameters_common = New System.Windows.Forms.GroupBox()
        Me.gb_continous_common = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tb_waittime = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chb_continuous_mode = New System.Windows.Forms.CheckBox()
        Me.lb_order1 = New System.Windows.Forms.Label()
        Me.lb_order2 = New System.Windows.Forms.Label()
        Me.lb_order3 = New System.Windows.Forms.Label()
        Me.gb_noise_common = New System.Windows.Forms.GroupBox()
        Me.x_y_chart = New System.Windows.Forms.TextBox()
        Me.bgwrk_dark = New System.ComponentModel.BackgroundWorker()
        Me.zg1 = New ZedGraph.ZedGraphControl()
        Me.bgwrk_reference = New System.ComponentModel.BackgroundWorker()
        Me.bgwrk_sample = New System.ComponentModel.BackgroundWorker()
        Me.bgwrk_irradiance = New System.ComponentModel.BackgroundWorker()
        Me.tb_temperature_result = New System.Windows.Forms.TextBox()
        Me.pelredex_logo_gui = New System.Windows.Forms.PictureBox()
        Me.SC30T_A2Label = New System.Windows.Forms.Label()
        Me.A2TextBox = New System.Windows.Forms.TextBox()
        Me.SC30TGroupBox = New System.Windows.Forms.GroupBox()
        Me.gp_LED_BASkit = New System.Windows.Forms.GroupBox()
        Me.Labelms_blue = New System.Windows.Forms.Label()
        Me.tb_integratTime_blue = New System.Windows.Forms.TextBox()
        Me.LabelIntegrat_blue = New System.Windows.Forms.Label()
        Me.BASkitCrossOverTB = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.baskit_ON_CheckBox = New System.Windows.Forms.CheckBox()
        Me.LEDLabel = New System.Windows.Forms.Label()
        Me.right_click_graph.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb_dev_parameters_extended.SuspendLayout()
        CType(Me.trb_analog_gain_nir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trb_analog_gain_uv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_curve_fitting_common.SuspendLayout()
        Me.gb_graph_settings_common.SuspendLayout()
        CType(Me.trb_analog_gain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_dev_parameters_common.SuspendLayout()
        Me.gb_continous_common.SuspendLayout()
        Me.gb_noise_common.SuspendLayout()
        CType(Me.pelredex_logo_gui, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SC30TGroupBox.SuspendLayout()
        Me.gp_LED_BASkit.SuspendLayout()
        Me.SuspendLayout()
        '
        'right_click_graph
        '
        Me.right_click_graph.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.right_click_graph.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rclk_chart_title, Me.rclk_x_axis_in_pixels, Me.rclk_x_axis_in_wavelength, Me.rclk_axes_properties, Me.rclk_ChartFormatting, Me.CopyToClipboardToolStripMenuItem, Me.SaveAsToolStripMenuItem})
        Me.right_click_graph.Name = "ContextMenuStrip1"
        Me.right_click_graph.Size = New System.Drawing.Size(224, 172)
        '
        'rclk_chart_title
        '
        Me.rclk_chart_title.Name = "rclk_chart_title"
        Me.rclk_chart_title.Size = New System.Drawing.Size(223, 24)
        Me.rclk_chart_title.Text = "Chart title"
        '
        'rclk_x_axis_in_pixels
        '
        Me.rclk_x_axis_in_pixels.Name = "rclk_x_axis_in_pixels"
        Me.rclk_x_axis_in_pixels.Size = New System.Drawing.Size(223, 24)
        Me.rclk_x_axis_in_pixels.Text = "X-axis in pixels"
        '
        'rclk_x_axis_in_wavelength
        '
        Me.rclk_x_axis_in_wavelength.AccessibleName = ""
        Me.rclk_x_axis_in_wavelength.Name = "rclk_x_axis_in_wavelength"
        Me.rclk_x_axis_in_wavelength.Size = New System.Drawing.Size(223, 24)
        Me.rclk_x_axis_in_wavelength.Text = "X-axis in wavelength"
        '
        'rclk_axes_properties
        '
        Me.rclk_axes_properties.Name = "rclk_axes_properties"
        Me.rclk_axes_properties.Size = New System.Drawing.Size(223, 24)
        Me.rclk_axes_properties.Text = "Axes properties"
        '
        'rclk_ChartFormatting
        '
        Me.rclk_ChartFormatting.Name = "rclk_ChartFormatting"
        Me.rclk_ChartFormatting.Size = New System.Drawing.Size(223, 24)
        Me.rclk_ChartFormatting.Text = "Data series properties"
        '
        'CopyToClipboardToolStripMenuItem
        '
        Me.CopyToClipboardToolStripMenuItem.Name = "CopyToClipboardToolStripMenuItem"
        Me.CopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(223, 24)
        Me.CopyToClipboardToolStripMenuItem.Text = "Copy to clipboard"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rclk_save_as_image, Me.rclk_SaveAsExcel, Me.rclk_SaveAsText})
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(223, 24)
        Me.SaveAsToolStripMenuItem.Text = "Save as"
        '
        'rclk_save_as_image
        '
        Me.rclk_save_as_image.Name = "rclk_save_as_image"
        Me.rclk_save_as_image.Size = New System.Drawing.Size(151, 26)
        Me.rclk_save_as_image.Text = "Image file"
        '
        'rclk_SaveAsExcel
        '
        Me.rclk_SaveAsExcel.Name = "rclk_SaveAsExcel"
        Me.rclk_SaveAsExcel.Size = New System.Drawing.Size(151, 26)
        Me.rclk_SaveAsExcel.Text = "Excel file"
        '
        'rclk_SaveAsText
        '
        Me.rclk_SaveAsText.Name = "rclk_SaveAsText"
        Me.rclk_SaveAsText.Size = New System.Drawing.Size(151, 26)
        Me.rclk_SaveAsText.Text = "Text file"
        '
        'lb_refresh_status
        '
        Me.lb_refresh_status.AutoSize = True
        Me.lb_refresh_status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_refresh_status.Location = New System.Drawing.Point(13, 80)
        Me.lb_refresh_status.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_refresh_status.Name = "lb_refresh_status"
        Me.lb_refresh_status.Size = New System.Drawing.Size(32, 17)
        Me.lb_refresh_status.TabIndex = 19
        Me.lb_refresh_status.Text = "aaa"
        Me.ToolTip1.SetToolTip(Me.lb_refresh_status, "After reaching this count, the graph will be automatically reset and the content " &
        "is saved as  '*.xml' file at the SPECview folder.")
        '
        'tb_refresh_count
        '
        Me.tb_refresh_count.Enabled = False
        Me.tb_refresh_count.Location = New System.Drawing.Point(141, 49)
        Me.tb_refresh_count.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_refresh_count.Name = "tb_refresh_count"
        Me.tb_refresh_count.Size = New System.Drawing.Size(63, 23)
        Me.tb_refresh_count.TabIndex = 18
        Me.tb_refresh_count.Text = "100"
        Me.ToolTip1.SetToolTip(Me.tb_refresh_count, "After reaching this count, the graph will be automatically reset and the content " &
        "is saved as  '*.xml' file at the SPECview folder.")
        '
        'lb_Refresh_count
        '
        Me.lb_Refresh_count.AutoSize = True
        Me.lb_Refresh_count.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Refresh_count.Location = New System.Drawing.Point(13, 50)
        Me.lb_Refresh_count.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_Refresh_count.Name = "lb_Refresh_count"
        Me.lb_Refresh_count.Size = New System.Drawing.Size(97, 17)
        Me.lb_Refresh_count.TabIndex = 17
        Me.lb_Refresh_count.Text = "Refresh count"
        Me.ToolTip1.SetToolTip(Me.lb_Refresh_count, "After reaching this count, the graph will be automatically reset and the content " &
        "is saved as  '*.xml' file at the SPECview folder.")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 22)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 17)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Control"
        Me.ToolTip1.SetToolTip(Me.Label5, "After reaching this count, the graph will be automatically reset and the content " &
        "is saved as  '*.xml' file at the SPECview folder.")
        '
        'lb_noise2
        '
        Me.lb_noise2.AutoSize = True
        Me.lb_noise2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_noise2.Location = New System.Drawing.Point(13, 20)
        Me.lb_noise2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_noise2.Name = "lb_noise2"
        Me.lb_noise2.Size = New System.Drawing.Size(69, 17)
        Me.lb_noise2.TabIndex = 3
        Me.lb_noise2.Text = "lb_noise2"
        Me.ToolTip1.SetToolTip(Me.lb_noise2, "Current measurement loop count")
        '
        'pgb_4
        '
        Me.pgb_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgb_4.BackColor = System.Drawing.Color.White
        Me.pgb_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pgb_4.Location = New System.Drawing.Point(1515, 966)
        Me.pgb_4.Margin = New System.Windows.Forms.Padding(4)
        Me.pgb_4.Name = "pgb_4"
        Me.pgb_4.ReadOnly = True
        Me.pgb_4.Size = New System.Drawing.Size(27, 22)
        Me.pgb_4.TabIndex = 43
        Me.pgb_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.pgb_4, "Data ready for plotting")
        '
        'pgb_3
        '
        Me.pgb_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgb_3.BackColor = System.Drawing.Color.White
        Me.pgb_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pgb_3.Location = New System.Drawing.Point(1485, 966)
        Me.pgb_3.Margin = New System.Windows.Forms.Padding(4)
        Me.pgb_3.Name = "pgb_3"
        Me.pgb_3.ReadOnly = True
        Me.pgb_3.Size = New System.Drawing.Size(27, 22)
        Me.pgb_3.TabIndex = 44
        Me.pgb_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.pgb_3, "Data processing started")
        '
        'pgb_2
        '
        Me.pgb_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgb_2.BackColor = System.Drawing.Color.White
        Me.pgb_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pgb_2.Location = New System.Drawing.Point(1456, 966)
        Me.pgb_2.Margin = New System.Windows.Forms.Padding(4)
        Me.pgb_2.Name = "pgb_2"
        Me.pgb_2.ReadOnly = True
        Me.pgb_2.Size = New System.Drawing.Size(27, 22)
        Me.pgb_2.TabIndex = 45
        Me.pgb_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.pgb_2, "Measurement started")
        '
        'pgb_1
        '
        Me.pgb_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgb_1.BackColor = System.Drawing.Color.White
        Me.pgb_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pgb_1.Location = New System.Drawing.Point(1427, 966)
        Me.pgb_1.Margin = New System.Windows.Forms.Padding(4)
        Me.pgb_1.Name = "pgb_1"
        Me.pgb_1.ReadOnly = True
        Me.pgb_1.Size = New System.Drawing.Size(27, 22)
        Me.pgb_1.TabIndex = 46
        Me.pgb_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.pgb_1, "Command received")
        '
        'tb_receive_bytes
        '
        Me.tb_receive_bytes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_receive_bytes.Enabled = False
        Me.tb_receive_bytes.Location = New System.Drawing.Point(1315, 966)
        Me.tb_receive_bytes.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_receive_bytes.Name = "tb_receive_bytes"
        Me.tb_receive_bytes.ReadOnly = True
        Me.tb_receive_bytes.Size = New System.Drawing.Size(103, 22)
        Me.tb_receive_bytes.TabIndex = 49
        Me.tb_receive_bytes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.tb_receive_bytes, "Bytes received")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 966)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(1545, 25)
        Me.StatusStrip1.TabIndex = 28
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(153, 20)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'Chart1
        '
        Me.Chart1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Chart1.BackHatchStyle = System.Windows.Forms.DataVisualization.Charting.ChartHatchStyle.LargeGrid
        Me.Chart1.BorderlineWidth = 15
        ChartArea1.AxisX.ScrollBar.BackColor = System.Drawing.Color.Black
        ChartArea1.AxisX.ScrollBar.IsPositionedInside = False
        ChartArea1.IsSameFontSizeForAllAxes = True
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.ContextMenuStrip = Me.right_click_graph
        Me.Chart1.Cursor = System.Windows.Forms.Cursors.Cross
        Legend1.BorderDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.NotSet
        Legend1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Legend1.IsTextAutoFit = False
        Legend1.Name = "Legend1"
        Legend1.Title = "Legend"
        Legend1.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(-1, 62)
        Me.Chart1.Margin = New System.Windows.Forms.Padding(4)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(1243, 896)
        Me.Chart1.TabIndex = 21
        Me.Chart1.Text = "Chart1"
        Title1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Title1.Name = "Title1"
        Title1.Text = "SPECview 7.1"
        Me.Chart1.Titles.Add(Title1)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_file, Me.ToolsToolStripMenuItem, Me.mbar_measurement, Me.mbar_settings, Me.mbar_diagram, Me.CalculationToolStripMenuItem, Me.ToolsToolStripMenuItem1, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1545, 28)
        Me.MenuStrip1.TabIndex = 31
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mbar_file
        '
        Me.mbar_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_print, Me.mbar_save, Me.ReadFileToolStripMenuItem})
        Me.mbar_file.Name = "mbar_file"
        Me.mbar_file.Size = New System.Drawing.Size(44, 24)
        Me.mbar_file.Text = "Fi&le"
        '
        'mbar_print
        '
        Me.mbar_print.Name = "mbar_print"
        Me.mbar_print.ShortcutKeyDisplayString = "Ctrl+P"
        Me.mbar_print.Size = New System.Drawing.Size(164, 26)
        Me.mbar_print.Text = "Print"
        '
        'mbar_save
        '
        Me.mbar_save.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_save_image, Me.mbar_save_text, Me.mbar_save_excel})
        Me.mbar_save.Name = "mbar_save"
        Me.mbar_save.ShortcutKeyDisplayString = ""
        Me.mbar_save.Size = New System.Drawing.Size(164, 26)
        Me.mbar_save.Text = "Save as"
        '
        'mbar_save_image
        '
        Me.mbar_save_image.Name = "mbar_save_image"
        Me.mbar_save_image.Size = New System.Drawing.Size(151, 26)
        Me.mbar_save_image.Text = "Image file"
        '
        'mbar_save_text
        '
        Me.mbar_save_text.Name = "mbar_save_text"
        Me.mbar_save_text.Size = New System.Drawing.Size(151, 26)
        Me.mbar_save_text.Text = "Text file"
        '
        'mbar_save_excel
        '
        Me.mbar_save_excel.Name = "mbar_save_excel"
        Me.mbar_save_excel.Size = New System.Drawing.Size(151, 26)
        Me.mbar_save_excel.Text = "Excel file"
        '
        'ReadFileToolStripMenuItem
        '
        Me.ReadFileToolStripMenuItem.Name = "ReadFileToolStripMenuItem"
        Me.ReadFileToolStripMenuItem.Size = New System.Drawing.Size(164, 26)
        Me.ReadFileToolStripMenuItem.Text = "Read File"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpectrometerToolStripMenuItem, Me.ChangeSpectrometerSettings, Me.BackupAndRestoreToolStripMenuItem, Me.SpectrometerSearchToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(111, 24)
        Me.ToolsToolStripMenuItem.Text = "Sp&ectrometer"
        '
        'SpectrometerToolStripMenuItem
        '
        Me.SpectrometerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_connect, Me.mbar_disconnect})
        Me.SpectrometerToolStripMenuItem.Name = "SpectrometerToolStripMenuItem"
        Me.SpectrometerToolStripMenuItem.Size = New System.Drawing.Size(228, 26)
        Me.SpectrometerToolStripMenuItem.Text = "Spectrometer"
        '
        'mbar_connect
        '
        Me.mbar_connect.Name = "mbar_connect"
        Me.mbar_connect.ShortcutKeyDisplayString = ""
        Me.mbar_connect.Size = New System.Drawing.Size(157, 26)
        Me.mbar_connect.Text = "Connect"
        '
        'mbar_disconnect
        '
        Me.mbar_disconnect.Name = "mbar_disconnect"
        Me.mbar_disconnect.ShortcutKeyDisplayString = ""
        Me.mbar_disconnect.Size = New System.Drawing.Size(157, 26)
        Me.mbar_disconnect.Text = "Disconnect"
        '
        'ChangeSpectrometerSettings
        '
        Me.ChangeSpectrometerSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_ShowProperties, Me.mbar_EditProperties})
        Me.ChangeSpectrometerSettings.Name = "ChangeSpectrometerSettings"
        Me.ChangeSpectrometerSettings.Size = New System.Drawing.Size(228, 26)
        Me.ChangeSpectrometerSettings.Text = "Spectrometer options"
        '
        'mbar_ShowProperties
        '
        Me.mbar_ShowProperties.Name = "mbar_ShowProperties"
        Me.mbar_ShowProperties.Size = New System.Drawing.Size(192, 26)
        Me.mbar_ShowProperties.Text = "Show properties"
        '
        'mbar_EditProperties
        '
        Me.mbar_EditProperties.Name = "mbar_EditProperties"
        Me.mbar_EditProperties.Size = New System.Drawing.Size(192, 26)
        Me.mbar_EditProperties.Text = "Edit properties"
        '
        'BackupAndRestoreToolStripMenuItem
        '
        Me.BackupAndRestoreToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupToolStripMenuItem, Me.RestoreToolStripMenuItem})
        Me.BackupAndRestoreToolStripMenuItem.Enabled = False
        Me.BackupAndRestoreToolStripMenuItem.Name = "BackupAndRestoreToolStripMenuItem"
        Me.BackupAndRestoreToolStripMenuItem.Size = New System.Drawing.Size(228, 26)
        Me.BackupAndRestoreToolStripMenuItem.Text = "Backup and restore"
        '
        'BackupToolStripMenuItem
        '
        Me.BackupToolStripMenuItem.Name = "BackupToolStripMenuItem"
        Me.BackupToolStripMenuItem.Size = New System.Drawing.Size(134, 26)
        Me.BackupToolStripMenuItem.Text = "Backup"
        '
        'RestoreToolStripMenuItem
        '
        Me.RestoreToolStripMenuItem.Name = "RestoreToolStripMenuItem"
        Me.RestoreToolStripMenuItem.Size = New System.Drawing.Size(134, 26)
        Me.RestoreToolStripMenuItem.Text = "Restore"
        '
        'SpectrometerSearchToolStripMenuItem
        '
        Me.SpectrometerSearchToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.USBToolStripMenuItem, Me.USBAndSerialToolStripMenuItem})
        Me.SpectrometerSearchToolStripMenuItem.Name = "SpectrometerSearchToolStripMenuItem"
        Me.SpectrometerSearchToolStripMenuItem.Size = New System.Drawing.Size(228, 26)
        Me.SpectrometerSearchToolStripMenuItem.Text = "Spectrometer search"
        '
        'USBToolStripMenuItem
        '
        Me.USBToolStripMenuItem.Checked = True
        Me.USBToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.USBToolStripMenuItem.Name = "USBToolStripMenuItem"
        Me.USBToolStripMenuItem.Size = New System.Drawing.Size(179, 26)
        Me.USBToolStripMenuItem.Text = "USB"
        '
        'USBAndSerialToolStripMenuItem
        '
        Me.USBAndSerialToolStripMenuItem.Name = "USBAndSerialToolStripMenuItem"
        Me.USBAndSerialToolStripMenuItem.Size = New System.Drawing.Size(179, 26)
        Me.USBAndSerialToolStripMenuItem.Text = "USB and serial"
        '
        'mbar_measurement
        '
        Me.mbar_measurement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_dark, Me.mbar_reference, Me.mbar_sample, Me.mbar_irradiance, Me.mbar_noise, Me.mbar_snr})
        Me.mbar_measurement.Name = "mbar_measurement"
        Me.mbar_measurement.Size = New System.Drawing.Size(111, 24)
        Me.mbar_measurement.Text = "&Measurement"
        '
        'mbar_dark
        '
        Me.mbar_dark.Enabled = False
        Me.mbar_dark.Image = CType(resources.GetObject("mbar_dark.Image"), System.Drawing.Image)
        Me.mbar_dark.Name = "mbar_dark"
        Me.mbar_dark.ShortcutKeyDisplayString = "F5"
        Me.mbar_dark.Size = New System.Drawing.Size(174, 26)
        Me.mbar_dark.Text = "Dark"
        '
        'mbar_reference
        '
        Me.mbar_reference.Enabled = False
        Me.mbar_reference.Image = CType(resources.GetObject("mbar_reference.Image"), System.Drawing.Image)
        Me.mbar_reference.Name = "mbar_reference"
        Me.mbar_reference.ShortcutKeyDisplayString = "F6"
        Me.mbar_reference.Size = New System.Drawing.Size(174, 26)
        Me.mbar_reference.Text = "Reference"
        '
        'mbar_sample
        '
        Me.mbar_sample.Enabled = False
        Me.mbar_sample.Image = CType(resources.GetObject("mbar_sample.Image"), System.Drawing.Image)
        Me.mbar_sample.Name = "mbar_sample"
        Me.mbar_sample.ShortcutKeyDisplayString = "F7"
        Me.mbar_sample.Size = New System.Drawing.Size(174, 26)
        Me.mbar_sample.Text = "Sample"
        '
        'mbar_irradiance
        '
        Me.mbar_irradiance.Enabled = False
        Me.mbar_irradiance.Image = CType(resources.GetObject("mbar_irradiance.Image"), System.Drawing.Image)
        Me.mbar_irradiance.Name = "mbar_irradiance"
        Me.mbar_irradiance.ShortcutKeyDisplayString = "F8"
        Me.mbar_irradiance.Size = New System.Drawing.Size(174, 26)
        Me.mbar_irradiance.Text = "Irradiance"
        '
        'mbar_noise
        '
        Me.mbar_noise.Enabled = False
        Me.mbar_noise.Image = CType(resources.GetObject("mbar_noise.Image"), System.Drawing.Image)
        Me.mbar_noise.Name = "mbar_noise"
        Me.mbar_noise.ShortcutKeyDisplayString = "F3"
        Me.mbar_noise.Size = New System.Drawing.Size(174, 26)
        Me.mbar_noise.Text = "Noise"
        '
        'mbar_snr
        '
        Me.mbar_snr.Enabled = False
        Me.mbar_snr.Image = CType(resources.GetObject("mbar_snr.Image"), System.Drawing.Image)
        Me.mbar_snr.Name = "mbar_snr"
        Me.mbar_snr.ShortcutKeyDisplayString = "F2"
        Me.mbar_snr.Size = New System.Drawing.Size(174, 26)
        Me.mbar_snr.Text = "SNR"
        '
        'mbar_settings
        '
        Me.mbar_settings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbar_curve_fit_settings, Me.tbar_data_transfer_settings, Me.mbar_performance_settings, Me.PeakDetectionToolStripMenuItem, Me.tbar_continuous_settings, Me.tbar_diff_settings, Me.SC30SettingsToolStripMenuItem, Me.tbar_cutoff_wavelength, Me.SC30TSettingsToolStripMenuItem, Me.SampleRawSignalToolStripMenuItem})
        Me.mbar_settings.Name = "mbar_settings"
        Me.mbar_settings.Size = New System.Drawing.Size(74, 24)
        Me.mbar_settings.Text = "Set&tings"
        '
        'tbar_curve_fit_settings
        '
        Me.tbar_curve_fit_settings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbar_lagrange_settings, Me.tbar_MOA_settings, Me.tbar_gdc_settings, Me.SavitzkyGolayToolStripMenuItem})
        Me.tbar_curve_fit_settings.Name = "tbar_curve_fit_settings"
        Me.tbar_curve_fit_settings.Size = New System.Drawing.Size(256, 26)
        Me.tbar_curve_fit_settings.Text = "Curve fit settings"
        '
        'tbar_lagrange_settings
        '
        Me.tbar_lagrange_settings.Name = "tbar_lagrange_settings"
        Me.tbar_lagrange_settings.Size = New System.Drawing.Size(181, 26)
        Me.tbar_lagrange_settings.Text = "Lagrange"
        '
        'tbar_MOA_settings
        '
        Me.tbar_MOA_settings.Name = "tbar_MOA_settings"
        Me.tbar_MOA_settings.Size = New System.Drawing.Size(181, 26)
        Me.tbar_MOA_settings.Text = "MOA"
        '
        'tbar_gdc_settings
        '
        Me.tbar_gdc_settings.Name = "tbar_gdc_settings"
        Me.tbar_gdc_settings.Size = New System.Drawing.Size(181, 26)
        Me.tbar_gdc_settings.Text = "GDC"
        '
        'SavitzkyGolayToolStripMenuItem
        '
        Me.SavitzkyGolayToolStripMenuItem.Name = "SavitzkyGolayToolStripMenuItem"
        Me.SavitzkyGolayToolStripMenuItem.Size = New System.Drawing.Size(181, 26)
        Me.SavitzkyGolayToolStripMenuItem.Text = "Savitzky-Golay"
        '
        'tbar_data_transfer_settings
        '
        Me.tbar_data_transfer_settings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbar_pooling_delay, Me.mbar_scan_delay})
        Me.tbar_data_transfer_settings.Name = "tbar_data_transfer_settings"
        Me.tbar_data_transfer_settings.Size = New System.Drawing.Size(256, 26)
        Me.tbar_data_transfer_settings.Text = "Data transfer settings"
        '
        'tbar_pooling_delay
        '
        Me.tbar_pooling_delay.Name = "tbar_pooling_delay"
        Me.tbar_pooling_delay.Size = New System.Drawing.Size(174, 26)
        Me.tbar_pooling_delay.Text = "Pooling delay"
        '
        'mbar_scan_delay
        '
        Me.mbar_scan_delay.Name = "mbar_scan_delay"
        Me.mbar_scan_delay.Size = New System.Drawing.Size(174, 26)
        Me.mbar_scan_delay.Text = "Scan delay"
        '
        'mbar_performance_settings
        '
        Me.mbar_performance_settings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_sensor_settings})
        Me.mbar_performance_settings.Name = "mbar_performance_settings"
        Me.mbar_performance_settings.Size = New System.Drawing.Size(256, 26)
        Me.mbar_performance_settings.Text = "Performance settings"
        '
        'mbar_sensor_settings
        '
        Me.mbar_sensor_settings.Name = "mbar_sensor_settings"
        Me.mbar_sensor_settings.Size = New System.Drawing.Size(183, 26)
        Me.mbar_sensor_settings.Text = "Sensor settings"
        '
        'PeakDetectionToolStripMenuItem
        '
        Me.PeakDetectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.peak_on, Me.peak_off, Me.SettingsToolStripMenuItem})
        Me.PeakDetectionToolStripMenuItem.Name = "PeakDetectionToolStripMenuItem"
        Me.PeakDetectionToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.PeakDetectionToolStripMenuItem.Text = "Peak detection"
        '
        'peak_on
        '
        Me.peak_on.Name = "peak_on"
        Me.peak_on.Size = New System.Drawing.Size(137, 26)
        Me.peak_on.Text = "On"
        '
        'peak_off
        '
        Me.peak_off.Checked = True
        Me.peak_off.CheckState = System.Windows.Forms.CheckState.Checked
        Me.peak_off.Name = "peak_off"
        Me.peak_off.Size = New System.Drawing.Size(137, 26)
        Me.peak_off.Text = "Off"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(137, 26)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'tbar_continuous_settings
        '
        Me.tbar_continuous_settings.Name = "tbar_continuous_settings"
        Me.tbar_continuous_settings.Size = New System.Drawing.Size(256, 26)
        Me.tbar_continuous_settings.Text = "Continuous mode settings"
        '
        'tbar_diff_settings
        '
        Me.tbar_diff_settings.Name = "tbar_diff_settings"
        Me.tbar_diff_settings.Size = New System.Drawing.Size(256, 26)
        Me.tbar_diff_settings.Text = "Differentiation settings"
        '
        'SC30SettingsToolStripMenuItem
        '
        Me.SC30SettingsToolStripMenuItem.Name = "SC30SettingsToolStripMenuItem"
        Me.SC30SettingsToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.SC30SettingsToolStripMenuItem.Text = "SC30 settings"
        '
        'tbar_cutoff_wavelength
        '
        Me.tbar_cutoff_wavelength.Enabled = False
        Me.tbar_cutoff_wavelength.Name = "tbar_cutoff_wavelength"
        Me.tbar_cutoff_wavelength.Size = New System.Drawing.Size(256, 26)
        Me.tbar_cutoff_wavelength.Text = "Cut-off wavelength"
        '
        'SC30TSettingsToolStripMenuItem
        '
        Me.SC30TSettingsToolStripMenuItem.Name = "SC30TSettingsToolStripMenuItem"
        Me.SC30TSettingsToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.SC30TSettingsToolStripMenuItem.Text = "SC30T settings"
        '
        'SampleRawSignalToolStripMenuItem
        '
        Me.SampleRawSignalToolStripMenuItem.CheckOnClick = True
        Me.SampleRawSignalToolStripMenuItem.Name = "SampleRawSignalToolStripMenuItem"
        Me.SampleRawSignalToolStripMenuItem.Size = New System.Drawing.Size(256, 26)
        Me.SampleRawSignalToolStripMenuItem.Text = "Sample Raw Signal"
        '
        'mbar_diagram
        '
        Me.mbar_diagram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AxesPropertiesToolStripMenuItem, Me.DataSeriesPropertiesToolStripMenuItem, Me.EditGraphTitleToolStripMenuItem, Me.XaxisToolStripMenuItem, Me.AutocolorModeToolStripMenuItem, Me.ClearToolStripMenuItem, Me.View2ToolStripMenuItem})
        Me.mbar_diagram.Name = "mbar_diagram"
        Me.mbar_diagram.Size = New System.Drawing.Size(79, 24)
        Me.mbar_diagram.Text = "D&iagram"
        '
        'AxesPropertiesToolStripMenuItem
        '
        Me.AxesPropertiesToolStripMenuItem.Name = "AxesPropertiesToolStripMenuItem"
        Me.AxesPropertiesToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.AxesPropertiesToolStripMenuItem.Text = "Axes properties"
        '
        'DataSeriesPropertiesToolStripMenuItem
        '
        Me.DataSeriesPropertiesToolStripMenuItem.Name = "DataSeriesPropertiesToolStripMenuItem"
        Me.DataSeriesPropertiesToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.DataSeriesPropertiesToolStripMenuItem.Text = "Data series properties"
        '
        'EditGraphTitleToolStripMenuItem
        '
        Me.EditGraphTitleToolStripMenuItem.Name = "EditGraphTitleToolStripMenuItem"
        Me.EditGraphTitleToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.EditGraphTitleToolStripMenuItem.Text = "Edit graph title"
        '
        'XaxisToolStripMenuItem
        '
        Me.XaxisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PixelToolStripMenuItem, Me.WavelengthToolStripMenuItem})
        Me.XaxisToolStripMenuItem.Name = "XaxisToolStripMenuItem"
        Me.XaxisToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.XaxisToolStripMenuItem.Text = "X-axis in"
        '
        'PixelToolStripMenuItem
        '
        Me.PixelToolStripMenuItem.Name = "PixelToolStripMenuItem"
        Me.PixelToolStripMenuItem.ShortcutKeyDisplayString = "Alt+P"
        Me.PixelToolStripMenuItem.Size = New System.Drawing.Size(214, 26)
        Me.PixelToolStripMenuItem.Text = "Pixel"
        '
        'WavelengthToolStripMenuItem
        '
        Me.WavelengthToolStripMenuItem.Name = "WavelengthToolStripMenuItem"
        Me.WavelengthToolStripMenuItem.ShortcutKeyDisplayString = "Alt+W"
        Me.WavelengthToolStripMenuItem.Size = New System.Drawing.Size(214, 26)
        Me.WavelengthToolStripMenuItem.Text = "Wavelength"
        '
        'AutocolorModeToolStripMenuItem
        '
        Me.AutocolorModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnToolStripMenuItem, Me.OffToolStripMenuItem})
        Me.AutocolorModeToolStripMenuItem.Name = "AutocolorModeToolStripMenuItem"
        Me.AutocolorModeToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.AutocolorModeToolStripMenuItem.Text = "Auto-color mode"
        '
        'OnToolStripMenuItem
        '
        Me.OnToolStripMenuItem.Checked = True
        Me.OnToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OnToolStripMenuItem.Name = "OnToolStripMenuItem"
        Me.OnToolStripMenuItem.Size = New System.Drawing.Size(105, 26)
        Me.OnToolStripMenuItem.Text = "On"
        '
        'OffToolStripMenuItem
        '
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(105, 26)
        Me.OffToolStripMenuItem.Text = "Off"
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_always, Me.mbar_all, Me.mbar_last, Me.mbar_selection})
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'mbar_always
        '
        Me.mbar_always.Name = "mbar_always"
        Me.mbar_always.ShortcutKeyDisplayString = "Alt+Q"
        Me.mbar_always.Size = New System.Drawing.Size(192, 26)
        Me.mbar_always.Text = "Always"
        '
        'mbar_all
        '
        Me.mbar_all.Name = "mbar_all"
        Me.mbar_all.ShortcutKeyDisplayString = "Alt+W"
        Me.mbar_all.Size = New System.Drawing.Size(192, 26)
        Me.mbar_all.Text = "All "
        '
        'mbar_last
        '
        Me.mbar_last.Name = "mbar_last"
        Me.mbar_last.ShortcutKeyDisplayString = "Alt+E"
        Me.mbar_last.Size = New System.Drawing.Size(192, 26)
        Me.mbar_last.Text = "Last"
        '
        'mbar_selection
        '
        Me.mbar_selection.Name = "mbar_selection"
        Me.mbar_selection.ShortcutKeyDisplayString = "Alt+R"
        Me.mbar_selection.Size = New System.Drawing.Size(192, 26)
        Me.mbar_selection.Text = "Selection"
        '
        'View2ToolStripMenuItem
        '
        Me.View2ToolStripMenuItem.CheckOnClick = True
        Me.View2ToolStripMenuItem.Name = "View2ToolStripMenuItem"
        Me.View2ToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.View2ToolStripMenuItem.Text = "View2"
        '
        'CalculationToolStripMenuItem
        '
        Me.CalculationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbar_gauss, Me.tbar_GDC})
        Me.CalculationToolStripMenuItem.Name = "CalculationToolStripMenuItem"
        Me.CalculationToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.CalculationToolStripMenuItem.Size = New System.Drawing.Size(95, 24)
        Me.CalculationToolStripMenuItem.Text = "&Calculation"
        '
        'tbar_gauss
        '
        Me.tbar_gauss.Name = "tbar_gauss"
        Me.tbar_gauss.ShortcutKeyDisplayString = "Ctrl+B"
        Me.tbar_gauss.Size = New System.Drawing.Size(191, 26)
        Me.tbar_gauss.Text = "Gauss fit"
        '
        'tbar_GDC
        '
        Me.tbar_GDC.Name = "tbar_GDC"
        Me.tbar_GDC.ShortcutKeyDisplayString = "Ctrl+L"
        Me.tbar_GDC.Size = New System.Drawing.Size(191, 26)
        Me.tbar_GDC.Text = "GDC"
        '
        'ToolsToolStripMenuItem1
        '
        Me.ToolsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbar_console, Me.mbar_datalog})
        Me.ToolsToolStripMenuItem1.Name = "ToolsToolStripMenuItem1"
        Me.ToolsToolStripMenuItem1.ShortcutKeyDisplayString = ""
        Me.ToolsToolStripMenuItem1.Size = New System.Drawing.Size(87, 24)
        Me.ToolsToolStripMenuItem1.Text = "Ad&vanced"
        '
        'tbar_console
        '
        Me.tbar_console.Name = "tbar_console"
        Me.tbar_console.ShortcutKeyDisplayString = "Ctrl+T"
        Me.tbar_console.Size = New System.Drawing.Size(217, 26)
        Me.tbar_console.Text = "Console"
        '
        'mbar_datalog
        '
        Me.mbar_datalog.Name = "mbar_datalog"
        Me.mbar_datalog.ShortcutKeyDisplayString = "Ctrl+D"
        Me.mbar_datalog.Size = New System.Drawing.Size(217, 26)
        Me.mbar_datalog.Text = "Data logger"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HotkeysToolStripMenuItem, Me.toolStripSeparator7, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HotkeysToolStripMenuItem
        '
        Me.HotkeysToolStripMenuItem.Name = "HotkeysToolStripMenuItem"
        Me.HotkeysToolStripMenuItem.Size = New System.Drawing.Size(134, 26)
        Me.HotkeysToolStripMenuItem.Text = "&Hotkeys"
        '
        'toolStripSeparator7
        '
        Me.toolStripSeparator7.Name = "toolStripSeparator7"
        Me.toolStripSeparator7.Size = New System.Drawing.Size(131, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(134, 26)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintToolStripButton, Me.toolStripSeparator, Me.HelpToolStripButton, Me.ToolStripSeparator6, Me.tbar_connect, Me.tbar_disconnect, Me.ToolStripSeparator1, Me.tbar_dark, Me.tbar_reference, Me.tbar_sample, Me.tbar_irradiance, Me.ToolStripSeparator5, Me.tbar_absorbance, Me.tbar_transmission, Me.ToolStripSeparator8, Me.tbar_snr, Me.tbar_sd, Me.ToolStripSeparator9, Me.tbar_temp_control, Me.ToolStripSeparator10, Me.tbar_axes_properties, Me.tbar_data_series_properties, Me.tbar_chart_title, Me.ToolStripSeparator11, Me.tbar_pix, Me.tbar_wavelength, Me.ToolStripSeparator12, Me.tbar_data_log, Me.ToolStripSeparator2, Me.tbar_1_diff, Me.tbar_2_diff, Me.SplitGraphToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(17, 30)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(591, 27)
        Me.ToolStrip1.TabIndex = 32
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.PrintToolStripButton.Text = "&Print"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 27)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_connect
        '
        Me.tbar_connect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_connect.Image = CType(resources.GetObject("tbar_connect.Image"), System.Drawing.Image)
        Me.tbar_connect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_connect.Name = "tbar_connect"
        Me.tbar_connect.Size = New System.Drawing.Size(24, 24)
        Me.tbar_connect.Text = "Connect spectrometer"
        '
        'tbar_disconnect
        '
        Me.tbar_disconnect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_disconnect.Image = CType(resources.GetObject("tbar_disconnect.Image"), System.Drawing.Image)
        Me.tbar_disconnect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_disconnect.Name = "tbar_disconnect"
        Me.tbar_disconnect.Size = New System.Drawing.Size(24, 24)
        Me.tbar_disconnect.Text = "Disconnect spectrometer"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_dark
        '
        Me.tbar_dark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_dark.Image = CType(resources.GetObject("tbar_dark.Image"), System.Drawing.Image)
        Me.tbar_dark.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_dark.Name = "tbar_dark"
        Me.tbar_dark.Size = New System.Drawing.Size(24, 24)
        Me.tbar_dark.Text = "Dark measurement"
        '
        'tbar_reference
        '
        Me.tbar_reference.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_reference.Image = CType(resources.GetObject("tbar_reference.Image"), System.Drawing.Image)
        Me.tbar_reference.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_reference.Name = "tbar_reference"
        Me.tbar_reference.Size = New System.Drawing.Size(24, 24)
        Me.tbar_reference.Text = "Reference measurement"
        '
        'tbar_sample
        '
        Me.tbar_sample.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_sample.Image = CType(resources.GetObject("tbar_sample.Image"), System.Drawing.Image)
        Me.tbar_sample.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_sample.Name = "tbar_sample"
        Me.tbar_sample.Size = New System.Drawing.Size(24, 24)
        Me.tbar_sample.Text = "Sample measurement"
        '
        'tbar_irradiance
        '
        Me.tbar_irradiance.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_irradiance.Enabled = False
        Me.tbar_irradiance.Image = CType(resources.GetObject("tbar_irradiance.Image"), System.Drawing.Image)
        Me.tbar_irradiance.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_irradiance.Name = "tbar_irradiance"
        Me.tbar_irradiance.Size = New System.Drawing.Size(24, 24)
        Me.tbar_irradiance.Text = "Irradiance measurement"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_absorbance
        '
        Me.tbar_absorbance.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_absorbance.Image = CType(resources.GetObject("tbar_absorbance.Image"), System.Drawing.Image)
        Me.tbar_absorbance.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_absorbance.Name = "tbar_absorbance"
        Me.tbar_absorbance.Size = New System.Drawing.Size(24, 24)
        Me.tbar_absorbance.Text = "Sample measuremnt in absorbance units"
        Me.tbar_absorbance.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tbar_transmission
        '
        Me.tbar_transmission.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_transmission.Image = CType(resources.GetObject("tbar_transmission.Image"), System.Drawing.Image)
        Me.tbar_transmission.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_transmission.Name = "tbar_transmission"
        Me.tbar_transmission.Size = New System.Drawing.Size(24, 24)
        Me.tbar_transmission.Text = "Sample measurement in transmission units"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_snr
        '
        Me.tbar_snr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_snr.Image = CType(resources.GetObject("tbar_snr.Image"), System.Drawing.Image)
        Me.tbar_snr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_snr.Name = "tbar_snr"
        Me.tbar_snr.Size = New System.Drawing.Size(24, 24)
        Me.tbar_snr.Text = "SNR measurement"
        '
        'tbar_sd
        '
        Me.tbar_sd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_sd.Image = CType(resources.GetObject("tbar_sd.Image"), System.Drawing.Image)
        Me.tbar_sd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_sd.Name = "tbar_sd"
        Me.tbar_sd.Size = New System.Drawing.Size(24, 24)
        Me.tbar_sd.Text = "Noise measurement"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_temp_control
        '
        Me.tbar_temp_control.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_temp_control.Image = CType(resources.GetObject("tbar_temp_control.Image"), System.Drawing.Image)
        Me.tbar_temp_control.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_temp_control.Name = "tbar_temp_control"
        Me.tbar_temp_control.Size = New System.Drawing.Size(24, 24)
        Me.tbar_temp_control.Text = "Detector temperature control"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_axes_properties
        '
        Me.tbar_axes_properties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_axes_properties.Image = CType(resources.GetObject("tbar_axes_properties.Image"), System.Drawing.Image)
        Me.tbar_axes_properties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_axes_properties.Name = "tbar_axes_properties"
        Me.tbar_axes_properties.Size = New System.Drawing.Size(24, 24)
        Me.tbar_axes_properties.Text = "Axes properties"
        Me.tbar_axes_properties.ToolTipText = "Edit axes properties (range, step and title) and switch on/off auto-color mode"
        '
        'tbar_data_series_properties
        '
        Me.tbar_data_series_properties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_data_series_properties.Image = CType(resources.GetObject("tbar_data_series_properties.Image"), System.Drawing.Image)
        Me.tbar_data_series_properties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_data_series_properties.Name = "tbar_data_series_properties"
        Me.tbar_data_series_properties.Size = New System.Drawing.Size(24, 24)
        Me.tbar_data_series_properties.Text = "ToolStripButton1"
        Me.tbar_data_series_properties.ToolTipText = "Data series properties"
        '
        'tbar_chart_title
        '
        Me.tbar_chart_title.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_chart_title.Image = CType(resources.GetObject("tbar_chart_title.Image"), System.Drawing.Image)
        Me.tbar_chart_title.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_chart_title.Name = "tbar_chart_title"
        Me.tbar_chart_title.Size = New System.Drawing.Size(24, 24)
        Me.tbar_chart_title.Text = "Edit chart title"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_pix
        '
        Me.tbar_pix.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_pix.Image = My.Resources.Resources.pix
        Me.tbar_pix.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_pix.Name = "tbar_pix"
        Me.tbar_pix.Size = New System.Drawing.Size(24, 24)
        Me.tbar_pix.Text = "X-axis in pixel"
        '
        'tbar_wavelength
        '
        Me.tbar_wavelength.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_wavelength.Image = My.Resources.Resources.lambda
        Me.tbar_wavelength.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_wavelength.Name = "tbar_wavelength"
        Me.tbar_wavelength.Size = New System.Drawing.Size(24, 24)
        Me.tbar_wavelength.Text = "X-axis in wavelength"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_data_log
        '
        Me.tbar_data_log.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_data_log.Image = CType(resources.GetObject("tbar_data_log.Image"), System.Drawing.Image)
        Me.tbar_data_log.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_data_log.Name = "tbar_data_log"
        Me.tbar_data_log.Size = New System.Drawing.Size(24, 24)
        Me.tbar_data_log.Text = "Show data logger"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'tbar_1_diff
        '
        Me.tbar_1_diff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_1_diff.Image = CType(resources.GetObject("tbar_1_diff.Image"), System.Drawing.Image)
        Me.tbar_1_diff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_1_diff.Name = "tbar_1_diff"
        Me.tbar_1_diff.Size = New System.Drawing.Size(24, 24)
        Me.tbar_1_diff.Text = "First  order differentiation"
        '
        'tbar_2_diff
        '
        Me.tbar_2_diff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbar_2_diff.Image = CType(resources.GetObject("tbar_2_diff.Image"), System.Drawing.Image)
        Me.tbar_2_diff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbar_2_diff.Name = "tbar_2_diff"
        Me.tbar_2_diff.Size = New System.Drawing.Size(24, 24)
        Me.tbar_2_diff.Text = "Second order differentiation"
        '
        'SplitGraphToolStripButton
        '
        Me.SplitGraphToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SplitGraphToolStripButton.Image = CType(resources.GetObject("SplitGraphToolStripButton.Image"), System.Drawing.Image)
        Me.SplitGraphToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitGraphToolStripButton.Name = "SplitGraphToolStripButton"
        Me.SplitGraphToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.SplitGraphToolStripButton.Text = "Split Graph"
        '
        'gb_dev_parameters_extended
        '
        Me.gb_dev_parameters_extended.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_dev_parameters_extended.AutoSize = True
        Me.gb_dev_parameters_extended.CausesValidation = False
        Me.gb_dev_parameters_extended.Controls.Add(Me.lb_analog_gain_display_uv)
        Me.gb_dev_parameters_extended.Controls.Add(Me.rb_none_master)
        Me.gb_dev_parameters_extended.Controls.Add(Me.rb_nir_master)
        Me.gb_dev_parameters_extended.Controls.Add(Me.rb_uv_vis_master)
        Me.gb_dev_parameters_extended.Controls.Add(Me.Label45)
        Me.gb_dev_parameters_extended.Controls.Add(Me.lb_heading_NIR)
        Me.gb_dev_parameters_extended.Controls.Add(Me.lb_analog_gain_display_nir)
        Me.gb_dev_parameters_extended.Controls.Add(Me.lb_heading_uv)
        Me.gb_dev_parameters_extended.Controls.Add(Me.lb_ms_nir)
        Me.gb_dev_parameters_extended.Controls.Add(Me.trb_analog_gain_nir)
        Me.gb_dev_parameters_extended.Controls.Add(Me.cb_digital_gain_nir)
        Me.gb_dev_parameters_extended.Controls.Add(Me.tb_average_scan_nir)
        Me.gb_dev_parameters_extended.Controls.Add(Me.tb_integration_time_nir)
        Me.gb_dev_parameters_extended.Controls.Add(Me.lb_ms_uv)
        Me.gb_dev_parameters_extended.Controls.Add(Me.trb_analog_gain_uv)
        Me.gb_dev_parameters_extended.Controls.Add(Me.cb_digital_gain_uv)
        Me.gb_dev_parameters_extended.Controls.Add(Me.tb_average_scan_uv)
        Me.gb_dev_parameters_extended.Controls.Add(Me.tb_integration_time_uv)
        Me.gb_dev_parameters_extended.Controls.Add(Me.Label30)
        Me.gb_dev_parameters_extended.Controls.Add(Me.Label31)
        Me.gb_dev_parameters_extended.Controls.Add(Me.Label32)
        Me.gb_dev_parameters_extended.Controls.Add(Me.Label33)
        Me.gb_dev_parameters_extended.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.gb_dev_parameters_extended.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_dev_parameters_extended.Location = New System.Drawing.Point(640, 172)
        Me.gb_dev_parameters_extended.Margin = New System.Windows.Forms.Padding(4)
        Me.gb_dev_parameters_extended.Name = "gb_dev_parameters_extended"
        Me.gb_dev_parameters_extended.Padding = New System.Windows.Forms.Padding(4)
        Me.gb_dev_parameters_extended.Size = New System.Drawing.Size(487, 232)
        Me.gb_dev_parameters_extended.TabIndex = 37
        Me.gb_dev_parameters_extended.TabStop = False
        Me.gb_dev_parameters_extended.Text = "Device parameters"
        Me.gb_dev_parameters_extended.Visible = False
        '
        'lb_analog_gain_display_uv
        '
        Me.lb_analog_gain_display_uv.AutoSize = True
        Me.lb_analog_gain_display_uv.Enabled = False
        Me.lb_analog_gain_display_uv.Location = New System.Drawing.Point(189, 182)
        Me.lb_analog_gain_display_uv.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_analog_gain_display_uv.Name = "lb_analog_gain_display_uv"
        Me.lb_analog_gain_display_uv.Size = New System.Drawing.Size(17, 17)
        Me.lb_analog_gain_display_uv.TabIndex = 5
        Me.lb_analog_gain_display_uv.Text = "1"
        '
        'rb_none_master
        '
        Me.rb_none_master.AutoSize = True
        Me.rb_none_master.Location = New System.Drawing.Point(252, 20)
        Me.rb_none_master.Margin = New System.Windows.Forms.Padding(4)
        Me.rb_none_master.Name = "rb_none_master"
        Me.rb_none_master.Size = New System.Drawing.Size(67, 21)
        Me.rb_none_master.TabIndex = 27
        Me.rb_none_master.Text = "None"
        Me.rb_none_master.UseVisualStyleBackColor = True
        '
        'rb_nir_master
        '
        Me.rb_nir_master.AutoSize = True
        Me.rb_nir_master.Location = New System.Drawing.Point(179, 20)
        Me.rb_nir_master.Margin = New System.Windows.Forms.Padding(4)
        Me.rb_nir_master.Name = "rb_nir_master"
        Me.rb_nir_master.Size = New System.Drawing.Size(55, 21)
        Me.rb_nir_master.TabIndex = 26
        Me.rb_nir_master.Text = "NIR"
        Me.rb_nir_master.UseVisualStyleBackColor = True
        '
        'rb_uv_vis_master
        '
        Me.rb_uv_vis_master.AutoSize = True
        Me.rb_uv_vis_master.Location = New System.Drawing.Point(77, 20)
        Me.rb_uv_vis_master.Margin = New System.Windows.Forms.Padding(4)
        Me.rb_uv_vis_master.Name = "rb_uv_vis_master"
        Me.rb_uv_vis_master.Size = New System.Drawing.Size(79, 21)
        Me.rb_uv_vis_master.TabIndex = 25
        Me.rb_uv_vis_master.Text = "UV/VIS"
        Me.rb_uv_vis_master.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(15, 22)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(51, 17)
        Me.Label45.TabIndex = 24
        Me.Label45.Text = "Master"
        '
        'lb_heading_NIR
        '
        Me.lb_heading_NIR.AutoSize = True
        Me.lb_heading_NIR.Location = New System.Drawing.Point(241, 48)
        Me.lb_heading_NIR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_heading_NIR.Name = "lb_heading_NIR"
        Me.lb_heading_NIR.Size = New System.Drawing.Size(34, 17)
        Me.lb_heading_NIR.TabIndex = 23
        Me.lb_heading_NIR.Text = "NIR"
        '
        'lb_analog_gain_display_nir
        '
        Me.lb_analog_gain_display_nir.AutoSize = True
        Me.lb_analog_gain_display_nir.Enabled = False
        Me.lb_analog_gain_display_nir.Location = New System.Drawing.Point(293, 182)
        Me.lb_analog_gain_display_nir.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_analog_gain_display_nir.Name = "lb_analog_gain_display_nir"
        Me.lb_analog_gain_display_nir.Size = New System.Drawing.Size(17, 17)
        Me.lb_analog_gain_display_nir.TabIndex = 21
        Me.lb_analog_gain_display_nir.Text = "1"
        '
        'lb_heading_uv
        '
        Me.lb_heading_uv.AutoSize = True
        Me.lb_heading_uv.Location = New System.Drawing.Point(124, 48)
        Me.lb_heading_uv.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_heading_uv.Name = "lb_heading_uv"
        Me.lb_heading_uv.Size = New System.Drawing.Size(58, 17)
        Me.lb_heading_uv.TabIndex = 20
        Me.lb_heading_uv.Text = "UV/VIS"
        '
        'lb_ms_nir
        '
        Me.lb_ms_nir.AutoSize = True
        Me.lb_ms_nir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ms_nir.Location = New System.Drawing.Point(295, 82)
        Me.lb_ms_nir.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_ms_nir.Name = "lb_ms_nir"
        Me.lb_ms_nir.Size = New System.Drawing.Size(26, 17)
        Me.lb_ms_nir.TabIndex = 19
        Me.lb_ms_nir.Text = "ms"
        '
        'trb_analog_gain_nir
        '
        Me.trb_analog_gain_nir.AutoSize = False
        Me.trb_analog_gain_nir.Enabled = False
        Me.trb_analog_gain_nir.LargeChange = 10
        Me.trb_analog_gain_nir.Location = New System.Drawing.Point(221, 180)
        Me.trb_analog_gain_nir.Margin = New System.Windows.Forms.Padding(4)
        Me.trb_analog_gain_nir.Maximum = 50
        Me.trb_analog_gain_nir.Minimum = 10
        Me.trb_analog_gain_nir.Name = "trb_analog_gain_nir"
        Me.trb_analog_gain_nir.Size = New System.Drawing.Size(76, 28)
        Me.trb_analog_gain_nir.TabIndex = 18
        Me.trb_analog_gain_nir.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trb_analog_gain_nir.Value = 10
        '
        'cb_digital_gain_nir
        '
        Me.cb_digital_gain_nir.Enabled = False
        Me.cb_digital_gain_nir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_digital_gain_nir.FormattingEnabled = True
        Me.cb_digital_gain_nir.Items.AddRange(New Object() {"High", "Low"})
        Me.cb_digital_gain_nir.Location = New System.Drawing.Point(228, 149)
        Me.cb_digital_gain_nir.Margin = New System.Windows.Forms.Padding(4)
        Me.cb_digital_gain_nir.Name = "cb_digital_gain_nir"
        Me.cb_digital_gain_nir.Size = New System.Drawing.Size(63, 25)
        Me.cb_digital_gain_nir.TabIndex = 17
        '
        'tb_average_scan_nir
        '
        Me.tb_average_scan_nir.Enabled = False
        Me.tb_average_scan_nir.Location = New System.Drawing.Point(228, 114)
        Me.tb_average_scan_nir.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_average_scan_nir.Name = "tb_average_scan_nir"
        Me.tb_average_scan_nir.Size = New System.Drawing.Size(63, 23)
        Me.tb_average_scan_nir.TabIndex = 16
        Me.tb_average_scan_nir.Text = "1"
        '
        'tb_integration_time_nir
        '
        Me.tb_integration_time_nir.Enabled = False
        Me.tb_integration_time_nir.Location = New System.Drawing.Point(228, 79)
        Me.tb_integration_time_nir.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_integration_time_nir.Name = "tb_integration_time_nir"
        Me.tb_integration_time_nir.Size = New System.Drawing.Size(63, 23)
        Me.tb_integration_time_nir.TabIndex = 15
        Me.tb_integration_time_nir.Text = "5"
        '
        'lb_ms_uv
        '
        Me.lb_ms_uv.AutoSize = True
        Me.lb_ms_uv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ms_uv.Location = New System.Drawing.Point(192, 82)
        Me.lb_ms_uv.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_ms_uv.Name = "lb_ms_uv"
        Me.lb_ms_uv.Size = New System.Drawing.Size(26, 17)
        Me.lb_ms_uv.TabIndex = 11
        Me.lb_ms_uv.Text = "ms"
        '
        'trb_analog_gain_uv
        '
        Me.trb_analog_gain_uv.AutoSize = False
        Me.trb_analog_gain_uv.Enabled = False
        Me.trb_analog_gain_uv.LargeChange = 10
        Me.trb_analog_gain_uv.Location = New System.Drawing.Point(119, 180)
        Me.trb_analog_gain_uv.Margin = New System.Windows.Forms.Padding(4)
        Me.trb_analog_gain_uv.Maximum = 50
        Me.trb_analog_gain_uv.Minimum = 10
        Me.trb_analog_gain_uv.Name = "trb_analog_gain_uv"
        Me.trb_analog_gain_uv.Size = New System.Drawing.Size(76, 28)
        Me.trb_analog_gain_uv.TabIndex = 8
        Me.trb_analog_gain_uv.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trb_analog_gain_uv.Value = 10
        '
        'cb_digital_gain_uv
        '
        Me.cb_digital_gain_uv.Enabled = False
        Me.cb_digital_gain_uv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_digital_gain_uv.FormattingEnabled = True
        Me.cb_digital_gain_uv.Items.AddRange(New Object() {"High", "Low"})
        Me.cb_digital_gain_uv.Location = New System.Drawing.Point(125, 149)
        Me.cb_digital_gain_uv.Margin = New System.Windows.Forms.Padding(4)
        Me.cb_digital_gain_uv.Name = "cb_digital_gain_uv"
        Me.cb_digital_gain_uv.Size = New System.Drawing.Size(63, 25)
        Me.cb_digital_gain_uv.TabIndex = 7
        '
        'tb_average_scan_uv
        '
        Me.tb_average_scan_uv.Enabled = False
        Me.tb_average_scan_uv.Location = New System.Drawing.Point(125, 114)
        Me.tb_average_scan_uv.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_average_scan_uv.Name = "tb_average_scan_uv"
        Me.tb_average_scan_uv.Size = New System.Drawing.Size(63, 23)
        Me.tb_average_scan_uv.TabIndex = 6
        Me.tb_average_scan_uv.Text = "1"
        '
        'tb_integration_time_uv
        '
        Me.tb_integration_time_uv.Enabled = False
        Me.tb_integration_time_uv.Location = New System.Drawing.Point(125, 79)
        Me.tb_integration_time_uv.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_integration_time_uv.Name = "tb_integration_time_uv"
        Me.tb_integration_time_uv.Size = New System.Drawing.Size(63, 23)
        Me.tb_integration_time_uv.TabIndex = 5
        Me.tb_integration_time_uv.Text = "5"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(15, 182)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(83, 17)
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "Analog gain"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(13, 149)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(78, 17)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "Digital gain"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(13, 116)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(95, 17)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Average scan"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(13, 82)
        Me.Label33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(105, 17)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Integration time"
        '
        'clb_curvefitting
        '
        Me.clb_curvefitting.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.clb_curvefitting.CheckOnClick = True
        Me.clb_curvefitting.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.clb_curvefitting.Enabled = False
        Me.clb_curvefitting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clb_curvefitting.FormattingEnabled = True
        Me.clb_curvefitting.Items.AddRange(New Object() {"Lagrange", "MOA", "SG", "SC30T", "SC30", "Spline fit"})
        Me.clb_curvefitting.Location = New System.Drawing.Point(16, 24)
        Me.clb_curvefitting.Margin = New System.Windows.Forms.Padding(4)
        Me.clb_curvefitting.Name = "clb_curvefitting"
        Me.clb_curvefitting.Size = New System.Drawing.Size(160, 72)
        Me.clb_curvefitting.TabIndex = 7
        '
        'gb_curve_fitting_common
        '
        Me.gb_curve_fitting_common.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_curve_fitting_common.AutoSize = True
        Me.gb_curve_fitting_common.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.gb_curve_fitting_common.CausesValidation = False
        Me.gb_curve_fitting_common.Controls.Add(Me.clb_curvefitting)
        Me.gb_curve_fitting_common.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.gb_curve_fitting_common.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_curve_fitting_common.Location = New System.Drawing.Point(1251, 688)
        Me.gb_curve_fitting_common.Margin = New System.Windows.Forms.Padding(4)
        Me.gb_curve_fitting_common.Name = "gb_curve_fitting_common"
        Me.gb_curve_fitting_common.Padding = New System.Windows.Forms.Padding(4)
        Me.gb_curve_fitting_common.Size = New System.Drawing.Size(279, 121)
        Me.gb_curve_fitting_common.TabIndex = 26
        Me.gb_curve_fitting_common.TabStop = False
        Me.gb_curve_fitting_common.Text = "Curve fitting"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 30)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 17)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Clear graph"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(13, 59)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 17)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Export graph"
        '
        'cb_clear_graph
        '
        Me.cb_clear_graph.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_clear_graph.Enabled = False
        Me.cb_clear_graph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_clear_graph.FormattingEnabled = True
        Me.cb_clear_graph.Items.AddRange(New Object() {"Always", "All", "Last", "Selection"})
        Me.cb_clear_graph.Location = New System.Drawing.Point(111, 26)
        Me.cb_clear_graph.Margin = New System.Windows.Forms.Padding(4)
        Me.cb_clear_graph.Name = "cb_clear_graph"
        Me.cb_clear_graph.Size = New System.Drawing.Size(120, 25)
        Me.cb_clear_graph.TabIndex = 3
        '
        'cb_export_graph
        '
        Me.cb_export_graph.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_export_graph.Enabled = False
        Me.cb_export_graph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_export_graph.FormattingEnabled = True
        Me.cb_export_graph.Items.AddRange(New Object() {"Excel file", "Image file", "Text file"})
        Me.cb_export_graph.Location = New System.Drawing.Point(111, 59)
        Me.cb_export_graph.Margin = New System.Windows.Forms.Padding(4)
        Me.cb_export_graph.Name = "cb_export_graph"
        Me.cb_export_graph.Size = New System.Drawing.Size(120, 25)
        Me.cb_export_graph.TabIndex = 4
        '
        'gb_graph_settings_common
        '
        Me.gb_graph_settings_common.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_graph_settings_common.AutoSize = True
        Me.gb_graph_settings_common.CausesValidation = False
        Me.gb_graph_settings_common.Controls.Add(Me.cb_export_graph)
        Me.gb_graph_settings_common.Controls.Add(Me.cb_clear_graph)
        Me.gb_graph_settings_common.Controls.Add(Me.Label7)
        Me.gb_graph_settings_common.Controls.Add(Me.Label6)
        Me.gb_graph_settings_common.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.gb_graph_settings_common.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_graph_settings_common.Location = New System.Drawing.Point(1251, 576)
        Me.gb_graph_settings_common.Margin = New System.Windows.Forms.Padding(4)
        Me.gb_graph_settings_common.Name = "gb_graph_settings_common"
        Me.gb_graph_settings_common.Padding = New System.Windows.Forms.Padding(4)
        Me.gb_graph_settings_common.Size = New System.Drawing.Size(279, 108)
        Me.gb_graph_settings_common.TabIndex = 25
        Me.gb_graph_settings_common.TabStop = False
        Me.gb_graph_settings_common.Text = "Graph settings"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 34)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Integration time"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 69)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Average scan"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 103)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Digital gain"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 138)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Analog gain"
        '
        'tb_integration_time
        '
        Me.tb_integration_time.Enabled = False
        Me.tb_integration_time.Location = New System.Drawing.Point(141, 31)
        Me.tb_integration_time.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_integration_time.Name = "tb_integration_time"
        Me.tb_integration_time.Size = New System.Drawing.Size(63, 23)
        Me.tb_integration_time.TabIndex = 5
        Me.tb_integration_time.Text = "10"
        '
        'tb_average_scan
        '
        Me.tb_average_scan.Enabled = False
        Me.tb_average_scan.Location = New System.Drawing.Point(141, 66)
        Me.tb_average_scan.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_average_scan.Name = "tb_average_scan"
        Me.tb_average_scan.Size = New System.Drawing.Size(63, 23)
        Me.tb_average_scan.TabIndex = 6
        Me.tb_average_scan.Text = "1"
        '
        'cb_digital_gain
        '
        Me.cb_digital_gain.Enabled = False
        Me.cb_digital_gain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_digital_gain.FormattingEnabled = True
        Me.cb_digital_gain.Items.AddRange(New Object() {"High", "Low"})
        Me.cb_digital_gain.Location = New System.Drawing.Point(141, 101)
        Me.cb_digital_gain.Margin = New System.Windows.Forms.Padding(4)
        Me.cb_digital_gain.Name = "cb_digital_gain"
        Me.cb_digital_gain.Size = New System.Drawing.Size(63, 25)
        Me.cb_digital_gain.TabIndex = 7
        '
        'trb_analog_gain
        '
        Me.trb_analog_gain.AutoSize = False
        Me.trb_analog_gain.Enabled = False
        Me.trb_analog_gain.LargeChange = 10
        Me.trb_analog_gain.Location = New System.Drawing.Point(136, 132)
        Me.trb_analog_gain.Margin = New System.Windows.Forms.Padding(4)
        Me.trb_analog_gain.Maximum = 50
        Me.trb_analog_gain.Minimum = 10
        Me.trb_analog_gain.Name = "trb_analog_gain"
        Me.trb_analog_gain.Size = New System.Drawing.Size(76, 28)
        Me.trb_analog_gain.TabIndex = 8
        Me.trb_analog_gain.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trb_analog_gain.Value = 10
        '
        'lb_analog_gain_display
        '
        Me.lb_analog_gain_display.AutoSize = True
        Me.lb_analog_gain_display.Enabled = False
        Me.lb_analog_gain_display.Location = New System.Drawing.Point(211, 134)
        Me.lb_analog_gain_display.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_analog_gain_display.Name = "lb_analog_gain_display"
        Me.lb_analog_gain_display.Size = New System.Drawing.Size(17, 17)
        Me.lb_analog_gain_display.TabIndex = 5
        Me.lb_analog_gain_display.Text = "1"
        '
        'lb_ms
        '
        Me.lb_ms.AutoSize = True
        Me.lb_ms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ms.Location = New System.Drawing.Point(212, 34)
        Me.lb_ms.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_ms.Name = "lb_ms"
        Me.lb_ms.Size = New System.Drawing.Size(26, 17)
        Me.lb_ms.TabIndex = 11
        Me.lb_ms.Text = "ms"
        '
        'gb_dev_parameters_common
        '
        Me.gb_dev_parameters_common.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_dev_parameters_common.AutoSize = True
        Me.gb_dev_parameters_common.CausesValidation = False
        Me.gb_dev_parameters_common.Controls.Add(Me.lb_ms)
        Me.gb_dev_parameters_common.Controls.Add(Me.lb_analog_gain_display)
        Me.gb_dev_parameters_common.Controls.Add(Me.trb_analog_gain)
        Me.gb_dev_parameters_common.Controls.Add(Me.cb_digital_gain)
        Me.gb_dev_parameters_common.Controls.Add(Me.tb_average_scan)
        Me.gb_dev_parameters_common.Controls.Add(Me.tb_integration_time)
        Me.gb_dev_parameters_common.Controls.Add(Me.Label4)
        Me.gb_dev_parameters_common.Controls.Add(Me.Label3)
        Me.gb_dev_parameters_common.Controls.Add(Me.Label2)
        Me.gb_dev_parameters_common.Controls.Add(Me.Label1)
        Me.gb_dev_parameters_common.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.gb_dev_parameters_common.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_dev_parameters_common.Location = New System.Drawing.Point(1251, 176)
        Me.gb_dev_parameters_common.Margin = New System.Windows.Forms.Padding(4)
        Me.gb_dev_parameters_common.Name = "gb_dev_parameters_common"
        Me.gb_dev_parameters_common.Padding = New System.Windows.Forms.Padding(4)
        Me.gb_dev_parameters_common.Size = New System.Drawing.Size(279, 184)
        Me.gb_dev_parameters_common.TabIndex = 24
        Me.gb_dev_parameters_common.TabStop = False
        Me.gb_dev_parameters_common.Text = "Device parameters"
        '
        'gb_continous_common
        '
        Me.gb_continous_common.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_continous_common.AutoSize = True
        Me.gb_continous_common.Controls.Add(Me.Label9)
        Me.gb_continous_common.Controls.Add(Me.tb_waittime)
        Me.gb_continous_common.Controls.Add(Me.Label8)
        Me.gb_continous_common.Controls.Add(Me.chb_continuous_mode)
        Me.gb_continous_common.Controls.Add(Me.Label5)
        Me.gb_continous_common.Controls.Add(Me.lb_refresh_status)
        Me.gb_continous_common.Controls.Add(Me.tb_refresh_count)
        Me.gb_continous_common.Controls.Add(Me.lb_Refresh_count)
        Me.gb_continous_common.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_continous_common.Location = New System.Drawing.Point(1251, 424)
        Me.gb_continous_common.Margin = New System.Windows.Forms.Padding(4)
        Me.gb_continous_common.Name = "gb_continous_common"
        Me.gb_continous_common.Padding = New System.Windows.Forms.Padding(4)
        Me.gb_continous_common.Size = New System.Drawing.Size(280, 151)
        Me.gb_continous_common.TabIndex = 42
        Me.gb_continous_common.TabStop = False
        Me.gb_continous_common.Text = "Continuous mode"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(212, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 17)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "ms"
        '
        'tb_waittime
        '
        Me.tb_waittime.Location = New System.Drawing.Point(141, 105)
        Me.tb_waittime.Name = "tb_waittime"
        Me.tb_waittime.Size = New System.Drawing.Size(65, 23)
        Me.tb_waittime.TabIndex = 25
        Me.tb_waittime.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 17)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Wait time"
        '
        'chb_continuous_mode
        '
        Me.chb_continuous_mode.AutoSize = True
        Me.chb_continuous_mode.Enabled = False
        Me.chb_continuous_mode.Location = New System.Drawing.Point(141, 17)
        Me.chb_continuous_mode.Margin = New System.Windows.Forms.Padding(4)
        Me.chb_continuous_mode.Name = "chb_continuous_mode"
        Me.chb_continuous_mode.Size = New System.Drawing.Size(75, 21)
        Me.chb_continuous_mode.TabIndex = 23
        Me.chb_continuous_mode.Text = "On/off"
        Me.chb_continuous_mode.UseVisualStyleBackColor = True
        '
        'lb_order1
        '
        Me.lb_order1.AutoSize = True
        Me.lb_order1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_order1.Location = New System.Drawing.Point(13, 66)
        Me.lb_order1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_order1.Name = "lb_order1"
        Me.lb_order1.Size = New System.Drawing.Size(69, 17)
        Me.lb_order1.TabIndex = 4
        Me.lb_order1.Text = "lb_order1"
        '
        'lb_order2
        '
        Me.lb_order2.AutoSize = True
        Me.lb_order2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_order2.Location = New System.Drawing.Point(13, 43)
        Me.lb_order2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_order2.Name = "lb_order2"
        Me.lb_order2.Size = New System.Drawing.Size(69, 17)
        Me.lb_order2.TabIndex = 5
        Me.lb_order2.Text = "lb_order2"
        '
        'lb_order3
        '
        Me.lb_order3.AutoSize = True
        Me.lb_order3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_order3.Location = New System.Drawing.Point(13, 90)
        Me.lb_order3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_order3.Name = "lb_order3"
        Me.lb_order3.Size = New System.Drawing.Size(69, 17)
        Me.lb_order3.TabIndex = 6
        Me.lb_order3.Text = "lb_order3"
        '
        'gb_noise_common
        '
        Me.gb_noise_common.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_noise_common.AutoSize = True
        Me.gb_noise_common.CausesValidation = False
        Me.gb_noise_common.Controls.Add(Me.lb_order3)
        Me.gb_noise_common.Controls.Add(Me.lb_order2)
        Me.gb_noise_common.Controls.Add(Me.lb_order1)
        Me.gb_noise_common.Controls.Add(Me.lb_noise2)
        Me.gb_noise_common.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.gb_noise_common.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_noise_common.Location = New System.Drawing.Point(1251, 812)
        Me.gb_noise_common.Margin = New System.Windows.Forms.Padding(4)
        Me.gb_noise_common.Name = "gb_noise_common"
        Me.gb_noise_common.Padding = New System.Windows.Forms.Padding(4)
        Me.gb_noise_common.Size = New System.Drawing.Size(279, 127)
        Me.gb_noise_common.TabIndex = 27
        Me.gb_noise_common.TabStop = False
        Me.gb_noise_common.Text = "Noise results"
        '
        'x_y_chart
        '
        Me.x_y_chart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.x_y_chart.Enabled = False
        Me.x_y_chart.Location = New System.Drawing.Point(1135, 966)
        Me.x_y_chart.Margin = New System.Windows.Forms.Padding(4)
        Me.x_y_chart.Name = "x_y_chart"
        Me.x_y_chart.ReadOnly = True
        Me.x_y_chart.Size = New System.Drawing.Size(171, 22)
        Me.x_y_chart.TabIndex = 12
        Me.x_y_chart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bgwrk_dark
        '
        Me.bgwrk_dark.WorkerSupportsCancellation = True
        '
        'zg1
        '
        Me.zg1.Location = New System.Drawing.Point(16, 68)
        Me.zg1.Margin = New System.Windows.Forms.Padding(5)
        Me.zg1.Name = "zg1"
        Me.zg1.ScrollGrace = 0R
        Me.zg1.ScrollMaxX = 0R
        Me.zg1.ScrollMaxY = 0R
        Me.zg1.ScrollMaxY2 = 0R
        Me.zg1.ScrollMinX = 0R
        Me.zg1.ScrollMinY = 0R
        Me.zg1.ScrollMinY2 = 0R
        Me.zg1.Size = New System.Drawing.Size(842, 480)
        Me.zg1.TabIndex = 47
        '
        'bgwrk_reference
        '
        Me.bgwrk_reference.WorkerSupportsCancellation = True
        '
        'bgwrk_sample
        '
        Me.bgwrk_sample.WorkerSupportsCancellation = True
        '
        'bgwrk_irradiance
        '
        Me.bgwrk_irradiance.WorkerSupportsCancellation = True
        '
        'tb_temperature_result
        '
        Me.tb_temperature_result.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_temperature_result.Enabled = False
        Me.tb_temperature_result.Location = New System.Drawing.Point(1047, 966)
        Me.tb_temperature_result.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_temperature_result.Name = "tb_temperature_result"
        Me.tb_temperature_result.ReadOnly = True
        Me.tb_temperature_result.Size = New System.Drawing.Size(80, 22)
        Me.tb_temperature_result.TabIndex = 48
        Me.tb_temperature_result.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pelredex_logo_gui
        '
        Me.pelredex_logo_gui.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pelredex_logo_gui.BackgroundImage = CType(resources.GetObject("pelredex_logo_gui.BackgroundImage"), System.Drawing.Image)
        Me.pelredex_logo_gui.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pelredex_logo_gui.Location = New System.Drawing.Point(1309, 30)
        Me.pelredex_logo_gui.Margin = New System.Windows.Forms.Padding(4)
        Me.pelredex_logo_gui.Name = "pelredex_logo_gui"
        Me.pelredex_logo_gui.Size = New System.Drawing.Size(212, 113)
        Me.pelredex_logo_gui.TabIndex = 29
        Me.pelredex_logo_gui.TabStop = False
        '
        'SC30T_A2Label
        '
        Me.SC30T_A2Label.AutoSize = True
        Me.SC30T_A2Label.Location = New System.Drawing.Point(17, 26)
        Me.SC30T_A2Label.Name = "SC30T_A2Label"
        Me.SC30T_A2Label.Size = New System.Drawing.Size(53, 17)
        Me.SC30T_A2Label.TabIndex = 50
        Me.SC30T_A2Label.Text = "Alpha²:"
        Me.SC30T_A2Label.Visible = False
        '
        'A2TextBox
        '
        Me.A2TextBox.Location = New System.Drawing.Point(75, 23)
        Me.A2TextBox.Name = "A2TextBox"
        Me.A2TextBox.Size = New System.Drawing.Size(75, 22)
        Me.A2TextBox.TabIndex = 51
        Me.A2TextBox.Visible = False
        '
        'SC30TGroupBox
        '
        Me.SC30TGroupBox.Controls.Add(Me.SC30T_A2Label)
        Me.SC30TGroupBox.Controls.Add(Me.A2TextBox)
        Me.SC30TGroupBox.Location = New System.Drawing.Point(908, 7)
        Me.SC30TGroupBox.Name = "SC30TGroupBox"
        Me.SC30TGroupBox.Size = New System.Drawing.Size(160, 50)
        Me.SC30TGroupBox.TabIndex = 52
        Me.SC30TGroupBox.TabStop = False
        Me.SC30TGroupBox.Text = "SC30T"
        Me.SC30TGroupBox.Visible = False
        '
        'gp_LED_BASkit
        '
        Me.gp_LED_BASkit.Controls.Add(Me.Labelms_blue)
        Me.gp_LED_BASkit.Controls.Add(Me.tb_integratTime_blue)
        Me.gp_LED_BASkit.Controls.Add(Me.LabelIntegrat_blue)
        Me.gp_LED_BASkit.Controls.Add(Me.BASkitCrossOverTB)
        Me.gp_LED_BASkit.Controls.Add(Me.Label10)
        Me.gp_LED_BASkit.Controls.Add(Me.baskit_ON_CheckBox)
        Me.gp_LED_BASkit.Controls.Add(Me.LEDLabel)
        Me.gp_LED_BASkit.Enabled = False
        Me.gp_LED_BASkit.Location = New System.Drawing.Point(1074, 7)
        Me.gp_LED_BASkit.Name = "gp_LED_BASkit"
        Me.gp_LED_BASkit.Size = New System.Drawing.Size(232, 136)
        Me.gp_LED_BASkit.TabIndex = 53
        Me.gp_LED_BASkit.TabStop = False
        Me.gp_LED_BASkit.Text = "BASKit"
        Me.gp_LED_BASkit.Visible = False
        '
        'Labelms_blue
        '
        Me.Labelms_blue.AutoSize = True
        Me.Labelms_blue.Enabled = False
        Me.Labelms_blue.Location = New System.Drawing.Point(79, 109)
        Me.Labelms_blue.Name = "Labelms_blue"
        Me.Labelms_blue.Size = New System.Drawing.Size(26, 17)
        Me.Labelms_blue.TabIndex = 10
        Me.Labelms_blue.Text = "ms"
        Me.Labelms_blue.Visible = False
        '
        'tb_integratTime_blue
        '
        Me.tb_integratTime_blue.Enabled = False
        Me.tb_integratTime_blue.Location = New System.Drawing.Point(10, 106)
        Me.tb_integratTime_blue.Name = "tb_integratTime_blue"
        Me.tb_integratTime_blue.Size = New System.Drawing.Size(63, 22)
        Me.tb_integratTime_blue.TabIndex = 9
        Me.tb_integratTime_blue.Text = "40"
        Me.tb_integratTime_blue.Visible = False
        '
        'LabelIntegrat_blue
        '
        Me.LabelIntegrat_blue.AutoSize = True
        Me.LabelIntegrat_blue.Enabled = False
        Me.LabelIntegrat_blue.Location = New System.Drawing.Point(7, 79)
        Me.LabelIntegrat_blue.Name = "LabelIntegrat_blue"
        Me.LabelIntegrat_blue.Size = New System.Drawing.Size(172, 17)
        Me.LabelIntegrat_blue.TabIndex = 8
        Me.LabelIntegrat_blue.Text = "Integration time-blue LED:"
        Me.LabelIntegrat_blue.Visible = False
        '
        'BASkitCrossOverTB
        '
        Me.BASkitCrossOverTB.Enabled = False
        Me.BASkitCrossOverTB.Location = New System.Drawing.Point(172, 50)
        Me.BASkitCrossOverTB.Margin = New System.Windows.Forms.Padding(0)
        Me.BASkitCrossOverTB.Name = "BASkitCrossOverTB"
        Me.BASkitCrossOverTB.Size = New System.Drawing.Size(43, 22)
        Me.BASkitCrossOverTB.TabIndex = 6
        Me.BASkitCrossOverTB.Text = "420"
        Me.BASkitCrossOverTB.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 53)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(154, 17)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Cross over wavel. [nm]:"
        Me.Label10.Visible = False
        '
        'baskit_ON_CheckBox
        '
        Me.baskit_ON_CheckBox.AutoSize = True
        Me.baskit_ON_CheckBox.Location = New System.Drawing.Point(19, 25)
        Me.baskit_ON_CheckBox.Name = "baskit_ON_CheckBox"
        Me.baskit_ON_CheckBox.Size = New System.Drawing.Size(51, 21)
        Me.baskit_ON_CheckBox.TabIndex = 4
        Me.baskit_ON_CheckBox.Text = "ON"
        Me.baskit_ON_CheckBox.UseVisualStyleBackColor = True
        Me.baskit_ON_CheckBox.Visible = False
        '
        'LEDLabel
        '
        Me.LEDLabel.AutoSize = True
        Me.LEDLabel.Location = New System.Drawing.Point(76, 26)
        Me.LEDLabel.Name = "LEDLabel"
        Me.LEDLabel.Size = New System.Drawing.Size(21, 17)
        Me.LEDLabel.TabIndex = 2
        Me.LEDLabel.Text = "->"
        Me.LEDLabel.Visible = False
        '
        'GUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(1545, 991)
        Me.Controls.Add(Me.gp_LED_BASkit)
        Me.Controls.Add(Me.SC30TGroupBox)
        Me.Controls.Add(Me.tb_receive_bytes)
        Me.Controls.Add(Me.tb_temperature_result)
        Me.Controls.Add(Me.zg1)
        Me.Controls.Add(Me.x_y_chart)
        Me.Controls.Add(Me.pgb_1)
        Me.Controls.Add(Me.pgb_2)
        Me.Controls.Add(Me.pgb_3)
        Me.Controls.Add(Me.pgb_4)
        Me.Controls.Add(Me.gb_dev_parameters_extended)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pelredex_logo_gui)
        Me.Controls.Add(Me.gb_noise_common)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.gb_dev_parameters_common)
        Me.Controls.Add(Me.gb_curve_fitting_common)
        Me.Controls.Add(Me.gb_graph_settings_common)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.gb_continous_common)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "GUI"
        Me.Text = "SPECview"
        Me.right_click_graph.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb_dev_parameters_extended.ResumeLayout(False)
        Me.gb_dev_parameters_extended.PerformLayout()
        CType(Me.trb_analog_gain_nir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trb_analog_gain_uv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_curve_fitting_common.ResumeLayout(False)
        Me.gb_graph_settings_common.ResumeLayout(False)
        Me.gb_graph_settings_common.PerformLayout()
        CType(Me.trb_analog_gain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_dev_parameters_common.ResumeLayout(False)
        Me.gb_dev_parameters_common.PerformLayout()
        Me.gb_continous_common.ResumeLayout(False)
        Me.gb_continous_common.PerformLayout()
        Me.gb_noise_common.ResumeLayout(False)
        Me.gb_noise_common.PerformLayout()
        CType(Me.pelredex_logo_gui, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SC30TGroupBox.ResumeLayout(False)
        Me.SC30TGroupBox.PerformLayout()
        Me.gp_LED_BASkit.ResumeLayout(False)
        Me.gp_LED_BASkit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
