Partial Class spectrometer_properties
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tb_pg_uv_vis = New System.Windows.Forms.TabPage()
        Me.gb_poly_fit_uv = New System.Windows.Forms.GroupBox()
        Me.lb_fit_4_uv = New System.Windows.Forms.Label()
        Me.lb_fit_3_uv = New System.Windows.Forms.Label()
        Me.lb_fit_2_uv = New System.Windows.Forms.Label()
        Me.lb_fit_1_uv = New System.Windows.Forms.Label()
        Me.lb_fit_0_uv = New System.Windows.Forms.Label()
        Me.tb_fit4_uv = New System.Windows.Forms.TextBox()
        Me.tb_fit3_uv = New System.Windows.Forms.TextBox()
        Me.tb_fit2_uv = New System.Windows.Forms.TextBox()
        Me.tb_fit1_uv = New System.Windows.Forms.TextBox()
        Me.tb_fit0_uv = New System.Windows.Forms.TextBox()
        Me.Bt_flash_fit_uv = New System.Windows.Forms.Button()
        Me.gb_ADC_uv = New System.Windows.Forms.GroupBox()
        Me.bt_adc_uv = New System.Windows.Forms.Button()
        Me.lb_offset_uv = New System.Windows.Forms.Label()
        Me.tb_adc_offset_uv = New System.Windows.Forms.TextBox()
        Me.cmb_adc_range_uv = New System.Windows.Forms.ComboBox()
        Me.lb_range_uv = New System.Windows.Forms.Label()
        Me.gb_temp_uv = New System.Windows.Forms.GroupBox()
        Me.cmb_temp_control_uv = New System.Windows.Forms.ComboBox()
        Me.lb_nom_temp_uv = New System.Windows.Forms.Label()
        Me.lb_control_uv = New System.Windows.Forms.Label()
        Me.tb_nom_temp_uv = New System.Windows.Forms.TextBox()
        Me.lb_i_uv = New System.Windows.Forms.Label()
        Me.tb_i_uv = New System.Windows.Forms.TextBox()
        Me.lb_p_uv = New System.Windows.Forms.Label()
        Me.tb_p_uv = New System.Windows.Forms.TextBox()
        Me.bt_temp_uv = New System.Windows.Forms.Button()
        Me.gb_sc30_uv = New System.Windows.Forms.GroupBox()
        Me.lb_sc30_flash_uv = New System.Windows.Forms.Label()
        Me.bt_Sc30_flash_uv = New System.Windows.Forms.Button()
        Me.gb_1kb_uv = New System.Windows.Forms.GroupBox()
        Me.bt_flash_1k_uv = New System.Windows.Forms.Button()
        Me.gb_1k_sc30_uv = New System.Windows.Forms.GroupBox()
        Me.lb_sc30_col_uv = New System.Windows.Forms.Label()
        Me.tb_sc30_col_width_uv = New System.Windows.Forms.TextBox()
        Me.lb_sc30_factor_uv = New System.Windows.Forms.Label()
        Me.tb_sc30_factor_uv = New System.Windows.Forms.TextBox()
        Me.lb_sc30_max_uv = New System.Windows.Forms.Label()
        Me.tb_Sc30_max_wav_uv = New System.Windows.Forms.TextBox()
        Me.lb_sc30_min_uv = New System.Windows.Forms.Label()
        Me.tb_Sc30_min_wav_uv = New System.Windows.Forms.TextBox()
        Me.gb_1k_x_axis_uv = New System.Windows.Forms.GroupBox()
        Me.cmb_x_axis_uv = New System.Windows.Forms.ComboBox()
        Me.lb_x_axis_in_uv = New System.Windows.Forms.Label()
        Me.lb_x_max_uv = New System.Windows.Forms.Label()
        Me.lb_x_min_uv = New System.Windows.Forms.Label()
        Me.tb_x_max_uv = New System.Windows.Forms.TextBox()
        Me.tb_x_min_uv = New System.Windows.Forms.TextBox()
        Me.gb_Def_pix_uv = New System.Windows.Forms.GroupBox()
        Me.lb_def_5_uv = New System.Windows.Forms.Label()
        Me.lb_def_4_uv = New System.Windows.Forms.Label()
        Me.lb_def_3_uv = New System.Windows.Forms.Label()
        Me.lb_def_2_uv = New System.Windows.Forms.Label()
        Me.lb_def_1_uv = New System.Windows.Forms.Label()
        Me.tb_def5_uv = New System.Windows.Forms.TextBox()
        Me.tb_def4_uv = New System.Windows.Forms.TextBox()
        Me.tb_def3_uv = New System.Windows.Forms.TextBox()
        Me.tb_def2_uv = New System.Windows.Forms.TextBox()
        Me.tb_def1_uv = New System.Windows.Forms.TextBox()
        Me.gb_type_uv = New System.Windows.Forms.GroupBox()
        Me.cmb_type_uv = New System.Windows.Forms.ComboBox()
        Me.gb_serial_uv = New System.Windows.Forms.GroupBox()
        Me.tb_serial_uv = New System.Windows.Forms.TextBox()
        Me.tab_spec_prop = New System.Windows.Forms.TabControl()
        Me.tb_pg_nir = New System.Windows.Forms.TabPage()
        Me.gb_poly_fit_nir = New System.Windows.Forms.GroupBox()
        Me.lb_fit_4_nir = New System.Windows.Forms.Label()
        Me.lb_fit_3_nir = New System.Windows.Forms.Label()
        Me.lb_fit_2_nir = New System.Windows.Forms.Label()
        Me.lb_fit_1_nir = New System.Windows.Forms.Label()
        Me.lb_fit_0_nir = New System.Windows.Forms.Label()
        Me.tb_fit4_nir = New System.Windows.Forms.TextBox()
        Me.tb_fit3_nir = New System.Windows.Forms.TextBox()
        Me.tb_fit2_nir = New System.Windows.Forms.TextBox()
        Me.tb_fit1_nir = New System.Windows.Forms.TextBox()
        Me.tb_fit0_nir = New System.Windows.Forms.TextBox()
        Me.Bt_flash_fit_nir = New System.Windows.Forms.Button()
        Me.gb_ADC_nir = New System.Windows.Forms.GroupBox()
        Me.bt_adc_nir = New System.Windows.Forms.Button()
        Me.lb_offset_nir = New System.Windows.Forms.Label()
        Me.tb_adc_offset_nir = New System.Windows.Forms.TextBox()
        Me.cmb_adc_range_nir = New System.Windows.Forms.ComboBox()
        Me.lb_range_nir = New System.Windows.Forms.Label()
        Me.gb_temp_nir = New System.Windows.Forms.GroupBox()
        Me.cmb_temp_control_nir = New System.Windows.Forms.ComboBox()
        Me.lb_nom_temp_nir = New System.Windows.Forms.Label()
        Me.lb_control_nir = New System.Windows.Forms.Label()
        Me.tb_nom_temp_nir = New System.Windows.Forms.TextBox()
        Me.lb_i_nir = New System.Windows.Forms.Label()
        Me.tb_i_nir = New System.Windows.Forms.TextBox()
        Me.lb_p_nir = New System.Windows.Forms.Label()
        Me.tb_p_nir = New System.Windows.Forms.TextBox()
        Me.bt_temp_nir = New System.Windows.Forms.Button()
        Me.gb_sc30_nir = New System.Windows.Forms.GroupBox()
        Me.lb_sc30_flash_nir = New System.Windows.Forms.Label()
        Me.bt_Sc30_flash_nir = New System.Windows.Forms.Button()
        Me.gb_1kb_nir = New System.Windows.Forms.GroupBox()
        Me.bt_flash_1k_nir = New System.Windows.Forms.Button()
        Me.gb_1k_sc30_nir = New System.Windows.Forms.GroupBox()
        Me.lb_sc30_col_nir = New System.Windows.Forms.Label()
        Me.tb_sc30_col_width_nir = New System.Windows.Forms.TextBox()
        Me.lb_sc30_factor_nir = New System.Windows.Forms.Label()
        Me.tb_sc30_factor_nir = New System.Windows.Forms.TextBox()
        Me.lb_sc30_max_nir = New System.Windows.Forms.Label()
        Me.tb_Sc30_max_wav_nir = New System.Windows.Forms.TextBox()
        Me.lb_sc30_min_nir = New System.Windows.Forms.Label()
        Me.tb_Sc30_min_wav_nir = New System.Windows.Forms.TextBox()
        Me.gb_1k_x_axis_nir = New System.Windows.Forms.GroupBox()
        Me.cmb_x_axis_nir = New System.Windows.Forms.ComboBox()
        Me.lb_x_axis_in_nir = New System.Windows.Forms.Label()
        Me.lb_x_max_nir = New System.Windows.Forms.Label()
        Me.lb_x_min_nir = New System.Windows.Forms.Label()
        Me.tb_x_max_nir = New System.Windows.Forms.TextBox()
        Me.tb_x_min_nir = New System.Windows.Forms.TextBox()
        Me.gb_Def_pix_nir = New System.Windows.Forms.GroupBox()
        Me.lb_def_5_nir = New System.Windows.Forms.Label()
        Me.lb_def_4_nir = New System.Windows.Forms.Label()
        Me.lb_def_3_nir = New System.Windows.Forms.Label()
        Me.lb_def_2_nir = New System.Windows.Forms.Label()
        Me.lb_def_1_nir = New System.Windows.Forms.Label()
        Me.tb_def5_nir = New System.Windows.Forms.TextBox()
        Me.tb_def4_nir = New System.Windows.Forms.TextBox()
        Me.tb_def3_nir = New System.Windows.Forms.TextBox()
        Me.tb_def2_nir = New System.Windows.Forms.TextBox()
        Me.tb_def1_nir = New System.Windows.Forms.TextBox()
        Me.gb_type_nir = New System.Windows.Forms.GroupBox()
        Me.cmb_type_nir = New System.Windows.Forms.ComboBox()
        Me.gb_serial_nir = New System.Windows.Forms.GroupBox()
        Me.tb_serial_nir = New System.Windows.Forms.TextBox()
        Me.bt_spec_prop = New System.Windows.Forms.Button()
        Me.tb_pg_uv_vis.SuspendLayout()
        Me.gb_poly_fit_uv.SuspendLayout()
        Me.gb_ADC_uv.SuspendLayout()
        Me.gb_temp_uv.SuspendLayout()
        Me.gb_sc30_uv.SuspendLayout()
        Me.gb_1kb_uv.SuspendLayout()
        Me.gb_1k_sc30_uv.SuspendLayout()
        Me.gb_1k_x_axis_uv.SuspendLayout()
        Me.gb_Def_pix_uv.SuspendLayout()
        Me.gb_type_uv.SuspendLayout()
        Me.gb_serial_uv.SuspendLayout()
        Me.tab_spec_prop.SuspendLayout()
        Me.tb_pg_nir.SuspendLayout()
        Me.gb_poly_fit_nir.SuspendLayout()
        Me.gb_ADC_nir.SuspendLayout()
        Me.gb_temp_nir.SuspendLayout()
        Me.gb_sc30_nir.SuspendLayout()
        Me.gb_1kb_nir.SuspendLayout()
        Me.gb_1k_sc30_nir.SuspendLayout()
        Me.gb_1k_x_axis_nir.SuspendLayout()
        Me.gb_Def_pix_nir.SuspendLayout()
        Me.gb_type_nir.SuspendLayout()
        Me.gb_serial_nir.SuspendLayout()
        Me.SuspendLayout()
        '
        'tb_pg_uv_vis
        '
        Me.tb_pg_uv_vis.Controls.Add(Me.gb_poly_fit_uv)
        Me.tb_pg_uv_vis.Controls.Add(Me.gb_ADC_uv)
        Me.tb_pg_uv_vis.Controls.Add(Me.gb_temp_uv)
        Me.tb_pg_uv_vis.Controls.Add(Me.gb_sc30_uv)
        Me.tb_pg_uv_vis.Controls.Add(Me.gb_1kb_uv)
        Me.tb_pg_uv_vis.Location = New System.Drawing.Point(4, 22)
        Me.tb_pg_uv_vis.Name = "tb_pg_uv_vis"
        Me.tb_pg_uv_vis.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_pg_uv_vis.Size = New System.Drawing.Size(582, 624)
        Me.tb_pg_uv_vis.TabIndex = 0
        Me.tb_pg_uv_vis.Text = "UV/VIS"
        Me.tb_pg_uv_vis.UseVisualStyleBackColor = True
        '
        'gb_poly_fit_uv
        '
        Me.gb_poly_fit_uv.Controls.Add(Me.lb_fit_4_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.lb_fit_3_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.lb_fit_2_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.lb_fit_1_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.lb_fit_0_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.tb_fit4_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.tb_fit3_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.tb_fit2_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.tb_fit1_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.tb_fit0_uv)
        Me.gb_poly_fit_uv.Controls.Add(Me.Bt_flash_fit_uv)
        Me.gb_poly_fit_uv.Location = New System.Drawing.Point(5, 256)
        Me.gb_poly_fit_uv.Name = "gb_poly_fit_uv"
        Me.gb_poly_fit_uv.Size = New System.Drawing.Size(569, 122)
        Me.gb_poly_fit_uv.TabIndex = 21
        Me.gb_poly_fit_uv.TabStop = False
        Me.gb_poly_fit_uv.Text = "Polynomial fit"
        '
        'lb_fit_4_uv
        '
        Me.lb_fit_4_uv.AutoSize = True
        Me.lb_fit_4_uv.Location = New System.Drawing.Point(500, 30)
        Me.lb_fit_4_uv.Name = "lb_fit_4_uv"
        Me.lb_fit_4_uv.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_4_uv.TabIndex = 23
        Me.lb_fit_4_uv.Text = "x^4"
        '
        'lb_fit_3_uv
        '
        Me.lb_fit_3_uv.AutoSize = True
        Me.lb_fit_3_uv.Location = New System.Drawing.Point(386, 30)
        Me.lb_fit_3_uv.Name = "lb_fit_3_uv"
        Me.lb_fit_3_uv.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_3_uv.TabIndex = 22
        Me.lb_fit_3_uv.Text = "x^3"
        '
        'lb_fit_2_uv
        '
        Me.lb_fit_2_uv.AutoSize = True
        Me.lb_fit_2_uv.Location = New System.Drawing.Point(272, 30)
        Me.lb_fit_2_uv.Name = "lb_fit_2_uv"
        Me.lb_fit_2_uv.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_2_uv.TabIndex = 21
        Me.lb_fit_2_uv.Text = "x^2"
        '
        'lb_fit_1_uv
        '
        Me.lb_fit_1_uv.AutoSize = True
        Me.lb_fit_1_uv.Location = New System.Drawing.Point(158, 30)
        Me.lb_fit_1_uv.Name = "lb_fit_1_uv"
        Me.lb_fit_1_uv.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_1_uv.TabIndex = 20
        Me.lb_fit_1_uv.Text = "x^1"
        '
        'lb_fit_0_uv
        '
        Me.lb_fit_0_uv.AutoSize = True
        Me.lb_fit_0_uv.Location = New System.Drawing.Point(44, 30)
        Me.lb_fit_0_uv.Name = "lb_fit_0_uv"
        Me.lb_fit_0_uv.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_0_uv.TabIndex = 15
        Me.lb_fit_0_uv.Text = "x^0"
        '
        'tb_fit4_uv
        '
        Me.tb_fit4_uv.Location = New System.Drawing.Point(462, 48)
        Me.tb_fit4_uv.Name = "tb_fit4_uv"
        Me.tb_fit4_uv.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit4_uv.TabIndex = 19
        '
        'tb_fit3_uv
        '
        Me.tb_fit3_uv.Location = New System.Drawing.Point(348, 48)
        Me.tb_fit3_uv.Name = "tb_fit3_uv"
        Me.tb_fit3_uv.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit3_uv.TabIndex = 18
        '
        'tb_fit2_uv
        '
        Me.tb_fit2_uv.Location = New System.Drawing.Point(234, 48)
        Me.tb_fit2_uv.Name = "tb_fit2_uv"
        Me.tb_fit2_uv.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit2_uv.TabIndex = 17
        '
        'tb_fit1_uv
        '
        Me.tb_fit1_uv.Location = New System.Drawing.Point(120, 48)
        Me.tb_fit1_uv.Name = "tb_fit1_uv"
        Me.tb_fit1_uv.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit1_uv.TabIndex = 16
        '
        'tb_fit0_uv
        '
        Me.tb_fit0_uv.Location = New System.Drawing.Point(6, 48)
        Me.tb_fit0_uv.Name = "tb_fit0_uv"
        Me.tb_fit0_uv.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit0_uv.TabIndex = 15
        '
        'Bt_flash_fit_uv
        '
        Me.Bt_flash_fit_uv.Location = New System.Drawing.Point(245, 90)
        Me.Bt_flash_fit_uv.Name = "Bt_flash_fit_uv"
        Me.Bt_flash_fit_uv.Size = New System.Drawing.Size(87, 22)
        Me.Bt_flash_fit_uv.TabIndex = 6
        Me.Bt_flash_fit_uv.Text = "Set fits"
        Me.Bt_flash_fit_uv.UseVisualStyleBackColor = True
        '
        'gb_ADC_uv
        '
        Me.gb_ADC_uv.Controls.Add(Me.bt_adc_uv)
        Me.gb_ADC_uv.Controls.Add(Me.lb_offset_uv)
        Me.gb_ADC_uv.Controls.Add(Me.tb_adc_offset_uv)
        Me.gb_ADC_uv.Controls.Add(Me.cmb_adc_range_uv)
        Me.gb_ADC_uv.Controls.Add(Me.lb_range_uv)
        Me.gb_ADC_uv.Location = New System.Drawing.Point(5, 387)
        Me.gb_ADC_uv.Name = "gb_ADC_uv"
        Me.gb_ADC_uv.Size = New System.Drawing.Size(281, 108)
        Me.gb_ADC_uv.TabIndex = 19
        Me.gb_ADC_uv.TabStop = False
        Me.gb_ADC_uv.Text = "Settings ADC"
        '
        'bt_adc_uv
        '
        Me.bt_adc_uv.Location = New System.Drawing.Point(102, 80)
        Me.bt_adc_uv.Name = "bt_adc_uv"
        Me.bt_adc_uv.Size = New System.Drawing.Size(87, 22)
        Me.bt_adc_uv.TabIndex = 24
        Me.bt_adc_uv.Text = "Set ADC"
        Me.bt_adc_uv.UseVisualStyleBackColor = True
        '
        'lb_offset_uv
        '
        Me.lb_offset_uv.AutoSize = True
        Me.lb_offset_uv.Location = New System.Drawing.Point(38, 25)
        Me.lb_offset_uv.Name = "lb_offset_uv"
        Me.lb_offset_uv.Size = New System.Drawing.Size(35, 13)
        Me.lb_offset_uv.TabIndex = 16
        Me.lb_offset_uv.Text = "Offset"
        '
        'tb_adc_offset_uv
        '
        Me.tb_adc_offset_uv.Location = New System.Drawing.Point(5, 41)
        Me.tb_adc_offset_uv.Name = "tb_adc_offset_uv"
        Me.tb_adc_offset_uv.Size = New System.Drawing.Size(100, 20)
        Me.tb_adc_offset_uv.TabIndex = 15
        '
        'cmb_adc_range_uv
        '
        Me.cmb_adc_range_uv.FormattingEnabled = True
        Me.cmb_adc_range_uv.Items.AddRange(New Object() {"2V", "4V"})
        Me.cmb_adc_range_uv.Location = New System.Drawing.Point(176, 40)
        Me.cmb_adc_range_uv.Name = "cmb_adc_range_uv"
        Me.cmb_adc_range_uv.Size = New System.Drawing.Size(100, 21)
        Me.cmb_adc_range_uv.TabIndex = 16
        '
        'lb_range_uv
        '
        Me.lb_range_uv.AutoSize = True
        Me.lb_range_uv.Location = New System.Drawing.Point(207, 25)
        Me.lb_range_uv.Name = "lb_range_uv"
        Me.lb_range_uv.Size = New System.Drawing.Size(39, 13)
        Me.lb_range_uv.TabIndex = 15
        Me.lb_range_uv.Text = "Range"
        '
        'gb_temp_uv
        '
        Me.gb_temp_uv.Controls.Add(Me.cmb_temp_control_uv)
        Me.gb_temp_uv.Controls.Add(Me.lb_nom_temp_uv)
        Me.gb_temp_uv.Controls.Add(Me.lb_control_uv)
        Me.gb_temp_uv.Controls.Add(Me.tb_nom_temp_uv)
        Me.gb_temp_uv.Controls.Add(Me.lb_i_uv)
        Me.gb_temp_uv.Controls.Add(Me.tb_i_uv)
        Me.gb_temp_uv.Controls.Add(Me.lb_p_uv)
        Me.gb_temp_uv.Controls.Add(Me.tb_p_uv)
        Me.gb_temp_uv.Controls.Add(Me.bt_temp_uv)
        Me.gb_temp_uv.Location = New System.Drawing.Point(5, 500)
        Me.gb_temp_uv.Name = "gb_temp_uv"
        Me.gb_temp_uv.Size = New System.Drawing.Size(569, 122)
        Me.gb_temp_uv.TabIndex = 25
        Me.gb_temp_uv.TabStop = False
        Me.gb_temp_uv.Text = "Temperature control"
        Me.gb_temp_uv.Visible = False
        '
        'cmb_temp_control_uv
        '
        Me.cmb_temp_control_uv.FormattingEnabled = True
        Me.cmb_temp_control_uv.Items.AddRange(New Object() {"Off", "On"})
        Me.cmb_temp_control_uv.Location = New System.Drawing.Point(441, 58)
        Me.cmb_temp_control_uv.Name = "cmb_temp_control_uv"
        Me.cmb_temp_control_uv.Size = New System.Drawing.Size(121, 21)
        Me.cmb_temp_control_uv.TabIndex = 26
        '
        'lb_nom_temp_uv
        '
        Me.lb_nom_temp_uv.AutoSize = True
        Me.lb_nom_temp_uv.Location = New System.Drawing.Point(314, 41)
        Me.lb_nom_temp_uv.Name = "lb_nom_temp_uv"
        Me.lb_nom_temp_uv.Size = New System.Drawing.Size(88, 13)
        Me.lb_nom_temp_uv.TabIndex = 17
        Me.lb_nom_temp_uv.Text = "Nominal value °C"
        '
        'lb_control_uv
        '
        Me.lb_control_uv.AutoSize = True
        Me.lb_control_uv.Location = New System.Drawing.Point(481, 41)
        Me.lb_control_uv.Name = "lb_control_uv"
        Me.lb_control_uv.Size = New System.Drawing.Size(40, 13)
        Me.lb_control_uv.TabIndex = 25
        Me.lb_control_uv.Text = "Control"
        '
        'tb_nom_temp_uv
        '
        Me.tb_nom_temp_uv.Location = New System.Drawing.Point(296, 59)
        Me.tb_nom_temp_uv.Name = "tb_nom_temp_uv"
        Me.tb_nom_temp_uv.Size = New System.Drawing.Size(121, 20)
        Me.tb_nom_temp_uv.TabIndex = 16
        '
        'lb_i_uv
        '
        Me.lb_i_uv.AutoSize = True
        Me.lb_i_uv.Location = New System.Drawing.Point(191, 41)
        Me.lb_i_uv.Name = "lb_i_uv"
        Me.lb_i_uv.Size = New System.Drawing.Size(40, 13)
        Me.lb_i_uv.TabIndex = 15
        Me.lb_i_uv.Text = "I-factor"
        '
        'tb_i_uv
        '
        Me.tb_i_uv.Location = New System.Drawing.Point(151, 59)
        Me.tb_i_uv.Name = "tb_i_uv"
        Me.tb_i_uv.Size = New System.Drawing.Size(121, 20)
        Me.tb_i_uv.TabIndex = 14
        '
        'lb_p_uv
        '
        Me.lb_p_uv.AutoSize = True
        Me.lb_p_uv.Location = New System.Drawing.Point(44, 41)
        Me.lb_p_uv.Name = "lb_p_uv"
        Me.lb_p_uv.Size = New System.Drawing.Size(44, 13)
        Me.lb_p_uv.TabIndex = 13
        Me.lb_p_uv.Text = "P-factor"
        '
        'tb_p_uv
        '
        Me.tb_p_uv.Location = New System.Drawing.Point(6, 59)
        Me.tb_p_uv.Name = "tb_p_uv"
        Me.tb_p_uv.Size = New System.Drawing.Size(121, 20)
        Me.tb_p_uv.TabIndex = 12
        '
        'bt_temp_uv
        '
        Me.bt_temp_uv.Location = New System.Drawing.Point(245, 90)
        Me.bt_temp_uv.Name = "bt_temp_uv"
        Me.bt_temp_uv.Size = New System.Drawing.Size(87, 22)
        Me.bt_temp_uv.TabIndex = 6
        Me.bt_temp_uv.Text = "Set control"
        Me.bt_temp_uv.UseVisualStyleBackColor = True
        '
        'gb_sc30_uv
        '
        Me.gb_sc30_uv.Controls.Add(Me.lb_sc30_flash_uv)
        Me.gb_sc30_uv.Controls.Add(Me.bt_Sc30_flash_uv)
        Me.gb_sc30_uv.Location = New System.Drawing.Point(292, 387)
        Me.gb_sc30_uv.Name = "gb_sc30_uv"
        Me.gb_sc30_uv.Size = New System.Drawing.Size(282, 108)
        Me.gb_sc30_uv.TabIndex = 23
        Me.gb_sc30_uv.TabStop = False
        Me.gb_sc30_uv.Text = "SC30 dataset"
        '
        'lb_sc30_flash_uv
        '
        Me.lb_sc30_flash_uv.AutoSize = True
        Me.lb_sc30_flash_uv.Location = New System.Drawing.Point(22, 80)
        Me.lb_sc30_flash_uv.Name = "lb_sc30_flash_uv"
        Me.lb_sc30_flash_uv.Size = New System.Drawing.Size(45, 13)
        Me.lb_sc30_flash_uv.TabIndex = 8
        Me.lb_sc30_flash_uv.Text = "Label24"
        '
        'bt_Sc30_flash_uv
        '
        Me.bt_Sc30_flash_uv.Location = New System.Drawing.Point(98, 43)
        Me.bt_Sc30_flash_uv.Name = "bt_Sc30_flash_uv"
        Me.bt_Sc30_flash_uv.Size = New System.Drawing.Size(87, 22)
        Me.bt_Sc30_flash_uv.TabIndex = 7
        Me.bt_Sc30_flash_uv.Text = "Flash"
        Me.bt_Sc30_flash_uv.UseVisualStyleBackColor = True
        '
        'gb_1kb_uv
        '
        Me.gb_1kb_uv.Controls.Add(Me.bt_flash_1k_uv)
        Me.gb_1kb_uv.Controls.Add(Me.gb_1k_sc30_uv)
        Me.gb_1kb_uv.Controls.Add(Me.gb_1k_x_axis_uv)
        Me.gb_1kb_uv.Controls.Add(Me.gb_Def_pix_uv)
        Me.gb_1kb_uv.Controls.Add(Me.gb_type_uv)
        Me.gb_1kb_uv.Controls.Add(Me.gb_serial_uv)
        Me.gb_1kb_uv.Location = New System.Drawing.Point(5, 7)
        Me.gb_1kb_uv.Name = "gb_1kb_uv"
        Me.gb_1kb_uv.Size = New System.Drawing.Size(569, 243)
        Me.gb_1kb_uv.TabIndex = 17
        Me.gb_1kb_uv.TabStop = False
        Me.gb_1kb_uv.Text = "1k Memory"
        '
        'bt_flash_1k_uv
        '
        Me.bt_flash_1k_uv.Location = New System.Drawing.Point(246, 211)
        Me.bt_flash_1k_uv.Name = "bt_flash_1k_uv"
        Me.bt_flash_1k_uv.Size = New System.Drawing.Size(87, 22)
        Me.bt_flash_1k_uv.TabIndex = 6
        Me.bt_flash_1k_uv.Text = "Flash"
        Me.bt_flash_1k_uv.UseVisualStyleBackColor = True
        '
        'gb_1k_sc30_uv
        '
        Me.gb_1k_sc30_uv.Controls.Add(Me.lb_sc30_col_uv)
        Me.gb_1k_sc30_uv.Controls.Add(Me.tb_sc30_col_width_uv)
        Me.gb_1k_sc30_uv.Controls.Add(Me.lb_sc30_factor_uv)
        Me.gb_1k_sc30_uv.Controls.Add(Me.tb_sc30_factor_uv)
        Me.gb_1k_sc30_uv.Controls.Add(Me.lb_sc30_max_uv)
        Me.gb_1k_sc30_uv.Controls.Add(Me.tb_Sc30_max_wav_uv)
        Me.gb_1k_sc30_uv.Controls.Add(Me.lb_sc30_min_uv)
        Me.gb_1k_sc30_uv.Controls.Add(Me.tb_Sc30_min_wav_uv)
        Me.gb_1k_sc30_uv.Location = New System.Drawing.Point(287, 94)
        Me.gb_1k_sc30_uv.Name = "gb_1k_sc30_uv"
        Me.gb_1k_sc30_uv.Size = New System.Drawing.Size(275, 108)
        Me.gb_1k_sc30_uv.TabIndex = 5
        Me.gb_1k_sc30_uv.TabStop = False
        Me.gb_1k_sc30_uv.Text = "SC30 settings"
        '
        'lb_sc30_col_uv
        '
        Me.lb_sc30_col_uv.AutoSize = True
        Me.lb_sc30_col_uv.Location = New System.Drawing.Point(171, 66)
        Me.lb_sc30_col_uv.Name = "lb_sc30_col_uv"
        Me.lb_sc30_col_uv.Size = New System.Drawing.Size(70, 13)
        Me.lb_sc30_col_uv.TabIndex = 22
        Me.lb_sc30_col_uv.Text = "Column width"
        '
        'tb_sc30_col_width_uv
        '
        Me.tb_sc30_col_width_uv.Location = New System.Drawing.Point(144, 82)
        Me.tb_sc30_col_width_uv.Name = "tb_sc30_col_width_uv"
        Me.tb_sc30_col_width_uv.Size = New System.Drawing.Size(125, 20)
        Me.tb_sc30_col_width_uv.TabIndex = 20
        '
        'lb_sc30_factor_uv
        '
        Me.lb_sc30_factor_uv.AutoSize = True
        Me.lb_sc30_factor_uv.Location = New System.Drawing.Point(38, 66)
        Me.lb_sc30_factor_uv.Name = "lb_sc30_factor_uv"
        Me.lb_sc30_factor_uv.Size = New System.Drawing.Size(37, 13)
        Me.lb_sc30_factor_uv.TabIndex = 21
        Me.lb_sc30_factor_uv.Text = "Factor"
        '
        'tb_sc30_factor_uv
        '
        Me.tb_sc30_factor_uv.Location = New System.Drawing.Point(6, 82)
        Me.tb_sc30_factor_uv.Name = "tb_sc30_factor_uv"
        Me.tb_sc30_factor_uv.Size = New System.Drawing.Size(125, 20)
        Me.tb_sc30_factor_uv.TabIndex = 19
        '
        'lb_sc30_max_uv
        '
        Me.lb_sc30_max_uv.AutoSize = True
        Me.lb_sc30_max_uv.Location = New System.Drawing.Point(162, 23)
        Me.lb_sc30_max_uv.Name = "lb_sc30_max_uv"
        Me.lb_sc30_max_uv.Size = New System.Drawing.Size(88, 13)
        Me.lb_sc30_max_uv.TabIndex = 18
        Me.lb_sc30_max_uv.Text = "Max. wavelength"
        '
        'tb_Sc30_max_wav_uv
        '
        Me.tb_Sc30_max_wav_uv.Location = New System.Drawing.Point(144, 39)
        Me.tb_Sc30_max_wav_uv.Name = "tb_Sc30_max_wav_uv"
        Me.tb_Sc30_max_wav_uv.Size = New System.Drawing.Size(125, 20)
        Me.tb_Sc30_max_wav_uv.TabIndex = 16
        '
        'lb_sc30_min_uv
        '
        Me.lb_sc30_min_uv.AutoSize = True
        Me.lb_sc30_min_uv.Location = New System.Drawing.Point(14, 23)
        Me.lb_sc30_min_uv.Name = "lb_sc30_min_uv"
        Me.lb_sc30_min_uv.Size = New System.Drawing.Size(85, 13)
        Me.lb_sc30_min_uv.TabIndex = 17
        Me.lb_sc30_min_uv.Text = "Min. wavelength"
        '
        'tb_Sc30_min_wav_uv
        '
        Me.tb_Sc30_min_wav_uv.Location = New System.Drawing.Point(6, 39)
        Me.tb_Sc30_min_wav_uv.Name = "tb_Sc30_min_wav_uv"
        Me.tb_Sc30_min_wav_uv.Size = New System.Drawing.Size(125, 20)
        Me.tb_Sc30_min_wav_uv.TabIndex = 15
        '
        'gb_1k_x_axis_uv
        '
        Me.gb_1k_x_axis_uv.Controls.Add(Me.cmb_x_axis_uv)
        Me.gb_1k_x_axis_uv.Controls.Add(Me.lb_x_axis_in_uv)
        Me.gb_1k_x_axis_uv.Controls.Add(Me.lb_x_max_uv)
        Me.gb_1k_x_axis_uv.Controls.Add(Me.lb_x_min_uv)
        Me.gb_1k_x_axis_uv.Controls.Add(Me.tb_x_max_uv)
        Me.gb_1k_x_axis_uv.Controls.Add(Me.tb_x_min_uv)
        Me.gb_1k_x_axis_uv.Location = New System.Drawing.Point(6, 94)
        Me.gb_1k_x_axis_uv.Name = "gb_1k_x_axis_uv"
        Me.gb_1k_x_axis_uv.Size = New System.Drawing.Size(275, 108)
        Me.gb_1k_x_axis_uv.TabIndex = 4
        Me.gb_1k_x_axis_uv.TabStop = False
        Me.gb_1k_x_axis_uv.Text = "X axis"
        '
        'cmb_x_axis_uv
        '
        Me.cmb_x_axis_uv.FormattingEnabled = True
        Me.cmb_x_axis_uv.Items.AddRange(New Object() {"Pixels", "Wavelength"})
        Me.cmb_x_axis_uv.Location = New System.Drawing.Point(83, 81)
        Me.cmb_x_axis_uv.Name = "cmb_x_axis_uv"
        Me.cmb_x_axis_uv.Size = New System.Drawing.Size(121, 21)
        Me.cmb_x_axis_uv.TabIndex = 14
        '
        'lb_x_axis_in_uv
        '
        Me.lb_x_axis_in_uv.AutoSize = True
        Me.lb_x_axis_in_uv.Location = New System.Drawing.Point(125, 66)
        Me.lb_x_axis_in_uv.Name = "lb_x_axis_in_uv"
        Me.lb_x_axis_in_uv.Size = New System.Drawing.Size(37, 13)
        Me.lb_x_axis_in_uv.TabIndex = 13
        Me.lb_x_axis_in_uv.Text = "Axis in"
        '
        'lb_x_max_uv
        '
        Me.lb_x_max_uv.AutoSize = True
        Me.lb_x_max_uv.Location = New System.Drawing.Point(164, 23)
        Me.lb_x_max_uv.Name = "lb_x_max_uv"
        Me.lb_x_max_uv.Size = New System.Drawing.Size(88, 13)
        Me.lb_x_max_uv.TabIndex = 12
        Me.lb_x_max_uv.Text = "Max. wavelength"
        '
        'lb_x_min_uv
        '
        Me.lb_x_min_uv.AutoSize = True
        Me.lb_x_min_uv.Location = New System.Drawing.Point(24, 23)
        Me.lb_x_min_uv.Name = "lb_x_min_uv"
        Me.lb_x_min_uv.Size = New System.Drawing.Size(85, 13)
        Me.lb_x_min_uv.TabIndex = 11
        Me.lb_x_min_uv.Text = "Min. wavelength"
        '
        'tb_x_max_uv
        '
        Me.tb_x_max_uv.Location = New System.Drawing.Point(148, 39)
        Me.tb_x_max_uv.Name = "tb_x_max_uv"
        Me.tb_x_max_uv.Size = New System.Drawing.Size(121, 20)
        Me.tb_x_max_uv.TabIndex = 2
        '
        'tb_x_min_uv
        '
        Me.tb_x_min_uv.Location = New System.Drawing.Point(6, 39)
        Me.tb_x_min_uv.Name = "tb_x_min_uv"
        Me.tb_x_min_uv.Size = New System.Drawing.Size(121, 20)
        Me.tb_x_min_uv.TabIndex = 1
        '
        'gb_Def_pix_uv
        '
        Me.gb_Def_pix_uv.Controls.Add(Me.lb_def_5_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.lb_def_4_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.lb_def_3_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.lb_def_2_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.lb_def_1_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.tb_def5_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.tb_def4_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.tb_def3_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.tb_def2_uv)
        Me.gb_Def_pix_uv.Controls.Add(Me.tb_def1_uv)
        Me.gb_Def_pix_uv.Location = New System.Drawing.Point(287, 19)
        Me.gb_Def_pix_uv.Name = "gb_Def_pix_uv"
        Me.gb_Def_pix_uv.Size = New System.Drawing.Size(275, 69)
        Me.gb_Def_pix_uv.TabIndex = 3
        Me.gb_Def_pix_uv.TabStop = False
        Me.gb_Def_pix_uv.Text = "Defective pixels"
        '
        'lb_def_5_uv
        '
        Me.lb_def_5_uv.AutoSize = True
        Me.lb_def_5_uv.Location = New System.Drawing.Point(239, 19)
        Me.lb_def_5_uv.Name = "lb_def_5_uv"
        Me.lb_def_5_uv.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_5_uv.TabIndex = 10
        Me.lb_def_5_uv.Text = "5"
        '
        'lb_def_4_uv
        '
        Me.lb_def_4_uv.AutoSize = True
        Me.lb_def_4_uv.Location = New System.Drawing.Point(185, 19)
        Me.lb_def_4_uv.Name = "lb_def_4_uv"
        Me.lb_def_4_uv.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_4_uv.TabIndex = 9
        Me.lb_def_4_uv.Text = "4"
        '
        'lb_def_3_uv
        '
        Me.lb_def_3_uv.AutoSize = True
        Me.lb_def_3_uv.Location = New System.Drawing.Point(131, 19)
        Me.lb_def_3_uv.Name = "lb_def_3_uv"
        Me.lb_def_3_uv.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_3_uv.TabIndex = 8
        Me.lb_def_3_uv.Text = "3"
        '
        'lb_def_2_uv
        '
        Me.lb_def_2_uv.AutoSize = True
        Me.lb_def_2_uv.Location = New System.Drawing.Point(73, 19)
        Me.lb_def_2_uv.Name = "lb_def_2_uv"
        Me.lb_def_2_uv.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_2_uv.TabIndex = 7
        Me.lb_def_2_uv.Text = "2"
        '
        'lb_def_1_uv
        '
        Me.lb_def_1_uv.AutoSize = True
        Me.lb_def_1_uv.Location = New System.Drawing.Point(19, 19)
        Me.lb_def_1_uv.Name = "lb_def_1_uv"
        Me.lb_def_1_uv.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_1_uv.TabIndex = 0
        Me.lb_def_1_uv.Text = "1"
        '
        'tb_def5_uv
        '
        Me.tb_def5_uv.Location = New System.Drawing.Point(226, 35)
        Me.tb_def5_uv.Name = "tb_def5_uv"
        Me.tb_def5_uv.Size = New System.Drawing.Size(43, 20)
        Me.tb_def5_uv.TabIndex = 6
        '
        'tb_def4_uv
        '
        Me.tb_def4_uv.Location = New System.Drawing.Point(171, 35)
        Me.tb_def4_uv.Name = "tb_def4_uv"
        Me.tb_def4_uv.Size = New System.Drawing.Size(43, 20)
        Me.tb_def4_uv.TabIndex = 5
        '
        'tb_def3_uv
        '
        Me.tb_def3_uv.Location = New System.Drawing.Point(116, 35)
        Me.tb_def3_uv.Name = "tb_def3_uv"
        Me.tb_def3_uv.Size = New System.Drawing.Size(43, 20)
        Me.tb_def3_uv.TabIndex = 4
        '
        'tb_def2_uv
        '
        Me.tb_def2_uv.Location = New System.Drawing.Point(61, 35)
        Me.tb_def2_uv.Name = "tb_def2_uv"
        Me.tb_def2_uv.Size = New System.Drawing.Size(43, 20)
        Me.tb_def2_uv.TabIndex = 3
        '
        'tb_def1_uv
        '
        Me.tb_def1_uv.Location = New System.Drawing.Point(6, 35)
        Me.tb_def1_uv.Name = "tb_def1_uv"
        Me.tb_def1_uv.Size = New System.Drawing.Size(43, 20)
        Me.tb_def1_uv.TabIndex = 2
        '
        'gb_type_uv
        '
        Me.gb_type_uv.Controls.Add(Me.cmb_type_uv)
        Me.gb_type_uv.Location = New System.Drawing.Point(147, 19)
        Me.gb_type_uv.Name = "gb_type_uv"
        Me.gb_type_uv.Size = New System.Drawing.Size(135, 69)
        Me.gb_type_uv.TabIndex = 2
        Me.gb_type_uv.TabStop = False
        Me.gb_type_uv.Text = "Type"
        '
        'cmb_type_uv
        '
        Me.cmb_type_uv.FormattingEnabled = True
        Me.cmb_type_uv.Items.AddRange(New Object() {"Flash lamp", "Light source", "Trigger"})
        Me.cmb_type_uv.Location = New System.Drawing.Point(6, 35)
        Me.cmb_type_uv.Name = "cmb_type_uv"
        Me.cmb_type_uv.Size = New System.Drawing.Size(123, 21)
        Me.cmb_type_uv.TabIndex = 15
        '
        'gb_serial_uv
        '
        Me.gb_serial_uv.Controls.Add(Me.tb_serial_uv)
        Me.gb_serial_uv.Location = New System.Drawing.Point(6, 19)
        Me.gb_serial_uv.Name = "gb_serial_uv"
        Me.gb_serial_uv.Size = New System.Drawing.Size(135, 69)
        Me.gb_serial_uv.TabIndex = 1
        Me.gb_serial_uv.TabStop = False
        Me.gb_serial_uv.Text = "Serial number"
        '
        'tb_serial_uv
        '
        Me.tb_serial_uv.Location = New System.Drawing.Point(6, 35)
        Me.tb_serial_uv.Name = "tb_serial_uv"
        Me.tb_serial_uv.ReadOnly = True
        Me.tb_serial_uv.Size = New System.Drawing.Size(123, 20)
        Me.tb_serial_uv.TabIndex = 0
        Me.tb_serial_uv.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tab_spec_prop
        '
        Me.tab_spec_prop.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tab_spec_prop.Controls.Add(Me.tb_pg_uv_vis)
        Me.tab_spec_prop.Controls.Add(Me.tb_pg_nir)
        Me.tab_spec_prop.Location = New System.Drawing.Point(0, 0)
        Me.tab_spec_prop.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_spec_prop.Name = "tab_spec_prop"
        Me.tab_spec_prop.SelectedIndex = 0
        Me.tab_spec_prop.Size = New System.Drawing.Size(590, 650)
        Me.tab_spec_prop.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tab_spec_prop.TabIndex = 1
        '
        'tb_pg_nir
        '
        Me.tb_pg_nir.Controls.Add(Me.gb_poly_fit_nir)
        Me.tb_pg_nir.Controls.Add(Me.gb_ADC_nir)
        Me.tb_pg_nir.Controls.Add(Me.gb_temp_nir)
        Me.tb_pg_nir.Controls.Add(Me.gb_sc30_nir)
        Me.tb_pg_nir.Controls.Add(Me.gb_1kb_nir)
        Me.tb_pg_nir.Location = New System.Drawing.Point(4, 22)
        Me.tb_pg_nir.Name = "tb_pg_nir"
        Me.tb_pg_nir.Size = New System.Drawing.Size(582, 624)
        Me.tb_pg_nir.TabIndex = 1
        Me.tb_pg_nir.Text = "NIR"
        Me.tb_pg_nir.UseVisualStyleBackColor = True
        '
        'gb_poly_fit_nir
        '
        Me.gb_poly_fit_nir.Controls.Add(Me.lb_fit_4_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.lb_fit_3_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.lb_fit_2_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.lb_fit_1_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.lb_fit_0_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.tb_fit4_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.tb_fit3_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.tb_fit2_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.tb_fit1_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.tb_fit0_nir)
        Me.gb_poly_fit_nir.Controls.Add(Me.Bt_flash_fit_nir)
        Me.gb_poly_fit_nir.Location = New System.Drawing.Point(5, 256)
        Me.gb_poly_fit_nir.Name = "gb_poly_fit_nir"
        Me.gb_poly_fit_nir.Size = New System.Drawing.Size(569, 122)
        Me.gb_poly_fit_nir.TabIndex = 29
        Me.gb_poly_fit_nir.TabStop = False
        Me.gb_poly_fit_nir.Text = "Polynomial fit"
        '
        'lb_fit_4_nir
        '
        Me.lb_fit_4_nir.AutoSize = True
        Me.lb_fit_4_nir.Location = New System.Drawing.Point(500, 30)
        Me.lb_fit_4_nir.Name = "lb_fit_4_nir"
        Me.lb_fit_4_nir.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_4_nir.TabIndex = 23
        Me.lb_fit_4_nir.Text = "x^4"
        '
        'lb_fit_3_nir
        '
        Me.lb_fit_3_nir.AutoSize = True
        Me.lb_fit_3_nir.Location = New System.Drawing.Point(386, 30)
        Me.lb_fit_3_nir.Name = "lb_fit_3_nir"
        Me.lb_fit_3_nir.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_3_nir.TabIndex = 22
        Me.lb_fit_3_nir.Text = "x^3"
        '
        'lb_fit_2_nir
        '
        Me.lb_fit_2_nir.AutoSize = True
        Me.lb_fit_2_nir.Location = New System.Drawing.Point(272, 30)
        Me.lb_fit_2_nir.Name = "lb_fit_2_nir"
        Me.lb_fit_2_nir.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_2_nir.TabIndex = 21
        Me.lb_fit_2_nir.Text = "x^2"
        '
        'lb_fit_1_nir
        '
        Me.lb_fit_1_nir.AutoSize = True
        Me.lb_fit_1_nir.Location = New System.Drawing.Point(158, 30)
        Me.lb_fit_1_nir.Name = "lb_fit_1_nir"
        Me.lb_fit_1_nir.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_1_nir.TabIndex = 20
        Me.lb_fit_1_nir.Text = "x^1"
        '
        'lb_fit_0_nir
        '
        Me.lb_fit_0_nir.AutoSize = True
        Me.lb_fit_0_nir.Location = New System.Drawing.Point(44, 30)
        Me.lb_fit_0_nir.Name = "lb_fit_0_nir"
        Me.lb_fit_0_nir.Size = New System.Drawing.Size(24, 13)
        Me.lb_fit_0_nir.TabIndex = 15
        Me.lb_fit_0_nir.Text = "x^0"
        '
        'tb_fit4_nir
        '
        Me.tb_fit4_nir.Location = New System.Drawing.Point(462, 48)
        Me.tb_fit4_nir.Name = "tb_fit4_nir"
        Me.tb_fit4_nir.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit4_nir.TabIndex = 19
        '
        'tb_fit3_nir
        '
        Me.tb_fit3_nir.Location = New System.Drawing.Point(348, 48)
        Me.tb_fit3_nir.Name = "tb_fit3_nir"
        Me.tb_fit3_nir.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit3_nir.TabIndex = 18
        '
        'tb_fit2_nir
        '
        Me.tb_fit2_nir.Location = New System.Drawing.Point(234, 48)
        Me.tb_fit2_nir.Name = "tb_fit2_nir"
        Me.tb_fit2_nir.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit2_nir.TabIndex = 17
        '
        'tb_fit1_nir
        '
        Me.tb_fit1_nir.Location = New System.Drawing.Point(120, 48)
        Me.tb_fit1_nir.Name = "tb_fit1_nir"
        Me.tb_fit1_nir.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit1_nir.TabIndex = 16
        '
        'tb_fit0_nir
        '
        Me.tb_fit0_nir.Location = New System.Drawing.Point(6, 48)
        Me.tb_fit0_nir.Name = "tb_fit0_nir"
        Me.tb_fit0_nir.Size = New System.Drawing.Size(100, 20)
        Me.tb_fit0_nir.TabIndex = 15
        '
        'Bt_flash_fit_nir
        '
        Me.Bt_flash_fit_nir.Location = New System.Drawing.Point(245, 90)
        Me.Bt_flash_fit_nir.Name = "Bt_flash_fit_nir"
        Me.Bt_flash_fit_nir.Size = New System.Drawing.Size(87, 22)
        Me.Bt_flash_fit_nir.TabIndex = 6
        Me.Bt_flash_fit_nir.Text = "Set fits"
        Me.Bt_flash_fit_nir.UseVisualStyleBackColor = True
        '
        'gb_ADC_nir
        '
        Me.gb_ADC_nir.Controls.Add(Me.bt_adc_nir)
        Me.gb_ADC_nir.Controls.Add(Me.lb_offset_nir)
        Me.gb_ADC_nir.Controls.Add(Me.tb_adc_offset_nir)
        Me.gb_ADC_nir.Controls.Add(Me.cmb_adc_range_nir)
        Me.gb_ADC_nir.Controls.Add(Me.lb_range_nir)
        Me.gb_ADC_nir.Location = New System.Drawing.Point(5, 387)
        Me.gb_ADC_nir.Name = "gb_ADC_nir"
        Me.gb_ADC_nir.Size = New System.Drawing.Size(281, 108)
        Me.gb_ADC_nir.TabIndex = 28
        Me.gb_ADC_nir.TabStop = False
        Me.gb_ADC_nir.Text = "Settings ADC"
        '
        'bt_adc_nir
        '
        Me.bt_adc_nir.Location = New System.Drawing.Point(102, 80)
        Me.bt_adc_nir.Name = "bt_adc_nir"
        Me.bt_adc_nir.Size = New System.Drawing.Size(87, 22)
        Me.bt_adc_nir.TabIndex = 24
        Me.bt_adc_nir.Text = "Set ADC"
        Me.bt_adc_nir.UseVisualStyleBackColor = True
        '
        'lb_offset_nir
        '
        Me.lb_offset_nir.AutoSize = True
        Me.lb_offset_nir.Location = New System.Drawing.Point(38, 25)
        Me.lb_offset_nir.Name = "lb_offset_nir"
        Me.lb_offset_nir.Size = New System.Drawing.Size(35, 13)
        Me.lb_offset_nir.TabIndex = 16
        Me.lb_offset_nir.Text = "Offset"
        '
        'tb_adc_offset_nir
        '
        Me.tb_adc_offset_nir.Location = New System.Drawing.Point(5, 41)
        Me.tb_adc_offset_nir.Name = "tb_adc_offset_nir"
        Me.tb_adc_offset_nir.Size = New System.Drawing.Size(100, 20)
        Me.tb_adc_offset_nir.TabIndex = 15
        '
        'cmb_adc_range_nir
        '
        Me.cmb_adc_range_nir.FormattingEnabled = True
        Me.cmb_adc_range_nir.Items.AddRange(New Object() {"2V", "4V"})
        Me.cmb_adc_range_nir.Location = New System.Drawing.Point(176, 40)
        Me.cmb_adc_range_nir.Name = "cmb_adc_range_nir"
        Me.cmb_adc_range_nir.Size = New System.Drawing.Size(100, 21)
        Me.cmb_adc_range_nir.TabIndex = 16
        '
        'lb_range_nir
        '
        Me.lb_range_nir.AutoSize = True
        Me.lb_range_nir.Location = New System.Drawing.Point(207, 25)
        Me.lb_range_nir.Name = "lb_range_nir"
        Me.lb_range_nir.Size = New System.Drawing.Size(39, 13)
        Me.lb_range_nir.TabIndex = 15
        Me.lb_range_nir.Text = "Range"
        '
        'gb_temp_nir
        '
        Me.gb_temp_nir.Controls.Add(Me.cmb_temp_control_nir)
        Me.gb_temp_nir.Controls.Add(Me.lb_nom_temp_nir)
        Me.gb_temp_nir.Controls.Add(Me.lb_control_nir)
        Me.gb_temp_nir.Controls.Add(Me.tb_nom_temp_nir)
        Me.gb_temp_nir.Controls.Add(Me.lb_i_nir)
        Me.gb_temp_nir.Controls.Add(Me.tb_i_nir)
        Me.gb_temp_nir.Controls.Add(Me.lb_p_nir)
        Me.gb_temp_nir.Controls.Add(Me.tb_p_nir)
        Me.gb_temp_nir.Controls.Add(Me.bt_temp_nir)
        Me.gb_temp_nir.Location = New System.Drawing.Point(5, 500)
        Me.gb_temp_nir.Name = "gb_temp_nir"
        Me.gb_temp_nir.Size = New System.Drawing.Size(569, 122)
        Me.gb_temp_nir.TabIndex = 31
        Me.gb_temp_nir.TabStop = False
        Me.gb_temp_nir.Text = "Temperature control"
        '
        'cmb_temp_control_nir
        '
        Me.cmb_temp_control_nir.FormattingEnabled = True
        Me.cmb_temp_control_nir.Items.AddRange(New Object() {"Off", "On"})
        Me.cmb_temp_control_nir.Location = New System.Drawing.Point(441, 58)
        Me.cmb_temp_control_nir.Name = "cmb_temp_control_nir"
        Me.cmb_temp_control_nir.Size = New System.Drawing.Size(121, 21)
        Me.cmb_temp_control_nir.TabIndex = 26
        '
        'lb_nom_temp_nir
        '
        Me.lb_nom_temp_nir.AutoSize = True
        Me.lb_nom_temp_nir.Location = New System.Drawing.Point(314, 41)
        Me.lb_nom_temp_nir.Name = "lb_nom_temp_nir"
        Me.lb_nom_temp_nir.Size = New System.Drawing.Size(88, 13)
        Me.lb_nom_temp_nir.TabIndex = 17
        Me.lb_nom_temp_nir.Text = "Nominal value °C"
        '
        'lb_control_nir
        '
        Me.lb_control_nir.AutoSize = True
        Me.lb_control_nir.Location = New System.Drawing.Point(481, 41)
        Me.lb_control_nir.Name = "lb_control_nir"
        Me.lb_control_nir.Size = New System.Drawing.Size(40, 13)
        Me.lb_control_nir.TabIndex = 25
        Me.lb_control_nir.Text = "Control"
        '
        'tb_nom_temp_nir
        '
        Me.tb_nom_temp_nir.Location = New System.Drawing.Point(296, 59)
        Me.tb_nom_temp_nir.Name = "tb_nom_temp_nir"
        Me.tb_nom_temp_nir.Size = New System.Drawing.Size(121, 20)
        Me.tb_nom_temp_nir.TabIndex = 16
        '
        'lb_i_nir
        '
        Me.lb_i_nir.AutoSize = True
        Me.lb_i_nir.Location = New System.Drawing.Point(191, 41)
        Me.lb_i_nir.Name = "lb_i_nir"
        Me.lb_i_nir.Size = New System.Drawing.Size(40, 13)
        Me.lb_i_nir.TabIndex = 15
        Me.lb_i_nir.Text = "I-factor"
        '
        'tb_i_nir
        '
        Me.tb_i_nir.Location = New System.Drawing.Point(151, 59)
        Me.tb_i_nir.Name = "tb_i_nir"
        Me.tb_i_nir.Size = New System.Drawing.Size(121, 20)
        Me.tb_i_nir.TabIndex = 14
        '
        'lb_p_nir
        '
        Me.lb_p_nir.AutoSize = True
        Me.lb_p_nir.Location = New System.Drawing.Point(44, 41)
        Me.lb_p_nir.Name = "lb_p_nir"
        Me.lb_p_nir.Size = New System.Drawing.Size(44, 13)
        Me.lb_p_nir.TabIndex = 13
        Me.lb_p_nir.Text = "P-factor"
        '
        'tb_p_nir
        '
        Me.tb_p_nir.Location = New System.Drawing.Point(6, 59)
        Me.tb_p_nir.Name = "tb_p_nir"
        Me.tb_p_nir.Size = New System.Drawing.Size(121, 20)
        Me.tb_p_nir.TabIndex = 12
        '
        'bt_temp_nir
        '
        Me.bt_temp_nir.Location = New System.Drawing.Point(245, 90)
        Me.bt_temp_nir.Name = "bt_temp_nir"
        Me.bt_temp_nir.Size = New System.Drawing.Size(87, 22)
        Me.bt_temp_nir.TabIndex = 6
        Me.bt_temp_nir.Text = "Set control"
        Me.bt_temp_nir.UseVisualStyleBackColor = True
        '
        'gb_sc30_nir
        '
        Me.gb_sc30_nir.Controls.Add(Me.lb_sc30_flash_nir)
        Me.gb_sc30_nir.Controls.Add(Me.bt_Sc30_flash_nir)
        Me.gb_sc30_nir.Location = New System.Drawing.Point(292, 387)
        Me.gb_sc30_nir.Name = "gb_sc30_nir"
        Me.gb_sc30_nir.Size = New System.Drawing.Size(282, 108)
        Me.gb_sc30_nir.TabIndex = 30
        Me.gb_sc30_nir.TabStop = False
        Me.gb_sc30_nir.Text = "SC30 dataset"
        '
        'lb_sc30_flash_nir
        '
        Me.lb_sc30_flash_nir.AutoSize = True
        Me.lb_sc30_flash_nir.Location = New System.Drawing.Point(22, 80)
        Me.lb_sc30_flash_nir.Name = "lb_sc30_flash_nir"
        Me.lb_sc30_flash_nir.Size = New System.Drawing.Size(45, 13)
        Me.lb_sc30_flash_nir.TabIndex = 8
        Me.lb_sc30_flash_nir.Text = "Label24"
        '
        'bt_Sc30_flash_nir
        '
        Me.bt_Sc30_flash_nir.Location = New System.Drawing.Point(98, 43)
        Me.bt_Sc30_flash_nir.Name = "bt_Sc30_flash_nir"
        Me.bt_Sc30_flash_nir.Size = New System.Drawing.Size(87, 22)
        Me.bt_Sc30_flash_nir.TabIndex = 7
        Me.bt_Sc30_flash_nir.Text = "Flash"
        Me.bt_Sc30_flash_nir.UseVisualStyleBackColor = True
        '
        'gb_1kb_nir
        '
        Me.gb_1kb_nir.Controls.Add(Me.bt_flash_1k_nir)
        Me.gb_1kb_nir.Controls.Add(Me.gb_1k_sc30_nir)
        Me.gb_1kb_nir.Controls.Add(Me.gb_1k_x_axis_nir)
        Me.gb_1kb_nir.Controls.Add(Me.gb_Def_pix_nir)
        Me.gb_1kb_nir.Controls.Add(Me.gb_type_nir)
        Me.gb_1kb_nir.Controls.Add(Me.gb_serial_nir)
        Me.gb_1kb_nir.Location = New System.Drawing.Point(5, 7)
        Me.gb_1kb_nir.Name = "gb_1kb_nir"
        Me.gb_1kb_nir.Size = New System.Drawing.Size(569, 243)
        Me.gb_1kb_nir.TabIndex = 27
        Me.gb_1kb_nir.TabStop = False
        Me.gb_1kb_nir.Text = "1k Memory"
        '
        'bt_flash_1k_nir
        '
        Me.bt_flash_1k_nir.Location = New System.Drawing.Point(246, 211)
        Me.bt_flash_1k_nir.Name = "bt_flash_1k_nir"
        Me.bt_flash_1k_nir.Size = New System.Drawing.Size(87, 22)
        Me.bt_flash_1k_nir.TabIndex = 6
        Me.bt_flash_1k_nir.Text = "Flash"
        Me.bt_flash_1k_nir.UseVisualStyleBackColor = True
        '
        'gb_1k_sc30_nir
        '
        Me.gb_1k_sc30_nir.Controls.Add(Me.lb_sc30_col_nir)
        Me.gb_1k_sc30_nir.Controls.Add(Me.tb_sc30_col_width_nir)
        Me.gb_1k_sc30_nir.Controls.Add(Me.lb_sc30_factor_nir)
        Me.gb_1k_sc30_nir.Controls.Add(Me.tb_sc30_factor_nir)
        Me.gb_1k_sc30_nir.Controls.Add(Me.lb_sc30_max_nir)
        Me.gb_1k_sc30_nir.Controls.Add(Me.tb_Sc30_max_wav_nir)
        Me.gb_1k_sc30_nir.Controls.Add(Me.lb_sc30_min_nir)
        Me.gb_1k_sc30_nir.Controls.Add(Me.tb_Sc30_min_wav_nir)
        Me.gb_1k_sc30_nir.Location = New System.Drawing.Point(287, 94)
        Me.gb_1k_sc30_nir.Name = "gb_1k_sc30_nir"
        Me.gb_1k_sc30_nir.Size = New System.Drawing.Size(275, 108)
        Me.gb_1k_sc30_nir.TabIndex = 5
        Me.gb_1k_sc30_nir.TabStop = False
        Me.gb_1k_sc30_nir.Text = "SC30 settings"
        '
        'lb_sc30_col_nir
        '
        Me.lb_sc30_col_nir.AutoSize = True
        Me.lb_sc30_col_nir.Location = New System.Drawing.Point(171, 66)
        Me.lb_sc30_col_nir.Name = "lb_sc30_col_nir"
        Me.lb_sc30_col_nir.Size = New System.Drawing.Size(70, 13)
        Me.lb_sc30_col_nir.TabIndex = 22
        Me.lb_sc30_col_nir.Text = "Column width"
        '
        'tb_sc30_col_width_nir
        '
        Me.tb_sc30_col_width_nir.Location = New System.Drawing.Point(144, 82)
        Me.tb_sc30_col_width_nir.Name = "tb_sc30_col_width_nir"
        Me.tb_sc30_col_width_nir.Size = New System.Drawing.Size(125, 20)
        Me.tb_sc30_col_width_nir.TabIndex = 20
        '
        'lb_sc30_factor_nir
        '
        Me.lb_sc30_factor_nir.AutoSize = True
        Me.lb_sc30_factor_nir.Location = New System.Drawing.Point(38, 66)
        Me.lb_sc30_factor_nir.Name = "lb_sc30_factor_nir"
        Me.lb_sc30_factor_nir.Size = New System.Drawing.Size(37, 13)
        Me.lb_sc30_factor_nir.TabIndex = 21
        Me.lb_sc30_factor_nir.Text = "Factor"
        '
        'tb_sc30_factor_nir
        '
        Me.tb_sc30_factor_nir.Location = New System.Drawing.Point(6, 82)
        Me.tb_sc30_factor_nir.Name = "tb_sc30_factor_nir"
        Me.tb_sc30_factor_nir.Size = New System.Drawing.Size(125, 20)
        Me.tb_sc30_factor_nir.TabIndex = 19
        '
        'lb_sc30_max_nir
        '
        Me.lb_sc30_max_nir.AutoSize = True
        Me.lb_sc30_max_nir.Location = New System.Drawing.Point(162, 23)
        Me.lb_sc30_max_nir.Name = "lb_sc30_max_nir"
        Me.lb_sc30_max_nir.Size = New System.Drawing.Size(88, 13)
        Me.lb_sc30_max_nir.TabIndex = 18
        Me.lb_sc30_max_nir.Text = "Max. wavelength"
        '
        'tb_Sc30_max_wav_nir
        '
        Me.tb_Sc30_max_wav_nir.Location = New System.Drawing.Point(144, 39)
        Me.tb_Sc30_max_wav_nir.Name = "tb_Sc30_max_wav_nir"
        Me.tb_Sc30_max_wav_nir.Size = New System.Drawing.Size(125, 20)
        Me.tb_Sc30_max_wav_nir.TabIndex = 16
        '
        'lb_sc30_min_nir
        '
        Me.lb_sc30_min_nir.AutoSize = True
        Me.lb_sc30_min_nir.Location = New System.Drawing.Point(14, 23)
        Me.lb_sc30_min_nir.Name = "lb_sc30_min_nir"
        Me.lb_sc30_min_nir.Size = New System.Drawing.Size(85, 13)
        Me.lb_sc30_min_nir.TabIndex = 17
        Me.lb_sc30_min_nir.Text = "Min. wavelength"
        '
        'tb_Sc30_min_wav_nir
        '
        Me.tb_Sc30_min_wav_nir.Location = New System.Drawing.Point(6, 39)
        Me.tb_Sc30_min_wav_nir.Name = "tb_Sc30_min_wav_nir"
        Me.tb_Sc30_min_wav_nir.Size = New System.Drawing.Size(125, 20)
        Me.tb_Sc30_min_wav_nir.TabIndex = 15
        '
        'gb_1k_x_axis_nir
        '
        Me.gb_1k_x_axis_nir.Controls.Add(Me.cmb_x_axis_nir)
        Me.gb_1k_x_axis_nir.Controls.Add(Me.lb_x_axis_in_nir)
        Me.gb_1k_x_axis_nir.Controls.Add(Me.lb_x_max_nir)
        Me.gb_1k_x_axis_nir.Controls.Add(Me.lb_x_min_nir)
        Me.gb_1k_x_axis_nir.Controls.Add(Me.tb_x_max_nir)
        Me.gb_1k_x_axis_nir.Controls.Add(Me.tb_x_min_nir)
        Me.gb_1k_x_axis_nir.Location = New System.Drawing.Point(6, 94)
        Me.gb_1k_x_axis_nir.Name = "gb_1k_x_axis_nir"
        Me.gb_1k_x_axis_nir.Size = New System.Drawing.Size(275, 108)
        Me.gb_1k_x_axis_nir.TabIndex = 4
        Me.gb_1k_x_axis_nir.TabStop = False
        Me.gb_1k_x_axis_nir.Text = "X axis"
        '
        'cmb_x_axis_nir
        '
        Me.cmb_x_axis_nir.FormattingEnabled = True
        Me.cmb_x_axis_nir.Items.AddRange(New Object() {"Pixels", "Wavelength"})
        Me.cmb_x_axis_nir.Location = New System.Drawing.Point(83, 81)
        Me.cmb_x_axis_nir.Name = "cmb_x_axis_nir"
        Me.cmb_x_axis_nir.Size = New System.Drawing.Size(121, 21)
        Me.cmb_x_axis_nir.TabIndex = 14
        '
        'lb_x_axis_in_nir
        '
        Me.lb_x_axis_in_nir.AutoSize = True
        Me.lb_x_axis_in_nir.Location = New System.Drawing.Point(125, 66)
        Me.lb_x_axis_in_nir.Name = "lb_x_axis_in_nir"
        Me.lb_x_axis_in_nir.Size = New System.Drawing.Size(37, 13)
        Me.lb_x_axis_in_nir.TabIndex = 13
        Me.lb_x_axis_in_nir.Text = "Axis in"
        '
        'lb_x_max_nir
        '
        Me.lb_x_max_nir.AutoSize = True
        Me.lb_x_max_nir.Location = New System.Drawing.Point(164, 23)
        Me.lb_x_max_nir.Name = "lb_x_max_nir"
        Me.lb_x_max_nir.Size = New System.Drawing.Size(88, 13)
        Me.lb_x_max_nir.TabIndex = 12
        Me.lb_x_max_nir.Text = "Max. wavelength"
        '
        'lb_x_min_nir
        '
        Me.lb_x_min_nir.AutoSize = True
        Me.lb_x_min_nir.Location = New System.Drawing.Point(24, 23)
        Me.lb_x_min_nir.Name = "lb_x_min_nir"
        Me.lb_x_min_nir.Size = New System.Drawing.Size(85, 13)
        Me.lb_x_min_nir.TabIndex = 11
        Me.lb_x_min_nir.Text = "Min. wavelength"
        '
        'tb_x_max_nir
        '
        Me.tb_x_max_nir.Location = New System.Drawing.Point(148, 39)
        Me.tb_x_max_nir.Name = "tb_x_max_nir"
        Me.tb_x_max_nir.Size = New System.Drawing.Size(121, 20)
        Me.tb_x_max_nir.TabIndex = 2
        '
        'tb_x_min_nir
        '
        Me.tb_x_min_nir.Location = New System.Drawing.Point(6, 39)
        Me.tb_x_min_nir.Name = "tb_x_min_nir"
        Me.tb_x_min_nir.Size = New System.Drawing.Size(121, 20)
        Me.tb_x_min_nir.TabIndex = 1
        '
        'gb_Def_pix_nir
        '
        Me.gb_Def_pix_nir.Controls.Add(Me.lb_def_5_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.lb_def_4_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.lb_def_3_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.lb_def_2_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.lb_def_1_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.tb_def5_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.tb_def4_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.tb_def3_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.tb_def2_nir)
        Me.gb_Def_pix_nir.Controls.Add(Me.tb_def1_nir)
        Me.gb_Def_pix_nir.Location = New System.Drawing.Point(287, 19)
        Me.gb_Def_pix_nir.Name = "gb_Def_pix_nir"
        Me.gb_Def_pix_nir.Size = New System.Drawing.Size(275, 69)
        Me.gb_Def_pix_nir.TabIndex = 3
        Me.gb_Def_pix_nir.TabStop = False
        Me.gb_Def_pix_nir.Text = "Defective pixels"
        '
        'lb_def_5_nir
        '
        Me.lb_def_5_nir.AutoSize = True
        Me.lb_def_5_nir.Location = New System.Drawing.Point(239, 19)
        Me.lb_def_5_nir.Name = "lb_def_5_nir"
        Me.lb_def_5_nir.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_5_nir.TabIndex = 10
        Me.lb_def_5_nir.Text = "5"
        '
        'lb_def_4_nir
        '
        Me.lb_def_4_nir.AutoSize = True
        Me.lb_def_4_nir.Location = New System.Drawing.Point(185, 19)
        Me.lb_def_4_nir.Name = "lb_def_4_nir"
        Me.lb_def_4_nir.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_4_nir.TabIndex = 9
        Me.lb_def_4_nir.Text = "4"
        '
        'lb_def_3_nir
        '
        Me.lb_def_3_nir.AutoSize = True
        Me.lb_def_3_nir.Location = New System.Drawing.Point(131, 19)
        Me.lb_def_3_nir.Name = "lb_def_3_nir"
        Me.lb_def_3_nir.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_3_nir.TabIndex = 8
        Me.lb_def_3_nir.Text = "3"
        '
        'lb_def_2_nir
        '
        Me.lb_def_2_nir.AutoSize = True
        Me.lb_def_2_nir.Location = New System.Drawing.Point(73, 19)
        Me.lb_def_2_nir.Name = "lb_def_2_nir"
        Me.lb_def_2_nir.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_2_nir.TabIndex = 7
        Me.lb_def_2_nir.Text = "2"
        '
        'lb_def_1_nir
        '
        Me.lb_def_1_nir.AutoSize = True
        Me.lb_def_1_nir.Location = New System.Drawing.Point(19, 19)
        Me.lb_def_1_nir.Name = "lb_def_1_nir"
        Me.lb_def_1_nir.Size = New System.Drawing.Size(13, 13)
        Me.lb_def_1_nir.TabIndex = 0
        Me.lb_def_1_nir.Text = "1"
        '
        'tb_def5_nir
        '
        Me.tb_def5_nir.Location = New System.Drawing.Point(226, 35)
        Me.tb_def5_nir.Name = "tb_def5_nir"
        Me.tb_def5_nir.Size = New System.Drawing.Size(43, 20)
        Me.tb_def5_nir.TabIndex = 6
        '
        'tb_def4_nir
        '
        Me.tb_def4_nir.Location = New System.Drawing.Point(171, 35)
        Me.tb_def4_nir.Name = "tb_def4_nir"
        Me.tb_def4_nir.Size = New System.Drawing.Size(43, 20)
        Me.tb_def4_nir.TabIndex = 5
        '
        'tb_def3_nir
        '
        Me.tb_def3_nir.Location = New System.Drawing.Point(116, 35)
        Me.tb_def3_nir.Name = "tb_def3_nir"
        Me.tb_def3_nir.Size = New System.Drawing.Size(43, 20)
        Me.tb_def3_nir.TabIndex = 4
        '
        'tb_def2_nir
        '
        Me.tb_def2_nir.Location = New System.Drawing.Point(61, 35)
        Me.tb_def2_nir.Name = "tb_def2_nir"
        Me.tb_def2_nir.Size = New System.Drawing.Size(43, 20)
        Me.tb_def2_nir.TabIndex = 3
        '
        'tb_def1_nir
        '
        Me.tb_def1_nir.Location = New System.Drawing.Point(6, 35)
        Me.tb_def1_nir.Name = "tb_def1_nir"
        Me.tb_def1_nir.Size = New System.Drawing.Size(43, 20)
        Me.tb_def1_nir.TabIndex = 2
        '
        'gb_type_nir
        '
        Me.gb_type_nir.Controls.Add(Me.cmb_type_nir)
        Me.gb_type_nir.Location = New System.Drawing.Point(147, 19)
        Me.gb_type_nir.Name = "gb_type_nir"
        Me.gb_type_nir.Size = New System.Drawing.Size(135, 69)
        Me.gb_type_nir.TabIndex = 2
        Me.gb_type_nir.TabStop = False
        Me.gb_type_nir.Text = "Type"
        '
        'cmb_type_nir
        '
        Me.cmb_type_nir.FormattingEnabled = True
        Me.cmb_type_nir.Items.AddRange(New Object() {"Flash lamp", "Light source", "Trigger"})
        Me.cmb_type_nir.Location = New System.Drawing.Point(6, 35)
        Me.cmb_type_nir.Name = "cmb_type_nir"
        Me.cmb_type_nir.Size = New System.Drawing.Size(123, 21)
        Me.cmb_type_nir.TabIndex = 15
        '
        'gb_serial_nir
        '
        Me.gb_serial_nir.Controls.Add(Me.tb_serial_nir)
        Me.gb_serial_nir.Location = New System.Drawing.Point(6, 19)
        Me.gb_serial_nir.Name = "gb_serial_nir"
        Me.gb_serial_nir.Size = New System.Drawing.Size(135, 69)
        Me.gb_serial_nir.TabIndex = 1
        Me.gb_serial_nir.TabStop = False
        Me.gb_serial_nir.Text = "Serial number"
        '
        'tb_serial_nir
        '
        Me.tb_serial_nir.Location = New System.Drawing.Point(6, 35)
        Me.tb_serial_nir.Name = "tb_serial_nir"
        Me.tb_serial_nir.ReadOnly = True
        Me.tb_serial_nir.Size = New System.Drawing.Size(123, 20)
        Me.tb_serial_nir.TabIndex = 0
        Me.tb_serial_nir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bt_spec_prop
        '
        Me.bt_spec_prop.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bt_spec_prop.Location = New System.Drawing.Point(272, 660)
        Me.bt_spec_prop.Name = "bt_spec_prop"
        Me.bt_spec_prop.Size = New System.Drawing.Size(46, 23)
        Me.bt_spec_prop.TabIndex = 2
        Me.bt_spec_prop.Text = "OK"
        Me.bt_spec_prop.UseVisualStyleBackColor = True
        '
        'spectrometer_properties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(589, 695)
        Me.Controls.Add(Me.bt_spec_prop)
        Me.Controls.Add(Me.tab_spec_prop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "spectrometer_properties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Properties"
        Me.tb_pg_uv_vis.ResumeLayout(False)
        Me.gb_poly_fit_uv.ResumeLayout(False)
        Me.gb_poly_fit_uv.PerformLayout()
        Me.gb_ADC_uv.ResumeLayout(False)
        Me.gb_ADC_uv.PerformLayout()
        Me.gb_temp_uv.ResumeLayout(False)
        Me.gb_temp_uv.PerformLayout()
        Me.gb_sc30_uv.ResumeLayout(False)
        Me.gb_sc30_uv.PerformLayout()
        Me.gb_1kb_uv.ResumeLayout(False)
        Me.gb_1k_sc30_uv.ResumeLayout(False)
        Me.gb_1k_sc30_uv.PerformLayout()
        Me.gb_1k_x_axis_uv.ResumeLayout(False)
        Me.gb_1k_x_axis_uv.PerformLayout()
        Me.gb_Def_pix_uv.ResumeLayout(False)
        Me.gb_Def_pix_uv.PerformLayout()
        Me.gb_type_uv.ResumeLayout(False)
        Me.gb_serial_uv.ResumeLayout(False)
        Me.gb_serial_uv.PerformLayout()
        Me.tab_spec_prop.ResumeLayout(False)
        Me.tb_pg_nir.ResumeLayout(False)
        Me.gb_poly_fit_nir.ResumeLayout(False)
        Me.gb_poly_fit_nir.PerformLayout()
        Me.gb_ADC_nir.ResumeLayout(False)
        Me.gb_ADC_nir.PerformLayout()
        Me.gb_temp_nir.ResumeLayout(False)
        Me.gb_temp_nir.PerformLayout()
        Me.gb_sc30_nir.ResumeLayout(False)
        Me.gb_sc30_nir.PerformLayout()
        Me.gb_1kb_nir.ResumeLayout(False)
        Me.gb_1k_sc30_nir.ResumeLayout(False)
        Me.gb_1k_sc30_nir.PerformLayout()
        Me.gb_1k_x_axis_nir.ResumeLayout(False)
        Me.gb_1k_x_axis_nir.PerformLayout()
        Me.gb_Def_pix_nir.ResumeLayout(False)
        Me.gb_Def_pix_nir.PerformLayout()
        Me.gb_type_nir.ResumeLayout(False)
        Me.gb_serial_nir.ResumeLayout(False)
        Me.gb_serial_nir.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
