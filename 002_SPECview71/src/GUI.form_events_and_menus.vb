Option Explicit On
Option Infer Off
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
Imports ZedGraph
Imports MathNet.Numerics.Interpolation

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    'Variable declared for various operations
    'Differentiation window size for differentiation of spectrum, it accepts only odd integers, defined by user and saved in main xml file. This value should be greater than 2 and not equal to 0 or 1, default value is 3
    Friend Shared differentiation_window_size As Integer = 3
    'Select Moving Average (MA) or Gauss
    Friend Shared bool_GDC_moving_average As Boolean = False
    'Select auto or manual peak searching and setting peak settings
    Friend Shared bool_auto_peak As Boolean = False
    'the threshold for peak due to change in sigma smoothed amplitude spectrum, This value is with respect to the average of smoothed amplitude spectrum
    Friend Shared peak_sigma_to_avg As Single = 0.3
    'the threshold for peak due to change in sigma smoothed amplitude spectrum, This value is with respect to the maximum of smoothed amplitude spectrum
    Friend Shared peak_sigma As Single = 0.3
    'Smoothing width for auto peak search
    Friend Shared peak_smoothing_wd As Single = 3
    'These parameters are used to control the temperature read out during temperature measurement
    'Time in min that should elapse between each temperature read out, user controlled 
    Friend Shared LED_heating_time As Long = 1
    'Delta_T is the time factor (offset) any delays due to computational or internal delays in Spectrometer. This value is defined by user and saved in main xml file.
    Friend Shared delta_T_time As Long = 0 'in milliseconds
    'Class level bool_timed_temperature_read flag, to initiate temperature only at a defined interval (use for irradiance measurement)
    Friend Shared bool_timed_temperature_measurement_started As Boolean = False
    'Class level bool_timed_temperature_finished flag, to trigger the next temperature read after the defined interval (use for irradiance measurement)
    Friend Shared bool_timed_temperature_measurement_finished As Boolean = True
    'Class level bool_timed_temperature_possible flag, to specifies whether the conditions to initiate timed temperature are fulfilled.
    Friend Shared bool_timed_temperature_possible As Boolean = False
    'Time interval in minutes between two temperature read during irradiance measurement. The valid range is 1 (min) until 60 (min), defined by user and saved in main xml file
    Friend Shared temperature_readout_interval As Integer = 1
    'this is the bool to control the log temperature, if true, is under log, then should not import spectrum to ms chart.
    Friend Shared bool_temperature_log As Boolean = False
    'the manualresetevent is to check when the continuous temperature reading thread is to be suspended and when to resume
    Friend Shared mre_temperature As New ManualResetEvent(False)
    'when in talk to sensor status, the log temperature auto clear after the limit defined
    Friend Shared limit_auto_clear_temp_log As Integer = 100
    'the following variable is to control the activation of temperature function
    Friend Shared bool_temperature_function_possible As Boolean = False
    'the following variable is used to deactivate and activate the timed temperature measure, to give a pause in the log of temperature
    Friend Shared bool_timed_temperature_measurement_resume As Boolean = False
    'end of temperature fields

    Friend Shared dividedView As Boolean = True

    Friend Shared isBASkit As Boolean = False
    Friend Shared baskitCrossOverWave As Single = 420.0
    Friend Shared baskit_integratTime_blue As Single = 40

    Friend Shared bool_search_only_usb As Boolean = True

    Friend Shared instance_uv_vis_spectrometer As New spectrometer_communication
    Friend Shared instance_nir_spectrometer As New spectrometer_communication
    Friend Shared instance_common_spectrometer As New spectrometer_communication

    Friend Shared bool_simple_mode As Boolean = False 'To activate single visible hardware mode (410 nm - 695 nm)
    Friend Shared bool_extended_mode As Boolean = False 'To activate hardware mode containing visible and infrared (300 nm - 1000 nm)
    Friend Shared bool_irradiance_possible As Boolean = False
    Friend Shared bool_transmission As Boolean = True ' to activate transmission with respect to reference
    Friend Shared bool_absorbance As Boolean = False
    Friend Shared bool_sampleRaw As Boolean = False

    Friend Shared bool_x_axis_in_wavelength As Boolean = False 'to display the spectrum in wavelength mode
    Friend Shared bool_x_axis_in_pixel As Boolean = True 'to display the spectrum in pixel mode
    Friend Shared bool_working_in_Mschart As Boolean = True
    'Variable to control whether GUI is in continuous mode
    Friend Shared bool_continuous_mode As Boolean = False
    Friend Shared continuous_measurement_count_from_user As Integer = 0
    'Variable to store the number of continuous measurement
    'variable is used to store the number of continuous measurement
    Friend Shared continuous_measurement_count As Integer = 1
    Friend Shared continuouswaitTime As Integer = 0

    ' Temporary storage for the graph data in the grid data window
    Friend Shared temporary_graph_database As New DataTable
    Friend Shared cut_off_wavelength As Integer = 950
    Friend Shared status_of_data_processing_tools As New data_processing_tools_status
    'To store the current status of various data processing tools
    'The structure has several boolean variables
    Friend Shared bool_SC30_dataset_available As Boolean = False 'To store the availability of SC30 dataset, if at least one measurement is made then it will be True

    Friend Shared continuous_measurement_triggered_by As Continuous_trigger = Continuous_trigger.Off
    'This is class variable is used during continuous measurement to determine which button was used to start the continuous measurement, Off when inactive

    Friend Shared bool_hot_keys_enabled As Boolean = False

    Friend Shared MOA_smoothing_width As Integer = 3
    Friend Shared lagrange_order As Integer = 4
    Friend Shared savitzkyGolay_order As Integer = 5
    Friend Shared savitzkyGolay_size As Integer = 33

    Friend Shared sc30_dia_col_width As Integer = 3
    Friend Shared sc30_dia_corr_factor As Single = 1.0
    Friend Shared sc30_dia_iteration As Integer = 10

    Friend Shared bool_SC30T_dataset_available As Boolean = False 'To store the availability of SC30T dataset, if at least one measurement is made then it will be True
    Friend Shared sc30T_alpha2 As Single = SC30TSet.Default.Alpha2 'We are storing the Default alpha² value
    Friend Shared bool_Temperature_reading_OFF As Boolean = True

    'Form loading
    Private Sub GUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Checking the default directory for proper functioning of the software
        Load_gui_defaults.check_default_directory()

        Call Load_gui_defaults.initial_settings(Me.zg1)
        Me.current_data_series(0) = ""
        Me.current_data_series(1) = ""
        Call Load_gui_defaults.GUI_event_handlers()
        'Initialise the GUI when it is first started according to setting in configuration file
        Call Load_gui_defaults.buttons_after_startup()
        ToolTip1.SetToolTip(A2TextBox, "Input of Alpha² value (SC30T)- Press Enter to comit your changes of Alpha²!")
        ToolTip1.SetToolTip(baskit_ON_CheckBox, "This is for BASkit only, to switch on or off!")
        ToolTip1.SetToolTip(BASkitCrossOverTB, "This is for BASkit only, to change cross over wavelength!")

        ' The threads start as empty-bodied objects, so the fields are set from load onward.
        ' IsBackground = True keeps a running measurement thread from holding the process open
        ' after the form closes.
        thread_measurement = New Threading.Thread(Sub()
                                                  End Sub)
        thread_measurement.IsBackground = True
        'temperature measurement thread
        thread_temperature_measurement = New Threading.Thread(Sub()
                                                              End Sub)
        thread_temperature_measurement.IsBackground = True
        ' PrelinkAll binds every native method declared in SafeNativeMethods now, not on first
        ' call. If the native library or an entry point cannot be bound it throws here, and the
        ' Gauss and GDC buttons that rely on it are disabled.
        Try
            System.Runtime.InteropServices.Marshal.PrelinkAll(GetType(SPECview_7_1.SafeNativeMethods))
        Catch ex As Exception
            Me.tbar_GDC.Enabled = False
            Me.tbar_gauss.Enabled = False
        End Try

    End Sub
    Private Sub GUI_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Resize can arrive from a non-UI thread; Invoke runs Zed_graph_resize on the form's
        ' thread so the graph control is only touched there.
        If Me.InvokeRequired Then
            ' The graph gets the client area minus a fixed margin: 240 px of width in simple mode,
            ' 290 px in extended mode, and 78 px of height in both. For example, a 1000 x 700
            ' client area in simple mode gives a 760 x 622 graph. When neither mode is set, the
            ' graph is not resized.
            Dim deleg As New deleg_two_input_integers_subroutine(AddressOf Zed_graph_resize)
            If bool_simple_mode Then
                Me.Invoke(deleg, Me.ClientRectangle.Width - 240, Me.ClientRectangle.Height - 78)
            ElseIf bool_extended_mode Then
                Me.Invoke(deleg, Me.ClientRectangle.Width - 290, Me.ClientRectangle.Height - 78)
            End If
        Else
            If bool_simple_mode Then
                Zed_graph_resize(Me.ClientRectangle.Width - 240, Me.ClientRectangle.Height - 78)
            ElseIf bool_extended_mode Then
                Zed_graph_resize(Me.ClientRectangle.Width - 290, Me.ClientRectangle.Height - 78)
            End If
        End If
        Me.Refresh()
    End Sub
    Private Sub GUI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'disconnect internally the spectrometer , that is initiate spectrometer disconnect procedure
        Call disconnect_button_execute()

        ' MessageLoop is True when a Windows Forms loop runs on this thread. Otherwise the process
        ' is ended directly with exit code 1.
        If Application.MessageLoop Then
            ' WinForms app
            Application.Exit()
        Else
            ' Console app
            System.Environment.Exit(1)
        End If
    End Sub
    Private Sub GUI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Hot key implementation
        If bool_hot_keys_enabled Then
            ' Function keys match whatever modifier is held. The letter shortcuts compare
            ' Modifiers for equality, so for example Ctrl+Alt+A matches nothing.
            If e.KeyCode = Keys.F5 Then
                tbar_dark.PerformClick()
            ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Alt Then
                'Clear the graph whenever a measurement is made
                mbar_always.PerformClick()
            ElseIf e.KeyCode = Keys.S AndAlso e.Modifiers = Keys.Alt Then
                'Do not clear the graph whenever a measurement is made, since its not feasible with hot key as in manual clear mode
                mbar_all.PerformClick()
            ElseIf e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt Then
                'Remove the current graph screen if any, if no graph is present on the screen no action occurs
                mbar_last.PerformClick()
            ElseIf e.KeyCode = Keys.F AndAlso e.Modifiers = Keys.Alt Then
                'Remove the selected graph screen
                mbar_selection.PerformClick()
            ElseIf e.KeyCode = Keys.F6 Then
                tbar_reference.PerformClick()
            ElseIf e.KeyCode = Keys.F7 Then
                tbar_sample.PerformClick()
            ElseIf e.KeyCode = Keys.F8 Then
                tbar_irradiance.PerformClick()
            ElseIf e.KeyCode = Keys.F2 Then
                tbar_snr.PerformClick()
            ElseIf e.KeyCode = Keys.F3 Then
                tbar_sd.PerformClick()
            ElseIf e.KeyCode = Keys.F9 AndAlso e.Modifiers = Keys.Control Then
                chb_continuous_mode.Checked = True
            ElseIf e.KeyCode = Keys.F9 Then
                chb_continuous_mode.Checked = False
            ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
                PrintToolStripButton.PerformClick()
            ElseIf e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Control Then
                tbar_data_log.PerformClick()
            ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Alt Then
                PixelToolStripMenuItem.PerformClick()
            ElseIf e.KeyCode = Keys.W AndAlso e.Modifiers = Keys.Alt Then
                WavelengthToolStripMenuItem.PerformClick()
            ElseIf e.KeyCode = Keys.B AndAlso e.Modifiers = Keys.Control Then
                tbar_gauss.PerformClick()
            ElseIf e.KeyCode = Keys.L AndAlso e.Modifiers = Keys.Control Then
                tbar_GDC.PerformClick()
            ElseIf e.KeyCode = Keys.T AndAlso e.Modifiers = Keys.Control Then
                tbar_console.PerformClick()
            End If
        End If
    End Sub
#Region "Menu and Toolbar buttons"
    ''' <summary>
    ''' The four graph-clearing menu items map to indexes 0 to 3 of cb_clear_graph. The combo box
    ''' item order must stay in step with these handlers.
    ''' </summary>
    Private Sub mbar_always_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbar_always.Click
        'Clear the graph whenever a measurement is made
        cb_clear_graph.SelectedIndex = 0
    End Sub
    Private Sub mbar_all_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbar_all.Click
        'Do not clear the graph whenever a measurement is made
        cb_clear_graph.SelectedIndex = 1
    End Sub
    Private Sub mbar_last_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbar_last.Click
        'Remove the current graph screen if any, if no graph is present on the screen no action occurs
        cb_clear_graph.SelectedIndex = 2
    End Sub
    Private Sub mbar_selection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbar_selection.Click
        'Remove the selected graph screen
        cb_clear_graph.SelectedIndex = 3
    End Sub
    Private Sub USBToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles USBToolStripMenuItem.Click
        USBAndSerialToolStripMenuItem.CheckState = CheckState.Unchecked
        USBToolStripMenuItem.CheckState = CheckState.Checked
        bool_search_only_usb = True
    End Sub
    Private Sub USBAndSerialToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles USBAndSerialToolStripMenuItem.Click
        USBToolStripMenuItem.CheckState = CheckState.Unchecked
        USBAndSerialToolStripMenuItem.CheckState = CheckState.Checked
        bool_search_only_usb = False
    End Sub
    Private Sub OnToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OnToolStripMenuItem.Click
        'If color option is set to on, automatically color is selected to the graph
        graph_default_settings.bool_auto_color = True
        OnToolStripMenuItem.CheckState = CheckState.Checked
        OffToolStripMenuItem.CheckState = CheckState.Unchecked
        graph_formatting.chb_auto_color_on.CheckState = CheckState.Checked
    End Sub
    Private Sub OffToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OffToolStripMenuItem.Click
        graph_default_settings.bool_auto_color = False
        OnToolStripMenuItem.CheckState = CheckState.Unchecked
        OffToolStripMenuItem.CheckState = CheckState.Checked
        graph_formatting.chb_auto_color_on.CheckState = CheckState.Unchecked
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        'Display the version and other information recorded in the Assembly property of the software
        AboutBox1.ShowDialog(Me)
    End Sub
    Private Sub HotkeysToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HotkeysToolStripMenuItem.Click
        'Display the table of the hot keys
        Hotkeys.Show()
    End Sub
    Private Sub mbar_ShowProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbar_ShowProperties.Click

        spectrometer_properties.remove_all_tab_pages()
        If bool_simple_mode Then
            ' In simple mode the tabs are built from the common spectrometer's comment line.
            ' Otherwise renew_tab_pages takes no argument.
            spectrometer_properties.renew_tab_pages(instance_common_spectrometer.string_comment_line_properties)
        Else
            spectrometer_properties.renew_tab_pages()
        End If

        ' The properties dialog is shown read-only: every control on every tab is disabled except
        ' the OK button. Tabs are rebuilt each time, so they follow the current hardware mode.
        For j As Integer = 0 To spectrometer_properties.tab_spec_prop.TabPages.Count - 1
            For Each ctrl As Control In spectrometer_properties.tab_spec_prop.TabPages(j).Controls
                If ctrl.Name = "bt_spec_prop_ok" Then
                    ctrl.Enabled = True
                Else
                    ctrl.Enabled = False
                End If
            Next
        Next

        spectrometer_properties.append_data_to_settings_dialog_box() 'Load the values to the dialog boxes
        spectrometer_properties.ShowDialog(Me)

    End Sub
    Private Sub mbar_EditProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbar_EditProperties.Click

        password_properties.ShowDialog(Me)

    End Sub
    Private Sub tbar_MOA_settings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbar_MOA_settings.Click

        Input_MOA.ShowDialog(Me)

    End Sub
    Private Sub tbar_lagrange_settings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbar_lagrange_settings.Click

        Input_lagrange.ShowDialog(Me)

    End Sub
    Private Sub SavitzkyGolayToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SavitzkyGolayToolStripMenuItem.Click

        SavitzkyGolay.ShowDialog(Me)

    End Sub

    Private Sub tbar_pooling_delay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbar_pooling_delay.Click

        Dim dummy_pooling_delay As Integer
        ' The input box starts with the current delay. In extended mode that value is read from
        ' the UV-VIS device only. If neither mode is set, it starts at 0.
        If bool_simple_mode = True Then
            dummy_pooling_delay = instance_common_spectrometer.hardware_interface.COM_Pooling_delay
        ElseIf bool_extended_mode = True Then
            dummy_pooling_delay = instance_uv_vis_spectrometer.hardware_interface.COM_Pooling_delay
        End If
        'input box to set pooling delay ,input check 
        Dim Pooling_delay As String
        Dim check_value As Integer 'dummy integer value to check whether input string is convertible to integer
        Pooling_delay = InputBox("Please enter the pooling delay in milliseconds. The value should be a valid integer.", "Set Pooling delay", dummy_pooling_delay.ToString)
        ' Cancel returns an empty string, which fails TryParse, so cancelling also shows the
        ' invalid-integer message. Any integer TryParse accepts, including a negative one, is
        ' stored.
        If Integer.TryParse(Pooling_delay, check_value) Then
            If bool_simple_mode = True Then
                instance_common_spectrometer.hardware_interface.COM_Pooling_delay = System.Convert.ToInt32(Pooling_delay)

            ElseIf bool_extended_mode = True Then
                ' In extended mode both devices always receive the same pooling delay.
                instance_uv_vis_spectrometer.hardware_interface.COM_Pooling_delay = System.Convert.ToInt32(Pooling_delay)
                instance_nir_spectrometer.hardware_interface.COM_Pooling_delay = System.Convert.ToInt32(Pooling_delay)


            End If
        Else
            MsgBox("Value is not a valid integer. Please try again", 64 + 0, "Pooling delay")
        End If

    End Sub

    Private Sub mbar_sensor_settings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbar_sensor_settings.Click
        Dim check_operation_bool As Boolean = False
        Dim bool_password_protection As Boolean
        ' The sensor settings open only when the password dialog sets bool_password. Closing it
        ' without a match does nothing further.
        password_box.ShowDialog()
        bool_password_protection = password_box.bool_password
        If bool_password_protection = True Then

            Image_sensor.remove_all_tab_pages()
            'hardware mode is single
            If bool_simple_mode = True Then
                check_operation_bool = Image_sensor.renew_tab_pages(instance_common_spectrometer.string_comment_line_properties)
            Else
                check_operation_bool = Image_sensor.renew_tab_pages()
            End If


            ' renew_tab_pages returns False when the connected electronics cannot supply the
            ' sensor tabs. The dialog is then not shown.
            If check_operation_bool = True Then
                Image_sensor.ShowDialog(Me)
            Else
                MsgBox("Please make sure that the spectrometer contains SDCM3 electronics", 64 + 0, "Image sensor settings")
            End If

        End If

    End Sub
    Private Sub mbar_scan_delay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbar_scan_delay.Click

        Dim dummy_scan_delay As Integer
        If bool_simple_mode = True Then
            dummy_scan_delay = instance_common_spectrometer.general_properties._scan_delay
        ElseIf bool_extended_mode = True Then
            dummy_scan_delay = instance_uv_vis_spectrometer.general_properties._scan_delay
        End If
        'input box to set scan delay ,input check 
        Dim scan_delay As String
        Dim check_value As Integer 'dummy integer value to check whether input string is convertible to integer
        Dim general_parameters As struct_general_parameters
        ' Cancel, a non-integer or a value outside the 0 to 30000 ms range named in the prompt
        ' reaches the Else branch.
        scan_delay = InputBox("Please enter the scan delay in milliseconds. The value should be a valid integer." & vbNewLine & "The valid range is between 0 ms and 30000 ms", "Set Scan delay", dummy_scan_delay.ToString)
        If Integer.TryParse(scan_delay, check_value) AndAlso check_value >= 0 AndAlso check_value <= 30000 Then
            If bool_simple_mode = True Then
                ' The firmware is told the new delay first. The stored general_properties value is
                ' then read, changed and assigned back as a whole.
                instance_common_spectrometer.firmware_interface.set_scan_delay(scan_delay, instance_common_spectrometer)
                general_parameters = instance_common_spectrometer.general_properties
                general_parameters._scan_delay = System.Convert.ToInt32(scan_delay)
                instance_common_spectrometer.general_properties = general_parameters
            ElseIf bool_extended_mode = True Then
                ' In extended mode the firmware of both devices is set, and both instances' stored
                ' delay is updated.
                instance_uv_vis_spectrometer.firmware_interface.set_scan_delay(scan_delay, instance_uv_vis_spectrometer)
                instance_nir_spectrometer.firmware_interface.set_scan_delay(scan_delay, instance_nir_spectrometer)
                general_parameters = instance_uv_vis_spectrometer.general_properties
                general_parameters._scan_delay = System.Convert.ToInt32(scan_delay)
                instance_uv_vis_spectrometer.general_properties = general_parameters
                general_parameters = instance_nir_spectrometer.general_properties
                general_parameters._scan_delay = System.Convert.ToInt32(scan_delay)
                instance_nir_spectrometer.general_properties = general_parameters
            End If
            ' This message appears for any accepted value, in whichever mode branch ran.
            MsgBox("Operation completed successfully", 64 + 0, "Scan delay")
        Else
            MsgBox("Value is not a valid integer between 0 ms and 30000 ms. Please try again", 64 + 0, "Scan delay")
        End If
    End Sub
#End Region
#Region "Toolbar button : Hardware"
    Private Sub toolstrip_connect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbar_connect.Click, mbar_connect.Click
        ' The chart is cleared before connecting, so no plotted data from an earlier connection
        ' remains.
        Mschart.clear_all_ms_chart()
        'This section is executed after the Connect is pressed
        'in the newer version of the software, after the connect button is clicked, it displays
        'the user dialog selection what type of connection to be made with the hardware
        'by setting the flag using the returned value from user dialogue the software will automatically initiate the desired connection
        hardware_connection_type.query_for_hardware_connection_type()
        Try
            ' A connection is attempted only when the user chose a connection type in the query
            ' dialog.
            If hardware_connection_type.hardware_query_success Then
                Call connect_button_execute()
                ' The cut-off wavelength tool is enabled only for the two-device extended mode.
                ' Disconnecting disables it again.
                If bool_extended_mode Then tbar_cutoff_wavelength.Enabled = True
            Else
                MsgBox("Please selection a hardware connection type", 64 + 0, "Failure-Hardware connection")
            End If
        Catch ex As Exception
            ' The last frame of an exception's trace is the method that caught it. This therefore
            ' reports this handler and the line of the failing call in it. The line number shows
            ' as 0 when no symbol file is present.
            Dim st As New StackTrace(ex, True)
            MsgBox(st.GetFrame(st.FrameCount - 1).GetMethod().ToString() + vbCrLf + st.GetFrame(st.FrameCount - 1).GetFileLineNumber().ToString)
        End Try
    End Sub
    Private Sub toolstrip_disconnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbar_disconnect.Click, mbar_disconnect.Click
        Mschart.clear_all_ms_chart()
        ' The SC30 and SC30T availability flags are cleared so data from the old connection is not
        ' reported as available after a reconnect.
        bool_SC30_dataset_available = False
        bool_SC30T_dataset_available = False
        disconnect_button_execute()
        tbar_cutoff_wavelength.Enabled = False
    End Sub
    Private Sub tbar_dark_measurement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbar_dark.Click, mbar_dark.Click
        'this function initiates the dark measurement
        Me.tbar_dark.Enabled = False
        Me.Refresh()
        If bool_continuous_mode = True Then
            'set the flag for dark measured by button click for continuous mode measurement user interface
            continuous_measurement_triggered_by = Continuous_trigger.Dark


            'set the x axis of zed graph for the dark
            If bool_simple_mode Then
                Call ZED_X_axis_title_and_label(instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_common_spectrometer.general_properties._pixel_per_line, 0)
            ElseIf bool_extended_mode Then
                ' In extended mode the axis spans from the UV-VIS minimum to the NIR maximum
                ' wavelength. The pixel count is both devices' pixels minus one, for example 2048
                ' + 256 - 1 = 2303.
                Call ZED_X_axis_title_and_label(instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength, (instance_uv_vis_spectrometer.general_properties._pixel_per_line + instance_nir_spectrometer.general_properties._pixel_per_line) - 1, 0)
            End If
            Zed_graph_module.ZED_Y_axis_title_and_label_dark()

            ' RunWorkerAsync throws if the worker is already busy. The call returns at once, so
            ' the code below runs while the measurement continues.
            bgwrk_dark.WorkerSupportsCancellation = True
            bgwrk_dark.RunWorkerAsync()
        Else
            Call execute_dark_measurement()

        End If
        ' In continuous mode the dark button is left disabled here, and button states are handed
        ' to buttons_if_continuous_measurement_start. Only single measurements re-enable it here.
        If bool_continuous_mode = True Then
            Call buttons_if_continuous_measurement_start()
        Else
            Me.tbar_dark.Enabled = True
            Call buttons_after_dark_measurement()


        End If

        Me.Refresh()
    End Sub
    Private Sub tbar_reference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbar_reference.Click, mbar_reference.Click

        'This subroutine is used to measure reference data
        Call data_processing_tools_status()
        Me.tbar_reference.Enabled = False
        Me.Refresh()
        If bool_continuous_mode = True Then
            'set the flag for reference measured by button click for continuous mode measurement user interface
            continuous_measurement_triggered_by = Continuous_trigger.Reference
            'set the x axis of zed graph for the reference
            If bool_simple_mode Then
                Call ZED_X_axis_title_and_label(instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength, instance_common_spectrometer.general_properties._pixel_per_line, 0)
            ElseIf bool_extended_mode Then
                Call ZED_X_axis_title_and_label(instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength, instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength, (instance_uv_vis_spectrometer.general_properties._pixel_per_line + instance_nir_spectrometer.general_properties._pixel_per_line) - 1, 0)
            End If
            Zed_graph_module.ZED_Y_axis_title_and_label_reference()


            ' The reference worker follows the same rules as the dark worker: it starts
            ' asynchronously, and the button stays disabled in continuous mode.
            bgwrk_reference.WorkerSupportsCancellation = True
            bgwrk_reference.RunWorkerAsync()
        Else
            Call execute_reference_measurement()

        End If
        If bool_continuous_mode = True Then
            Call buttons_if_continuous_measurement_start()
        Else
            ' After a single reference measurement the button is re-enabled before the
            ' post-measurement button states are applied.
            Me.tbar_reference.Enabled = True
            Call buttons_after_reference_measurement()


        End If
        Me.Refresh()
    End Sub

#End Region
End Class
