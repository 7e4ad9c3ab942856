Imports System.Threading
Imports System.Management


Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    'GDC parameters
    Public bGDC As Boolean = False
    Public iGDC_iter As Integer = 5
    Public fGDC_slit_width As Single = 2.8565
    'arg_iSmooth_algo	int	2=doesn't bother to smooth(even smoothing isn't the best thing to do) for higher values see in init sub
    'arg_iSmooth_width	int	2=3 or 5 stencil width for smoothing - should reflect the wavelength resolution ,i.e. slit width- etc removed
    Public iGDC_smooth_algo As Integer = 2
    Public iGDC_smooth_width As Integer = 5
    ''' <summary>
    ''' The slit array starts empty, and iGDC_slit_len starts at 0 to match.
    ''' </summary>
    Public fGDC_slit() As Single = {}
    Public iGDC_slit_len As Integer = 0

    'reference of the timing class 
    Dim timing_block As New timing_control
    'Temperature compensation variables
    Dim bool_LED_heating_time As Boolean = False
    'Thread reference for temperature measurement
    'Module name
    'current data headers
    Dim current_data_series(1) As String

    'Get the initial position of the mouse when it gets on the graph, will allow to not take wavelength displayed into account
    Dim old_mouse_pointer_position As New Point(0, 0)
    'communication of the hardware interface with the computer
    ''' <summary>
    ''' Set when the COM port interface is created on connect.
    ''' </summary>
    Friend bool_COM_port As Boolean = False
    'communication of the uv-vis spectrometer with SPECview 7
    Public settings_tab_uv_vis As TabPage = spectrometer_properties.tab_spec_prop.TabPages(0)

    'communication of the nir spectrometer with SPECview 7
    Public settings_tab_nir As TabPage = spectrometer_properties.tab_spec_prop.TabPages(1)
    'SC30T in interface mode

    'Accurate temperature sensing window
    Public Image_sensor_tab_uv_vis As TabPage = Image_sensor.tab_sensor_settings.TabPages(0)
    ''' <summary>
    ''' Index 1 is the NIR tab, taken when the form object is created. The tab order in Image_sensor
    ''' must stay UV-VIS first, NIR second.
    ''' </summary>
    Public Image_sensor_tab_nir As TabPage = Image_sensor.tab_sensor_settings.TabPages(1)


    'Event declaration to display error message
    'In common, the message will be displayed in the main form but can be very useful in other module 
    'communication of the uv-vis spectrometer with SPECview 7
    'communication of the nir spectrometer with SPECview 7
    'communication of the non-exstended spectrometer with SPECview 7
    'simple mode
    'extended mode
    'spectral irradiance measurement mode possible
    'X axis representation in wavelength possible 
    'X axis representation in pixel possible 
    'Status of the data processing tools
    'SC30T


    ''' <summary>
    ''' Acts only on the currently selected item, matched by its text. Items 0 to 2 (Lagrange, MOA,
    ''' SG) exclude each other, and items 3 and 4 (SC30T, SC30) exclude each other. Item 5 (Spline
    ''' fit) stands alone. The indexes follow the item order in the list, so reordering the items
    ''' breaks these pairings.
    ''' </summary>
    Private Sub data_processing_tools_status()
        If clb_curvefitting.SelectedItem = "Lagrange" Then
            If (clb_curvefitting.GetItemCheckState(0) = CheckState.Checked) Then
                status_of_data_processing_tools.bool_Lagrange = True
                clb_curvefitting.SetItemChecked(1, False)
                status_of_data_processing_tools.bool_MOA = False
                clb_curvefitting.SetItemChecked(2, False)
                status_of_data_processing_tools.bool_SavitzkyGolay = False
            Else
                status_of_data_processing_tools.bool_Lagrange = False
            End If

        ElseIf clb_curvefitting.SelectedItem = "MOA" Then
            If clb_curvefitting.GetItemCheckState(1) = CheckState.Checked Then
                status_of_data_processing_tools.bool_MOA = True
                clb_curvefitting.SetItemChecked(0, False)
                status_of_data_processing_tools.bool_Lagrange = False
                clb_curvefitting.SetItemChecked(2, False)
                status_of_data_processing_tools.bool_SavitzkyGolay = False
            Else
                status_of_data_processing_tools.bool_MOA = False
            End If

        ElseIf clb_curvefitting.SelectedItem = "SG" Then
            If clb_curvefitting.GetItemCheckState(2) = CheckState.Checked Then
                status_of_data_processing_tools.bool_SavitzkyGolay = True
                clb_curvefitting.SetItemChecked(0, False)
                status_of_data_processing_tools.bool_Lagrange = False
                clb_curvefitting.SetItemChecked(1, False)
                status_of_data_processing_tools.bool_MOA = False
            Else
                status_of_data_processing_tools.bool_SavitzkyGolay = False
            End If
        End If

        If clb_curvefitting.SelectedItem = "SC30T" Then
            ' With the SC30T switch setting off, the item is forced unchecked before its state is
            ' read. Then bool_SC30T ends False and the SC30T dataset is marked unavailable.
            If SC30TSet.Default.SC30TSwitchOn1 = False Then
                bool_SC30T_dataset_available = False
                clb_curvefitting.SetItemCheckState(3, CheckState.Unchecked)
            End If
            If clb_curvefitting.GetItemCheckState(3) = CheckState.Checked Then
                status_of_data_processing_tools.bool_SC30T = True
                clb_curvefitting.SetItemChecked(4, False)
                status_of_data_processing_tools.bool_SC30 = False
            Else
                status_of_data_processing_tools.bool_SC30T = False
            End If

        ElseIf clb_curvefitting.SelectedItem = "SC30" Then
            If clb_curvefitting.GetItemCheckState(4) = CheckState.Checked Then
                status_of_data_processing_tools.bool_SC30 = True
                clb_curvefitting.SetItemChecked(3, False)
                status_of_data_processing_tools.bool_SC30T = False
            Else
                status_of_data_processing_tools.bool_SC30 = False
            End If

        End If
        If clb_curvefitting.SelectedItem = "Spline fit" Then
            If clb_curvefitting.GetItemCheckState(5) = CheckState.Checked Then
                status_of_data_processing_tools.bool_Spline = True
            Else
                status_of_data_processing_tools.bool_Spline = False
            End If
        End If
    End Sub

    Private Sub Refresh_pgb()
        pgb_1.BackColor = Color.White
        pgb_2.BackColor = Color.White
        pgb_3.BackColor = Color.White
        pgb_4.BackColor = Color.White
        pgb_1.Text = ""
        pgb_2.Text = ""
        pgb_3.Text = ""
        pgb_4.Text = ""
        ' Update repaints each box at once, so the cleared steps show even while the UI thread
        ' carries on with a long operation.
        pgb_4.Update()
        pgb_3.Update()
        pgb_2.Update()
        pgb_1.Update()
    End Sub

    Private Sub pgb_step1()
        ' Marks the step as done. There is no Update here, so the colour shows at the next
        ' repaint.
        pgb_1.BackColor = Color.Green
    End Sub

    Private Sub pgb_step2()
        pgb_2.BackColor = Color.Green
    End Sub
    Private Sub pgb_step3()
        pgb_3.BackColor = Color.Green
    End Sub
    Private Sub pgb_step4()
        pgb_4.BackColor = Color.Green
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub connect_button_execute()

        RaiseEvent event_show_status_of_operation("Searching for spectrometers...")

        'Communication with the hardware established through COM port
        If hardware_connection_type.com_port_connection = True Then
            ' Created only for COM port connections. Otherwise instance_hardware_interface is not
            ' set here.
            instance_hardware_interface = New COM_port
            bool_COM_port = True

        End If

        Window_list_spectrometers.show_available_spectrometers()

        ' Only on a successful connection are the devices initialized and the measurement buttons
        ' enabled. Otherwise nothing further is done here.
        If Window_list_spectrometers.connection_success = True Then
            initialize_spectrometer_for_measurement()
            MsgBox("Ready for measurement", MsgBoxStyle.Information, module_name)
            Load_gui_defaults.buttons_after_spectrometer_connection()
        End If

    End Sub

    Private Sub disconnect_button_execute()

        'If an spectrometer is connected to the software - call disconnect function 
        'All measurement functions available for the spectrometer will be disabled and the interfacing variables reinitialise
        bool_irradiance_possible = False
        bool_x_axis_in_wavelength = False

        'Stop the temperature thread if it was alive
        If bool_timed_temperature_possible = True Then
            ' The shared thread reference is only touched when timed temperature measurement was
            ' possible.
            If (thread_temperature_measurement.IsAlive) Then
                thread_temperature_measurement.Abort()
            End If
            bool_timed_temperature_possible = False

        End If


        If bool_extended_mode = True Then

            ' Each device is closed through its own interface with its own device id. The Nothing
            ' checks allow a partly set up device to be disconnected.
            If Not instance_uv_vis_spectrometer Is Nothing Then
                If (Not instance_uv_vis_spectrometer.hardware_interface Is Nothing) Then
                    instance_uv_vis_spectrometer.hardware_interface.close_connection(instance_uv_vis_spectrometer.hardware_interface.device_id)
                End If
                instance_uv_vis_spectrometer = Nothing
            End If

            If Not instance_nir_spectrometer Is Nothing Then
                If (Not instance_nir_spectrometer.hardware_interface Is Nothing) Then
                    instance_nir_spectrometer.hardware_interface.close_connection(instance_nir_spectrometer.hardware_interface.device_id)
                End If
                instance_nir_spectrometer = Nothing
            End If

        Else
            If Not instance_common_spectrometer Is Nothing Then
                If (Not instance_common_spectrometer.hardware_interface Is Nothing) Then
                    instance_common_spectrometer.hardware_interface.close_connection(instance_common_spectrometer.hardware_interface.device_id)
                End If
                instance_common_spectrometer = Nothing
            End If

        End If

        Load_gui_defaults.buttons_after_spectrometer_disconnection()

        instance_hardware_interface = Nothing
        bool_simple_mode = False
        ' The mode flags are cleared only after the close calls, because the branch above reads
        ' bool_extended_mode to decide which devices to close.
        bool_extended_mode = False

    End Sub

    Private Sub load_master_settings()
        'Load master settings for the integration time, average scan, digital gain and anlaog gain for both hemispheres
        If rb_uv_vis_master.Checked Then
            tb_integration_time_nir.Text = tb_integration_time_uv.Text
            tb_average_scan_nir.Text = tb_average_scan_uv.Text
            cb_digital_gain_nir.SelectedItem = cb_digital_gain_uv.SelectedItem
            trb_analog_gain_nir.Value = trb_analog_gain_uv.Value
            ' The label text is copied as well, so the displayed gain matches the copied track bar
            ' value.
            lb_analog_gain_display_nir.Text = lb_analog_gain_display_uv.Text
        ElseIf rb_nir_master.Checked Then
            tb_integration_time_uv.Text = tb_integration_time_nir.Text
            tb_average_scan_uv.Text = tb_average_scan_nir.Text
            cb_digital_gain_uv.SelectedItem = cb_digital_gain_nir.SelectedItem
            trb_analog_gain_uv.Value = trb_analog_gain_nir.Value
            lb_analog_gain_display_uv.Text = lb_analog_gain_display_nir.Text
        End If
    End Sub
    Private Sub initialize_spectrometer_for_measurement()

        ' Simple mode uses the common device and ComSC30T. Extended mode uses the UV-VIS and NIR
        ' devices with one SC30T wrapper each. New wrappers are created on every initialization.
        If bool_simple_mode = True Then
            'Devices parameters
            initialize_device_parameters_gb_common_spectrometer()

            'Initialize the sc30treference
            ComSC30T = New SC30TWrapper()
            'Initialization of the SPECview 7 specific variables needed for measurement (spectrometer properties)
            initialize_SPECview_variables_for_measurement(instance_common_spectrometer, ComSC30T)

            If instance_common_spectrometer.x_axis_change_possible = False Then
                Load_gui_defaults.buttons_disable_x_axis_change()
            Else
                bool_x_axis_in_wavelength = True
                bool_x_axis_in_pixel = False
                Load_gui_defaults.buttons_after_spectrometer_initialization()
            End If

        ElseIf bool_extended_mode = True Then
            'Devices parameters
            initialize_device_parameters_gb_uv_vis_spectrometer()

            'Initialize the sc30treference
            VIS_SC30T = New SC30TWrapper()
            'Initialization of the SPECview 7 specific variables needed for measurement (spectrometer properties)
            initialize_SPECview_variables_for_measurement(instance_uv_vis_spectrometer, VIS_SC30T)


            'Devices parameters
            initialize_device_parameters_gb_nir_spectrometer()

            'Initialize the sc30treference
            NIR_SC30T = New SC30TWrapper()
            'Initialization of the SPECview 7 specific variables needed for measurement (spectrometer properties)
            initialize_SPECview_variables_for_measurement(instance_nir_spectrometer, NIR_SC30T)

            ' If either device cannot change its x axis, both are set to pixel mode. Wavelength is
            ' used only when both devices allow it, since both are served by the same flags and
            ' charts.
            If instance_uv_vis_spectrometer.x_axis_change_possible = False Or instance_nir_spectrometer.x_axis_change_possible = False Then
                bool_x_axis_in_wavelength = False
                bool_x_axis_in_pixel = True
                Load_gui_defaults.buttons_disable_x_axis_change()

            Else
                bool_x_axis_in_wavelength = True
                bool_x_axis_in_pixel = False
                Load_gui_defaults.buttons_after_spectrometer_initialization()
            End If


        End If
        'Initialization of the display of the Mschart and also the ranges
        Load_gui_defaults.mschart_default_settings()
        ' Defaults for both chart types are loaded before the ranges are set from the connected
        ' device or devices.
        Load_gui_defaults.zedgraph_default_settings()
        If bool_simple_mode = True Then
            Mschart.set_chart_range(instance_common_spectrometer)
            Zed_graph_module.set_chart_range(instance_common_spectrometer)
        ElseIf bool_extended_mode = True Then
            Mschart.set_chart_range(instance_uv_vis_spectrometer, instance_nir_spectrometer)
            Zed_graph_module.set_chart_range(instance_uv_vis_spectrometer, instance_nir_spectrometer)
        End If

        ' The menu check and dividedView are reset together, so every new connection starts in the
        ' single view.
        View2ToolStripMenuItem.Checked = False
        dividedView = False
        'initialize structure based on interface mode
        export_measurement_data.initialize_export_data_datatable(bool_simple_mode)

        ' One production database entry is made per connected device, so extended mode makes two.
        If bool_simple_mode = True Then
            database_factory_settings.production_database_entry(instance_common_spectrometer)
        ElseIf bool_extended_mode = True Then
            database_factory_settings.production_database_entry(instance_uv_vis_spectrometer)
            database_factory_settings.production_database_entry(instance_nir_spectrometer)
        End If
    End Sub

    Private Sub initialize_device_parameters_gb_common_spectrometer()

        'Initialises spectrometer parameters in the gui
        tb_integration_time.Text = instance_common_spectrometer.integration_time.ToString
        tb_average_scan.Text = instance_common_spectrometer.average_scan.ToString
        ' If neither high nor low digital gain is set, the combo box keeps its previous selection.
        If instance_common_spectrometer.high_digital_gain = True Then
            cb_digital_gain.SelectedItem = "High"
        ElseIf instance_common_spectrometer.low_digital_gain = True Then
            cb_digital_gain.SelectedItem = "Low"
        End If
        ' The track bar holds the ADC gain times ten, e.g. a gain of 1.5 becomes 15. CInt rounds,
        ' and a result outside the track bar's Minimum to Maximum raises
        ' ArgumentOutOfRangeException.
        trb_analog_gain.Value = CInt(instance_common_spectrometer.general_properties._adc_gain * 10)
    End Sub

    Private Sub initialize_device_parameters_gb_uv_vis_spectrometer()

        'Initialises spectrometer parameters in the gui
        tb_integration_time_uv.Text = instance_uv_vis_spectrometer.integration_time.ToString
        tb_average_scan_uv.Text = instance_uv_vis_spectrometer.average_scan.ToString
        If instance_uv_vis_spectrometer.high_digital_gain = True Then
            cb_digital_gain_uv.SelectedItem = "High"
        ElseIf instance_uv_vis_spectrometer.low_digital_gain = True Then
            cb_digital_gain_uv.SelectedItem = "Low"
        End If
        ' Same scaling as for the common device: gain times ten, and it must fit the track bar
        ' range.
        trb_analog_gain_uv.Value = CInt(instance_uv_vis_spectrometer.general_properties._adc_gain * 10)
    End Sub
    Private Sub initialize_device_parameters_gb_nir_spectrometer()

        'Initialises spectrometer parameters in the gui
        tb_integration_time_nir.Text = instance_nir_spectrometer.integration_time.ToString
        tb_average_scan_nir.Text = instance_nir_spectrometer.average_scan.ToString
        If instance_nir_spectrometer.high_digital_gain = True Then
            cb_digital_gain_nir.SelectedItem = "High"
        ElseIf instance_nir_spectrometer.low_digital_gain = True Then
            cb_digital_gain_nir.SelectedItem = "Low"
        End If
        ' Same scaling as for the common device: gain times ten, and it must fit the track bar
        ' range.
        trb_analog_gain_nir.Value = CInt(instance_nir_spectrometer.general_properties._adc_gain * 10)
    End Sub

End Class
