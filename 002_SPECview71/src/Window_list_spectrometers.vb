' Lets the user pick spectrometers found on COM ports and then connects the application to the
' chosen device or pair of devices. show_available_spectrometers drives the scan. It asks the
' shared hardware interface for ports, can narrow them with a WMI device query, and opens each
' port to read its data rate, electronic type and serial number into parallel field arrays. It
' then sorts the results into a UV/VIS grid and an NIR grid and shows this form as a modal dialog.
' On OK, the selected rows decide whether one instance or a UV/VIS plus NIR pair of
' spectrometer_communication objects is built on GUI. Each instance gets a firmware class chosen
' from the electronic type, and then has its parameters, comment block, SC30 dataset and
' irradiance file loaded. Status text goes out through shared events, and
' toggle_settings_visibility rearranges the main window for the chosen mode.
Imports System.Timers
Imports System.IO.Ports
Imports System.Globalization
Imports System.Management
Imports System.ComponentModel
Public Class Window_list_spectrometers

    ''' <summary>
    ''' Shared events, so handlers attach to the class rather than to one form instance; this class
    ''' raises them around the scan and the connection to report progress.
    ''' </summary>
    Friend Shared Event event_show_status_of_operation(ByVal txt As String)
    Friend Shared Event event_close_status_of_operation()
    Friend Shared Event event_update_status_bar(ByVal txt As String)
    Friend Shared Event event_reset_status_bar()

#Region "Declaration of global variables"
    ''' <summary>
    ''' Mirrors the text of the item selected in cmb_connection_mode; it is refreshed by the combo
    ''' box's change handler and passed on when connecting.
    ''' </summary>
    Dim curr_operation_mode As String = ""
    ''' <summary>
    ''' Parallel arrays filled by _pelredex_com_devices: entry x of each array describes the same
    ''' probed port, and append_pelredex_spectrometers_to_datagrid walks them together by index.
    ''' </summary>
    Dim list_device_id(-1) As String
    Dim list_data_rate(-1) As Integer
    Dim list_spectrometer_serial_number(-1) As String
    Dim list_spectrometer_electronic_type(-1) As String
    ''' <summary>
    ''' Number of rows added to each grid in the current scan; they also serve as the index of the
    ''' next row to style, and together they decide whether the extended mode can be offered.
    ''' </summary>
    Dim uv_device_count As Integer = 0
    Dim nir_device_count As Integer = 0
    ''' <summary>
    ''' Values copied from the row the user last clicked in each grid; cell 1 text is converted to
    ''' Integer on assignment.
    ''' </summary>
    Dim curr_UV_spectrometer_in_use As String = ""
    Dim curr_UV_spectrometer_baud_rate As Integer = 0
    Dim curr_UV_spectrometer_in_use_serial_number As String = ""
    Dim curr_NIR_spectrometer_in_use As String = ""
    Dim curr_NIR_spectrometer_baud_rate As Integer = 0
    Dim curr_NIR_spectrometer_in_use_serial_number As String = ""
    ''' <summary>
    ''' Scratch buffer reused by both get_general_parameters methods for each raw firmware reply
    ''' before it is parsed.
    ''' </summary>
    Dim output_string As String = ""
    ''' <summary>
    ''' Set to True once a simple or extended connection has been built; this class only ever
    ''' assigns True to it.
    ''' </summary>
    Friend Shared connection_success As Boolean = False

#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Runs the whole scan in order: fetch ports, reset the grids, pick rate lists, optionally
    ''' filter ports, probe each port, fill the grids, then show the dialog. The call returns only
    ''' after the user closes the dialog, because the form is shown with ShowDialog.
    ''' </summary>
    Public Sub show_available_spectrometers()

#Region "Declaration of local variables"
        Dim list_of_devices_found As String() = Nothing
#End Region

#Region "Retrieving list of available spectrometers"

        ' The device search must run first because list_of_devices_found is read from the same
        ' hardware interface right after it.
        GUI.instance_hardware_interface.find_available_devices()

        list_of_devices_found = GUI.instance_hardware_interface.list_of_devices_found

        RaiseEvent event_show_status_of_operation("Initializing list of available spectrometers")

#End Region

#Region "Initialise spectrometer datagrid view"
        clear_data_grid_view()
        ' Starts every scan in the first (simple) mode; show_spectrometers_list moves to index 1
        ' only when both grids end up with devices.
        cmb_connection_mode.SelectedIndex = 0
        curr_operation_mode = cmb_connection_mode.SelectedItem
        init_DataGridView()

        ReDim GUI.instance_hardware_interface.supported_data_rates(1)

#End Region

#Region "Handle different COM port connection preferences "

        ' The USB-only setting picks a two-entry data rate list and filters the ports through the
        ' WMI query; otherwise a five-entry rate list is used and every reported port is probed.
        If GUI.bool_search_only_usb = True Then

            Label1.Text = "Searched only for USB devices"
            GUI.instance_hardware_interface.supported_data_rates = New Integer() {115200, 3000000}

            ' Passed ByRef, so the filtered list replaces only this local array, which is probed
            ' next; the hardware interface's own list keeps its earlier contents.
            search_valid_devices_in_registry(list_of_devices_found)
        Else
            Label1.Text = "Searched for both USB and serial devices"
            GUI.instance_hardware_interface.supported_data_rates = New Integer() {38400, 115200, 230400, 921600, 3000000}

        End If

#End Region

#Region "Getting user information"

        ' Counts the ports about to be probed, after any USB filtering, not the spectrometers
        ' finally shown.
        RaiseEvent event_update_status_bar(list_of_devices_found.Length.ToString & " spectrometer found")

#End Region

#Region "MAIN: Identifying pelredex spectrometers"

        ' A failure while probing one port stops the loop; the grid is still filled, and the ports
        ' probed so far are shown because unfinished entries are skipped.
        Try
            identify_pelredex_spectrometers(list_of_devices_found)

        Catch exp As Exception
            MsgBox(exp.ToString)
        End Try

        ' Runs outside the Try, so the grids are filled from whatever the probe completed.
        append_pelredex_spectrometers_to_datagrid()

        RaiseEvent event_close_status_of_operation()
        RaiseEvent event_reset_status_bar()
#End Region

        list_of_devices_found = Nothing

#Region "Show list of spectrometers"
        ' Blocks here until OK or Cancel closes the dialog.
        show_spectrometers_list()

#End Region

    End Sub

#Region "Initialise and clear datagrid"

    ''' <summary>
    ''' Both grids get the same four columns, so the cell indexes 0 to 3 that the connection code
    ''' reads mean the same thing in either grid.
    ''' </summary>
    Private Sub init_DataGridView()
#Region "Column creation"
        DataGridView_UV_VIS.ColumnCount = 4
        DataGridView_UV_VIS.Columns(0).Name = "Port number"
        DataGridView_UV_VIS.Columns(1).Name = "Baud rate"
        DataGridView_UV_VIS.Columns(2).Name = "Serial number"
        DataGridView_UV_VIS.Columns(3).Name = "Electronic type"

        DataGridView_NIR.ColumnCount = 4
        DataGridView_NIR.Columns(0).Name = "Port number"
        DataGridView_NIR.Columns(1).Name = "Baud rate"
        DataGridView_NIR.Columns(2).Name = "Serial number"
        DataGridView_NIR.Columns(3).Name = "Electronic type"

        DataGridView_NIR.Columns(0).Width = 102
        DataGridView_NIR.Columns(1).Width = 102
        DataGridView_NIR.Columns(2).Width = 102
        DataGridView_NIR.Columns(3).Width = 102
        DataGridView_UV_VIS.Columns(0).Width = 102
        DataGridView_UV_VIS.Columns(1).Width = 102
        DataGridView_UV_VIS.Columns(2).Width = 102
        DataGridView_UV_VIS.Columns(3).Width = 102

        DataGridView_UV_VIS.ReadOnly = True
        DataGridView_NIR.ReadOnly = True


        ' The electronic type column stays hidden but still holds its value; the connection code
        ' reads cell 3 to choose the firmware class.
        DataGridView_UV_VIS.Columns(3).Visible = False
        DataGridView_NIR.Columns(3).Visible = False

#End Region
        DataGridView_UV_VIS.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView_UV_VIS.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        DataGridView_NIR.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView_NIR.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' Only rows are removed; the columns from init_DataGridView remain and are rebuilt by it
    ''' anyway.
    ''' </summary>
    Private Sub clear_data_grid_view()


        DataGridView_UV_VIS.Rows.Clear()
        DataGridView_NIR.Rows.Clear()

    End Sub

#End Region

#Region "Search available spectrometers"
    ''' <summary>
    ''' Narrows the caller's port list to ports whose Plug and Play entry matches the manufacturer
    ''' and name filters, and returns the result through the ByRef array. A port that matches more
    ''' than one list entry, or appears twice in the list, is added once per match.
    ''' </summary>
    Private Sub search_valid_devices_in_registry(ByRef available_spectrometers As String())
        Dim valid_device_list(-1) As String
        Dim valid_device_count As Integer = 0

        Dim name As String
        ' Queries every Plug and Play entity through WMI; the Using block disposes the searcher
        ' when the loop ends.
        Dim search_device As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM WIN32_PnPEntity")

        Using search_device
            For Each device_properties As ManagementObject In search_device.Get()
                ' Only entries whose caption holds "(COM" are serial ports and are looked at
                ' further.
                If InStr(device_properties.Item("Caption"), "(COM") > 0 Then
                    Console.WriteLine("serial port : {0}", device_properties.Item("Caption"))
                    name = device_properties.Item("Name").ToString

#Region " Search for pelredex devices "

                    ' The Or operators evaluate every test. An entry qualifies when one of the
                    ' manufacturer or device ID checks matches and its name is one of the two
                    ' listed USB serial port names.
                    If (device_properties.Item("Manufacturer").ToString.Contains("FTDI") Or device_properties.Item("Manufacturer").ToString.Contains("JETI") Or device_properties.Item("DeviceID").ToString.Contains("VID_0C6C")) And (name.Contains("USB Serial Port") Or name.Contains("Serielles USB-Gerät")) Then

                        For index = 0 To available_spectrometers.Length - 1
                            ' Wrapping the port in parentheses makes the match exact, so "(COM1)"
                            ' does not match a name ending in "(COM10)".
                            If name.Contains("(" & available_spectrometers(index) & ")") Then

                                ReDim Preserve valid_device_list(valid_device_count)
                                ' Takes the text from "COM" up to but not including the last
                                ' character. For "USB Serial Port (COM3)", "COM" starts at 17 and
                                ' the length is 22, giving 22 - 1 - 17 = 4 characters, "COM3".
                                Dim starting_position As Integer = name.IndexOf("COM")
                                Dim final_position As Integer = name.Length - 1 - starting_position
                                valid_device_list(valid_device_count) = name.Substring(starting_position, final_position)
                                valid_device_count += 1
                            End If

                        Next

                    End If

#End Region

                End If

            Next
        End Using

        ' Replaces the caller's array with a new one of exactly the valid count; with no match it
        ' becomes an empty array, and the probe loop then does nothing.
        ReDim available_spectrometers(0 To valid_device_list.Length - 1)
        valid_device_list.CopyTo(available_spectrometers, 0)

    End Sub

    ''' <summary>
    ''' Probes only when the COM port connection type is active; otherwise the parallel lists keep
    ''' their contents from before.
    ''' </summary>
    Private Sub identify_pelredex_spectrometers(ByVal available_spectrometers As String())
        If hardware_connection_type.com_port_connection = True Then
            _pelredex_com_devices(available_spectrometers)
        End If
    End Sub

    ''' <summary>
    ''' Opens each port in turn, reads its data rate, electronic type and serial number, and closes
    ''' it again before moving on, so at most one probe connection is open at a time.
    ''' </summary>
    Private Sub _pelredex_com_devices(ByVal available_spectrometers As String())

        ' Sizes every parallel array to the port count, so an index x refers to the same port in
        ' all four; an empty list gives zero-length arrays.
        ReDim list_data_rate(available_spectrometers.Length - 1)
        ReDim list_device_id(available_spectrometers.Length - 1)
        ReDim list_spectrometer_serial_number(available_spectrometers.Length - 1)
        ReDim list_spectrometer_electronic_type(available_spectrometers.Length - 1)



        For x = 0 To available_spectrometers.Length - 1

            ' device_id is set before open_connection, and the same port name is also passed to
            ' every call.
            GUI.instance_hardware_interface.device_id = available_spectrometers(x)
            GUI.instance_hardware_interface.open_connection(available_spectrometers(x))
            list_data_rate(x) = GUI.instance_hardware_interface.sync_data_rate(available_spectrometers(x))

            list_spectrometer_electronic_type(x) = GUI.instance_hardware_interface.sync_electronic_type(available_spectrometers(x))
            list_spectrometer_serial_number(x) = GUI.instance_hardware_interface.get_spectrometer_serial_no(available_spectrometers(x))

            ' The port name is stored only after all three reads return, so an entry left Nothing
            ' marks a probe that threw part way through.
            list_device_id(x) = available_spectrometers(x)
            GUI.instance_hardware_interface.close_connection(available_spectrometers(x))

        Next

    End Sub

    ''' <summary>
    ''' Sorts each probed port into the NIR or UV/VIS grid from its electronic type and, for some
    ''' types, from the first two characters of its serial number. A port whose type matches no
    ''' branch appears in neither grid.
    ''' </summary>
    Private Sub append_pelredex_spectrometers_to_datagrid()

        ' Counting restarts each scan because the grids were cleared and row indexes start at zero
        ' again.
        uv_device_count = 0
        nir_device_count = 0

        For index = 0 To list_device_id.Length - 1

            ' Ports whose probe did not finish are left out of the grids.
            If list_device_id(index) Is Nothing Then Continue For

            ' The tests run top to bottom and the first match wins, so a type containing "BIM" is
            ' never checked for an SDCM name.
            If list_spectrometer_electronic_type(index).Contains("BIM") Then

                ' The displayed serial gets "24" prepended for BIM devices; for example, a
                ' reported "12345" shows as "2412345".
                DataGridView_NIR.Rows.Add(list_device_id(index).ToString, list_data_rate(index).ToString, "24" & list_spectrometer_serial_number(index), list_spectrometer_electronic_type(index))

                ' nir_device_count equals the index of the row just added, because rows are
                ' appended in order into a grid emptied before the scan.
                DataGridView_NIR.Rows(nir_device_count).ReadOnly = True
                DataGridView_NIR.Rows(nir_device_count).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                nir_device_count = nir_device_count + 1

            ElseIf list_spectrometer_electronic_type(index).Contains("SDCM2") Then

                ' SDCM2 devices always go to the UV/VIS grid, with "67" prepended to the serial.
                DataGridView_UV_VIS.Rows.Add(list_device_id(index).ToString, list_data_rate(index).ToString, "67" & list_spectrometer_serial_number(index), list_spectrometer_electronic_type(index))
                DataGridView_UV_VIS.Rows(uv_device_count).ReadOnly = True
                DataGridView_UV_VIS.Rows(uv_device_count).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                uv_device_count = uv_device_count + 1


            ElseIf list_spectrometer_electronic_type(index).Contains("SDCM3") And list_spectrometer_serial_number(index).Substring(0, 2).Contains("24") Then

                ' SDCM3 devices are split by the first two serial characters, shown unchanged:
                ' "2412345" goes to NIR, and "67…" goes to UV/VIS in the next branch. A serial
                ' shorter than two characters makes Substring throw.
                DataGridView_NIR.Rows.Add(list_device_id(index).ToString, list_data_rate(index).ToString, list_spectrometer_serial_number(index), list_spectrometer_electronic_type(index))
                DataGridView_NIR.Rows(nir_device_count).ReadOnly = True
                DataGridView_NIR.Rows(nir_device_count).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                nir_device_count = nir_device_count + 1

            ElseIf list_spectrometer_electronic_type(index).Contains("SDCM3") And list_spectrometer_serial_number(index).Substring(0, 2).Contains("67") Then

                ' Any other SDCM3 prefix matches neither branch, so that device is not listed.
                DataGridView_UV_VIS.Rows.Add(list_device_id(index).ToString, list_data_rate(index).ToString, list_spectrometer_serial_number(index), list_spectrometer_electronic_type(index))
                DataGridView_UV_VIS.Rows(uv_device_count).ReadOnly = True
                DataGridView_UV_VIS.Rows(uv_device_count).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                uv_device_count = uv_device_count + 1

            ElseIf list_spectrometer_electronic_type(index).Contains("SDCM4") Then

                ' SDCM4 devices go to NIR only for a "24" prefix; every other prefix lands in
                ' UV/VIS. These rows keep the grid's default alignment.
                If list_spectrometer_serial_number(index).Substring(0, 2).Contains("24") Then

                    DataGridView_NIR.Rows.Add(list_device_id(index).ToString, list_data_rate(index).ToString, list_spectrometer_serial_number(index), list_spectrometer_electronic_type(index))
                    DataGridView_NIR.Rows(nir_device_count).ReadOnly = True
                    nir_device_count = nir_device_count + 1

                Else

                    DataGridView_UV_VIS.Rows.Add(list_device_id(index).ToString, list_data_rate(index).ToString, list_spectrometer_serial_number(index), list_spectrometer_electronic_type(index))
                    DataGridView_UV_VIS.Rows(uv_device_count).ReadOnly = True
                    uv_device_count = uv_device_count + 1

                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Offers the extended mode only when each grid has at least one device, then shows the form
    ''' modally, owned by GUI.
    ''' </summary>
    Private Sub show_spectrometers_list()

        ' Selecting index 1 raises SelectedIndexChanged, so curr_operation_mode follows. When the
        ' mode is not offered, the combo keeps index 0 and the enabled state it had, which
        ' FormClosed sets to disabled.
        If nir_device_count >= 1 And uv_device_count >= 1 Then
            cmb_connection_mode.Enabled = True
            cmb_connection_mode.SelectedIndex = 1
        End If
        ' Focus and StartPosition are set before ShowDialog, because the start position only
        ' counts when the form is shown.
        Me.Focus()
        Me.BringToFront()
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ActiveControl = cmb_connection_mode
        Me.ShowDialog(GUI)

    End Sub
#End Region

    ''' <summary>
    ''' Clearing the selection when a grid is shown means nothing is pre-selected, so OK with no
    ''' click reports that no device is selected.
    ''' </summary>
    Private Sub DataGridView_NIR_VisibleChanged(sender As Object, e As EventArgs) Handles DataGridView_NIR.VisibleChanged
        DataGridView_NIR.ClearSelection()
    End Sub

    Private Sub DataGridView_UV_VIS_VisibleChanged(sender As Object, e As EventArgs) Handles DataGridView_UV_VIS.VisibleChanged
        DataGridView_UV_VIS.ClearSelection()
    End Sub

    ''' <summary>
    ''' Resets counts, rows and the mode combo so the next show_available_spectrometers starts from
    ''' an empty dialog.
    ''' </summary>
    Private Sub Window_list_spectrometers_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        uv_device_count = 0
        nir_device_count = 0

        DataGridView_NIR.Rows.Clear()
        DataGridView_UV_VIS.Rows.Clear()
        cmb_connection_mode.Enabled = False
    End Sub

    ''' <summary>
    ''' Wired to the combo box's Click event, so opening the mode list clears both grids' selections
    ''' before a mode is chosen.
    ''' </summary>
    Private Sub cmb_connection_mode_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmb_connection_mode.Click
        DataGridView_UV_VIS.ClearSelection()
        DataGridView_NIR.ClearSelection()
    End Sub

#Region "DataGridView Event Handlers"

    ''' <summary>
    ''' Records the clicked NIR row as the current NIR choice; it also handles content clicks, so
    ''' one click can run it twice with the same result.
    ''' </summary>
    Private Sub DataGridView_NIR_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_NIR.CellClick, DataGridView_NIR.CellContentClick

        ' In simple mode only one device may be chosen, so a click in this grid drops any UV/VIS
        ' selection; in extended mode both selections stay.
        If cmb_connection_mode.SelectedIndex = 0 Then
            DataGridView_UV_VIS.ClearSelection()
        End If

        For Each row As DataGridViewRow In DataGridView_NIR.Rows
            ' Here you can do whatever you want with the cell
            If row.Selected = True Then

                If row.IsNewRow = False Then
                    ' Header clicks report row index -1 and are ignored, so no values are read
                    ' from a header.
                    If e.RowIndex >= 0 Then

                        ' Selecting entire row based on above cell
                        Dim index_of_curr_cell As Integer = e.RowIndex
                        DataGridView_NIR.Rows(index_of_curr_cell).Selected = True
                        ' The fields take values from the clicked row given by e.RowIndex, not
                        ' from the row found by the loop; baud rate text is converted to Integer
                        ' here.
                        curr_NIR_spectrometer_in_use = DataGridView_NIR.Item(0, index_of_curr_cell).Value
                        curr_NIR_spectrometer_baud_rate = DataGridView_NIR.Item(1, index_of_curr_cell).Value
                        curr_NIR_spectrometer_in_use_serial_number = DataGridView_NIR.Item(2, index_of_curr_cell).Value

                    End If
                ElseIf row.IsNewRow = True Then
                    ' The grid's placeholder row for new entries is never left selected.
                    row.Selected = False
                End If


            End If

        Next

    End Sub

    ''' <summary>
    ''' Same logic as the NIR handler, mirrored: in simple mode it clears the NIR selection and
    ''' stores the clicked UV/VIS row's port, baud rate and serial.
    ''' </summary>
    Private Sub DataGridView_UV_VIS_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_UV_VIS.CellClick, DataGridView_UV_VIS.CellContentClick

        If cmb_connection_mode.SelectedIndex = 0 Then
            DataGridView_NIR.ClearSelection()
        End If

        For Each row As DataGridViewRow In DataGridView_UV_VIS.Rows
            ' Here you can do whatever you want with the cell
            If row.Selected = True Then

                If row.IsNewRow = False Then
                    If e.RowIndex >= 0 Then

                        ' Selecting entire row based on above cell
                        Dim index_of_curr_cell As Integer = e.RowIndex
                        DataGridView_UV_VIS.Rows(index_of_curr_cell).Selected = True

                        curr_UV_spectrometer_in_use = DataGridView_UV_VIS.Item(0, index_of_curr_cell).Value
                        curr_UV_spectrometer_baud_rate = DataGridView_UV_VIS.Item(1, index_of_curr_cell).Value
                        curr_UV_spectrometer_in_use_serial_number = DataGridView_UV_VIS.Item(2, index_of_curr_cell).Value

                    End If
                ElseIf row.IsNewRow = True Then
                    row.Selected = False
                End If


            End If

        Next

    End Sub

    ''' <summary>
    ''' Handles both the index and value change events so curr_operation_mode always matches the
    ''' combo, including when show_spectrometers_list changes the index in code.
    ''' </summary>
    Private Sub cmb_connection_mode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_connection_mode.SelectedIndexChanged, cmb_connection_mode.SelectedValueChanged
        curr_operation_mode = cmb_connection_mode.SelectedItem
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' The form closes even when the connection attempt stops early, such as after the "no device
    ''' selected" message.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The connection reads the grid rows and selections, so it runs before Close: the
        ' FormClosed cleanup empties the grids (under Mono already inside Close).
        connect_to_user_selected_spectrometer()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without creating any spectrometer instance; FormClosed still clears the grids and
    ''' counts.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks that something is selected and then hands over to the mode-specific setup; the grids
    ''' allow at most one selected row each in practice, because the checks test for exactly one.
    ''' </summary>
    Private Sub connect_to_user_selected_spectrometer()

#Region "Getting settings for spectrometer"
        RaiseEvent event_update_status_bar("Getting the settings of the selected spectrometer...")

        ' Both grids empty of selection ends the attempt with a message, leaving the GUI instances
        ' as they were.
        If DataGridView_UV_VIS.SelectedRows.Count = 0 And DataGridView_NIR.SelectedRows.Count = 0 Then
            MsgBox("No device is selected for connection", vbInformation, "Spectrometer connectivity")
            Exit Sub
        End If

        ' One selected row in either grid is enough to continue; whether the pair required by the
        ' extended mode is present is checked next.
        If DataGridView_UV_VIS.SelectedRows.Count = 1 Or DataGridView_NIR.SelectedRows.Count = 1 Then
            get_user_selected_spectrometer_properties(curr_operation_mode)
        End If

#End Region

    End Sub

    ''' <summary>
    ''' Chooses the connection path from the combo index rather than from the passed text. Index 0
    ''' builds one shared instance from whichever grid has a selection. Index 1 requires one row in
    ''' each grid.
    ''' </summary>
    Private Sub get_user_selected_spectrometer_properties(ByRef txt As String)

#Region "Simple mode"
        ' Simple mode: the main window layout is switched first, then the single instance is
        ' created; connection_success is set even though this method has no failure check.
        If cmb_connection_mode.SelectedIndex = 0 Then
            toggle_settings_visibility("simple_mode")
            GUI.bool_simple_mode = True
            GUI.dividedView = False
            either_uv_vis_or_nir_communication()
            connection_success = True
            Exit Sub

        End If
#End Region

#Region "Extended mode"
        If cmb_connection_mode.SelectedIndex = 1 Then

            ' Extended mode only proceeds with exactly one row selected in each grid; otherwise it
            ' shows a message and leaves connection_success unchanged.
            If DataGridView_UV_VIS.SelectedRows.Count = 1 And DataGridView_NIR.SelectedRows.Count = 1 Then

                toggle_settings_visibility("extended_mode")
                GUI.bool_extended_mode = True
                GUI.dividedView = True
                both_uv_vis_and_nir_communication()
                connection_success = True

            Else
                MsgBox("Please select one device from both UV/VIS and NIR category", vbInformation, "SPECview 7.1")
            End If
        End If

#End Region

    End Sub


#End Region

#Region "UV connection"

    ''' <summary>
    ''' Builds GUI.instance_common_spectrometer from the single selected row. A UV/VIS selection
    ''' takes precedence if both grids happen to have one.
    ''' </summary>
    Private Sub either_uv_vis_or_nir_communication()

        Dim device_id, serial_number, electronic_type As String
        Dim data_rate As Integer

        If DataGridView_UV_VIS.SelectedRows.Count = 1 Then

            ' Reads port, rate, serial and the hidden electronic type from the selected row's
            ' cells; the rate text converts to Integer on assignment.
            device_id = DataGridView_UV_VIS.Rows(DataGridView_UV_VIS.SelectedRows(0).Index).Cells(0).Value
            data_rate = DataGridView_UV_VIS.Rows(DataGridView_UV_VIS.SelectedRows(0).Index).Cells(1).Value
            serial_number = DataGridView_UV_VIS.Rows(DataGridView_UV_VIS.SelectedRows(0).Index).Cells(2).Value
            electronic_type = DataGridView_UV_VIS.Rows(DataGridView_UV_VIS.SelectedRows(0).Index).Cells(3).Value


            create_instance_UV_VIS(device_id, data_rate, serial_number, electronic_type)

            ' Must follow create_instance_UV_VIS, because it reads from the firmware interface and
            ' connection that call placed on GUI.instance_common_spectrometer.
            get_UV_device_properties(GUI.instance_common_spectrometer, device_id, data_rate, serial_number, electronic_type)
            GUI.bool_temperature_function_possible = True
            RaiseEvent event_reset_status_bar()

        ElseIf DataGridView_NIR.SelectedRows.Count = 1 Then
            ' Same sequence for an NIR device, using the NIR factory, which also accepts BIM
            ' electronics.
            device_id = DataGridView_NIR.Rows(DataGridView_NIR.SelectedRows(0).Index).Cells(0).Value
            data_rate = DataGridView_NIR.Rows(DataGridView_NIR.SelectedRows(0).Index).Cells(1).Value
            serial_number = DataGridView_NIR.Rows(DataGridView_NIR.SelectedRows(0).Index).Cells(2).Value
            electronic_type = DataGridView_NIR.Rows(DataGridView_NIR.SelectedRows(0).Index).Cells(3).Value
            create_instance_NIR(device_id, data_rate, serial_number, electronic_type)
            get_NIR_device_properties(GUI.instance_common_spectrometer, device_id, data_rate, serial_number, electronic_type)
            GUI.bool_temperature_function_possible = True
            RaiseEvent event_reset_status_bar()
        End If

    End Sub

    ''' <summary>
    ''' Builds the separate UV/VIS and NIR instances used in extended mode from the two selected
    ''' rows.
    ''' </summary>
    Private Sub both_uv_vis_and_nir_communication()

        Dim device_id_combined(-1) As String
        Dim data_rate_combined(-1) As Integer
        Dim serial_number_combined(-1) As String
        Dim electronic_type_combined(-1) As String


        ' Two-slot arrays: slot 0 always carries the UV/VIS row and slot 1 the NIR row, which is
        ' the order create_instance_UV_VIS_NIR expects.
        ReDim device_id_combined(1)
        ReDim data_rate_combined(1)
        ReDim serial_number_combined(1)
        ReDim electronic_type_combined(1)

        If DataGridView_UV_VIS.SelectedRows.Count = 1 And DataGridView_NIR.SelectedRows.Count = 1 Then

            device_id_combined(0) = DataGridView_UV_VIS.Rows(DataGridView_UV_VIS.SelectedRows(0).Index).Cells(0).Value
            data_rate_combined(0) = DataGridView_UV_VIS.Rows(DataGridView_UV_VIS.SelectedRows(0).Index).Cells(1).Value
            serial_number_combined(0) = DataGridView_UV_VIS.Rows(DataGridView_UV_VIS.SelectedRows(0).Index).Cells(2).Value
            electronic_type_combined(0) = DataGridView_UV_VIS.Rows(DataGridView_UV_VIS.SelectedRows(0).Index).Cells(3).Value

            device_id_combined(1) = DataGridView_NIR.Rows(DataGridView_NIR.SelectedRows(0).Index).Cells(0).Value
            data_rate_combined(1) = DataGridView_NIR.Rows(DataGridView_NIR.SelectedRows(0).Index).Cells(1).Value
            serial_number_combined(1) = DataGridView_NIR.Rows(DataGridView_NIR.SelectedRows(0).Index).Cells(2).Value
            electronic_type_combined(1) = DataGridView_NIR.Rows(DataGridView_NIR.SelectedRows(0).Index).Cells(3).Value


            ' The instances are created before their properties are read, because the property
            ' readers talk to the firmware interfaces that this call assigns.
            create_instance_UV_VIS_NIR(device_id_combined, data_rate_combined, serial_number_combined, electronic_type_combined)
            get_UV_device_properties(GUI.instance_uv_vis_spectrometer, device_id_combined(0), data_rate_combined(0), serial_number_combined(0), electronic_type_combined(0))
            get_NIR_device_properties(GUI.instance_nir_spectrometer, device_id_combined(1), data_rate_combined(1), serial_number_combined(1), electronic_type_combined(1))
            GUI.bool_temperature_function_possible = True

        End If

        ' Runs after both property reads, so in extended mode curve-fitting entry 4 ends unchecked
        ' and the SC30 flag false, whatever the reads set.
        GUI.clb_curvefitting.SetItemCheckState(4, CheckState.Unchecked)
        GUI.bool_SC30_dataset_available = False
        RaiseEvent event_reset_status_bar()

    End Sub

#End Region

#Region "Create instance of spectrometer"

#Region "Create spectrometer instance for uv connection"
    ''' <summary>
    ''' Replaces GUI.instance_common_spectrometer with a new instance on a COM port connection, then
    ''' attaches a firmware class chosen from the electronic type.
    ''' </summary>
    Private Sub create_instance_UV_VIS(ByVal device_id As String, ByVal data_rate As Integer, ByVal serial_number As String, ByVal electronic_type As String)

#Region "Hardware interface creation"
        'If COM_port
        If GUI.bool_COM_port = True Then

            ' Only in COM port mode is a new instance created and the port opened; otherwise the
            ' firmware class below is attached to whatever instance GUI already holds.
            GUI.instance_common_spectrometer = New spectrometer_communication
            GUI.instance_common_spectrometer.hardware_interface = New COM_port

            GUI.instance_common_spectrometer.hardware_interface.device_id = device_id
            GUI.instance_common_spectrometer.hardware_interface.data_rate = data_rate
            ' The device search runs on the new COM_port object before open_connection, which
            ' takes the port name from the selected row.
            GUI.instance_common_spectrometer.hardware_interface.find_available_devices()
            GUI.instance_common_spectrometer.hardware_interface.open_connection(device_id)

        End If
#End Region

#Region "Firmware interface creation"

        electronic_type = electronic_type.Trim
        ' Select Case True takes the first case whose test is true, so the check order decides
        ' ties. A type matching none of SDCM2, SDCM3 or SDCM4 leaves firmware_interface unassigned
        ' here.
        Select Case True

            Case electronic_type.Contains("SDCM2")
                GUI.instance_common_spectrometer.firmware_interface = New SDCM2

            Case electronic_type.Contains("SDCM3")
                GUI.instance_common_spectrometer.firmware_interface = New SDCM3

            Case electronic_type.Contains("SDCM4")
                GUI.instance_common_spectrometer.firmware_interface = New SDCM4

        End Select
#End Region

    End Sub

    ''' <summary>
    ''' Reads the device parameters and comment block, then loads an SC30 dataset and an irradiance
    ''' table when they are available, updating the matching GUI flags. The comment block is cached
    ''' in a file named by the serial under My Documents\SPECview.
    ''' </summary>
    Private Sub get_UV_device_properties(ByRef instance_spectrometer As spectrometer_communication, ByVal device_id As String, ByVal data_rate As Integer, ByVal serial_number As String, ByVal electronic_type As String)

        Dim irr_filename As String

        RaiseEvent event_update_status_bar("Connecting to spectrometer at " & device_id & " with the baudrate: " & data_rate)

        ' For SDCM3 and SDCM4 the general parameters are read before the comment block; for other
        ' types the comment is read first. The general parameter reader takes the comment's device
        ' serial when it rewrites the spectrometer number.
        If electronic_type.Contains("SDCM3") Or electronic_type.Contains("SDCM4") Then

            get_general_parameters_uv_vis(instance_spectrometer, instance_spectrometer.general_properties, instance_spectrometer.string_comment_line_properties)
            instance_spectrometer.firmware_interface.get_1KB_comment(instance_spectrometer, instance_spectrometer.string_comment_line_properties, instance_spectrometer.format_converted_comment_line_properties, System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview\" & serial_number & "_comment.txt")

        Else
            instance_spectrometer.firmware_interface.get_1KB_comment(instance_spectrometer, instance_spectrometer.string_comment_line_properties, instance_spectrometer.format_converted_comment_line_properties, System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview\" & serial_number & "_comment.txt")
            get_general_parameters_uv_vis(instance_spectrometer, instance_spectrometer.general_properties, instance_spectrometer.string_comment_line_properties)
        End If

        ' A section value above 1 means the comment block points to an SC30 dataset. Item 4 of
        ' clb_curvefitting is the matching curve-fitting entry.
        If instance_spectrometer.format_converted_comment_line_properties.section > 1 Then

            get_SC30_dataset(instance_spectrometer, instance_spectrometer.general_properties, instance_spectrometer.string_comment_line_properties)
            GUI.bool_SC30_dataset_available = True
            GUI.status_of_data_processing_tools.bool_SC30 = True
            GUI.clb_curvefitting.SetItemCheckState(4, CheckState.Checked)
        Else
            GUI.bool_SC30_dataset_available = False
            GUI.status_of_data_processing_tools.bool_SC30 = False
            GUI.clb_curvefitting.SetItemCheckState(4, CheckState.Unchecked)
        End If

        ' An irradiance table is used only if a file named after the displayed serial exists. For
        ' example, serial "6712345" looks for "6712345_irradiance.txt"; without it, irradiance is
        ' switched off.
        irr_filename = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview\" & serial_number & "_irradiance.txt"

        If System.IO.File.Exists(irr_filename) Then
            get_irradiance_dataset(instance_spectrometer, irr_filename)
        Else
            GUI.bool_irradiance_possible = False

        End If

    End Sub

#End Region

#Region "Create spectrometer instance for nir connection"
    ''' <summary>
    ''' NIR counterpart of create_instance_UV_VIS: same COM port setup on
    ''' GUI.instance_common_spectrometer, with BIM accepted in place of SDCM2.
    ''' </summary>
    Private Sub create_instance_NIR(ByVal device_id As String, ByVal data_rate As Integer, ByVal serial_number As String, ByVal electronic_type As String)

#Region "Hardware interface creation"
        'If COM_port
        If GUI.bool_COM_port = True Then
            GUI.instance_common_spectrometer = New spectrometer_communication
            GUI.instance_common_spectrometer.hardware_interface = New COM_port
            GUI.instance_common_spectrometer.hardware_interface.device_id = device_id
            GUI.instance_common_spectrometer.hardware_interface.data_rate = data_rate
            GUI.instance_common_spectrometer.hardware_interface.find_available_devices()
            GUI.instance_common_spectrometer.hardware_interface.open_connection(device_id)
        End If
#End Region

#Region "Firmware interface creation"
        electronic_type = electronic_type.Trim
        Select Case True

            ' BIM is tested first; SDCM3 and SDCM4 follow, and no firmware class is assigned for
            ' any other type.
            Case electronic_type.Contains("BIM")
                GUI.instance_common_spectrometer.firmware_interface = New BIM

            Case electronic_type.Contains("SDCM3")
                GUI.instance_common_spectrometer.firmware_interface = New SDCM3

            Case electronic_type.Contains("SDCM4")
                GUI.instance_common_spectrometer.firmware_interface = New SDCM4

        End Select
#End Region

    End Sub


    ''' <summary>
    ''' NIR counterpart of get_UV_device_properties. It uses the NIR parameter reader, which also
    ''' loads the TEC and temperature values, and follows the same SC30 and irradiance steps.
    ''' </summary>
    Private Sub get_NIR_device_properties(ByRef instance_spectrometer As spectrometer_communication, ByVal device_id As String, ByVal data_rate As Integer, ByVal serial_number As String, ByVal electronic_type As String)

        Dim irr_filename As String

        RaiseEvent event_update_status_bar("Connecting to spectrometer at " & device_id & " with the baudrate: " & data_rate)

        If electronic_type.Contains("SDCM3") Or electronic_type.Contains("SDCM4") Then

            get_general_parameters_nir(instance_spectrometer, instance_spectrometer.general_properties, instance_spectrometer.string_comment_line_properties)
            instance_spectrometer.firmware_interface.get_1KB_comment(instance_spectrometer, instance_spectrometer.string_comment_line_properties, instance_spectrometer.format_converted_comment_line_properties, System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview\" & serial_number & "_comment.txt")

        Else
            instance_spectrometer.firmware_interface.get_1KB_comment(instance_spectrometer, instance_spectrometer.string_comment_line_properties, instance_spectrometer.format_converted_comment_line_properties, System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview\" & serial_number & "_comment.txt")
            get_general_parameters_nir(instance_spectrometer, instance_spectrometer.general_properties, instance_spectrometer.string_comment_line_properties)
        End If

        ' Same rule as for UV/VIS: a section value above 1 loads the SC30 dataset and checks
        ' curve-fitting entry 4; otherwise both are cleared.
        If instance_spectrometer.format_converted_comment_line_properties.section > 1 Then

            get_SC30_dataset(instance_spectrometer, instance_spectrometer.general_properties, instance_spectrometer.string_comment_line_properties)
            GUI.bool_SC30_dataset_available = True
            GUI.status_of_data_processing_tools.bool_SC30 = True
            GUI.clb_curvefitting.SetItemCheckState(4, CheckState.Checked)
        Else
            GUI.bool_SC30_dataset_available = False
            GUI.status_of_data_processing_tools.bool_SC30 = False
            GUI.clb_curvefitting.SetItemCheckState(4, CheckState.Unchecked)
        End If

        irr_filename = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview\" & serial_number & "_irradiance.txt"

        If System.IO.File.Exists(irr_filename) Then
            get_irradiance_dataset(instance_spectrometer, irr_filename)
        Else
            GUI.bool_irradiance_possible = False
        End If

    End Sub


#End Region

#Region "Create spectrometer instance for both uv and nir connection"
    ''' <summary>
    ''' Creates the two extended-mode instances from the paired arrays: slot 0 becomes
    ''' GUI.instance_uv_vis_spectrometer and slot 1 becomes GUI.instance_nir_spectrometer, each with
    ''' its own COM port and firmware class.
    ''' </summary>
    Private Sub create_instance_UV_VIS_NIR(ByVal device_id_combined() As String, ByVal data_rate_combined() As Integer, ByVal serial_number_combined() As String, ByVal electronic_type_combined() As String)

#Region "Create instance of UV for extended mode"

#Region "Hardware interface creation"

        ' The UV/VIS port is opened first, then the NIR port, so both connections are open
        ' together for extended mode.
        If GUI.bool_COM_port = True Then

            GUI.instance_uv_vis_spectrometer = New spectrometer_communication
            GUI.instance_uv_vis_spectrometer.hardware_interface = New COM_port

            GUI.instance_uv_vis_spectrometer.hardware_interface.device_id = device_id_combined(0)
            GUI.instance_uv_vis_spectrometer.hardware_interface.data_rate = data_rate_combined(0)
            GUI.instance_uv_vis_spectrometer.hardware_interface.find_available_devices()
            GUI.instance_uv_vis_spectrometer.hardware_interface.open_connection(device_id_combined(0))
        End If

#End Region

#Region "Firmware interface creation"

        ' Trimming writes back into the caller's array, because arrays are passed by reference
        ' even with ByVal.
        electronic_type_combined(0) = electronic_type_combined(0).Trim

        Select Case True

            Case electronic_type_combined(0).Contains("SDCM2")
                GUI.instance_uv_vis_spectrometer.firmware_interface = New SDCM2

            Case electronic_type_combined(0).Contains("SDCM3")
                GUI.instance_uv_vis_spectrometer.firmware_interface = New SDCM3

            Case electronic_type_combined(0).Contains("SDCM4")
                GUI.instance_uv_vis_spectrometer.firmware_interface = New SDCM4

        End Select

#End Region

#End Region

#Region "Create instance of NIR for extended mode"

#Region "Hardware interface creation"
        ' The NIR device gets an instance and port of its own, separate from the UV/VIS one.
        If GUI.bool_COM_port = True Then
            GUI.instance_nir_spectrometer = New spectrometer_communication
            GUI.instance_nir_spectrometer.hardware_interface = New COM_port

            GUI.instance_nir_spectrometer.hardware_interface.device_id = device_id_combined(1)
            GUI.instance_nir_spectrometer.hardware_interface.data_rate = data_rate_combined(1)
            GUI.instance_nir_spectrometer.hardware_interface.find_available_devices()
            GUI.instance_nir_spectrometer.hardware_interface.open_connection(device_id_combined(1))

        End If

#End Region

#Region "Firmware interface creation"
        electronic_type_combined(1) = electronic_type_combined(1).Trim
        Select Case True
            Case electronic_type_combined(1).Contains("BIM")
                GUI.instance_nir_spectrometer.firmware_interface = New BIM

            Case electronic_type_combined(1).Contains("SDCM3")
                GUI.instance_nir_spectrometer.firmware_interface = New SDCM3

            Case electronic_type_combined(1).Contains("SDCM4")
                GUI.instance_nir_spectrometer.firmware_interface = New SDCM4

        End Select
#End Region

#End Region

    End Sub
#End Region

#End Region

#Region "Update from firmware instance into spectrometer instance"

    ''' <summary>
    ''' Fills the general parameter structure from the firmware, one query at a time. A reply that
    ''' fails to parse is replaced by a fallback: the firmware default for pixel count and scan
    ''' delay, 0 for most numbers, and 1.1 for ADC gain.
    ''' </summary>
    Private Sub get_general_parameters_uv_vis(ByRef spectrometer_instance As spectrometer_communication, ByRef general_parameters As struct_general_parameters, ByRef comment_parameters As string_struct_spectrometer_comment)

        ' Fixed starting values, an integration time of 10 and an average of 1 scan, are set
        ' before any query.
        spectrometer_instance.integration_time = Convert.ToInt32(10.ToString)
        spectrometer_instance.average_scan = Convert.ToInt32(1.ToString)

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_pixel_count(spectrometer_instance)
        ' TryParse only decides between the reply and the fallback; on success the reply is
        ' converted again and that value is stored.
        If Integer.TryParse(output_string, general_parameters._pixel_per_line) = False Then
            general_parameters._pixel_per_line = spectrometer_instance.firmware_interface.default_pixel_count
        Else
            general_parameters._pixel_per_line = Convert.ToInt32(output_string)
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_scan_delay(spectrometer_instance)
        If Integer.TryParse(output_string, general_parameters._scan_delay) = False Then
            general_parameters._scan_delay = spectrometer_instance.firmware_interface.default_scan_delay
        Else
            general_parameters._scan_delay = Convert.ToInt32(output_string)
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_0(spectrometer_instance)
        ' The fit coefficients are tested with the current culture but stored from an en-US parse,
        ' so a dot is read as the decimal separator. For example, "0.25" is stored as 0.25.
        If Single.TryParse(output_string, general_parameters._fit_0) = False Then
            general_parameters._fit_0 = 0
        Else
            general_parameters._fit_0 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_1(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_1) = False Then
            general_parameters._fit_1 = 0
        Else
            general_parameters._fit_1 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_2(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_2) = False Then
            general_parameters._fit_2 = 0
        Else
            general_parameters._fit_2 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_3(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_3) = False Then
            general_parameters._fit_3 = 0
        Else
            general_parameters._fit_3 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_4(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_4) = False Then
            general_parameters._fit_4 = 0
        Else
            general_parameters._fit_4 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        ' Electronic type, voltage range, image sensor gain and spectrometer number are stored as
        ' returned, without parsing or fallback.
        general_parameters._electronic_type_and_version = spectrometer_instance.firmware_interface.get_electronic_type(spectrometer_instance)
        general_parameters._electronic_serial_number = spectrometer_instance.firmware_interface.get_electronic_serial_number(spectrometer_instance)

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_adc_offset_voltage(spectrometer_instance)
        If Integer.TryParse(output_string, general_parameters._adc_offset) = False Then
            general_parameters._adc_offset = 0
        Else
            general_parameters._adc_offset = Convert.ToInt32(output_string)
        End If

        general_parameters._adc_voltage_range = spectrometer_instance.firmware_interface.get_adc_voltage_range(spectrometer_instance)

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_adc_resolution(spectrometer_instance)

        If Integer.TryParse(output_string, general_parameters._adc_resolution) = False Then
            general_parameters._adc_resolution = 0
        Else
            general_parameters._adc_resolution = Convert.ToInt32(output_string)
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_adc_gain(spectrometer_instance)
        ' An unreadable gain reply leaves 1.1 rather than 0.
        If Single.TryParse(output_string, general_parameters._adc_gain) = False Then
            general_parameters._adc_gain = 1.1
        Else
            general_parameters._adc_gain = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_fast_scan_interval(spectrometer_instance)
        If Integer.TryParse(output_string, general_parameters._fast_scan_interval) = False Then
            general_parameters._fast_scan_interval = 0
        Else
            general_parameters._fast_scan_interval = Convert.ToInt32(output_string)
        End If

        general_parameters._image_sensor_pda_gain = spectrometer_instance.firmware_interface.get_imagesensor_gain(spectrometer_instance)

        general_parameters._spectrometer_serial_number = spectrometer_instance.firmware_interface.get_spectrometer_number(spectrometer_instance)

        ' When the stored spectrometer number contains "9999", it is overwritten with the comment
        ' block's device serial minus its first two characters, and the parameters are saved only
        ' if the write succeeded. For example, "6712345" is written as "12345".
        If general_parameters._spectrometer_serial_number <> Nothing Then
            If general_parameters._spectrometer_serial_number.Contains("9999") = True Then
                If spectrometer_instance.firmware_interface.set_spectrometer_number(comment_parameters.device_serial_no.Substring(2, (comment_parameters.device_serial_no.Length - 2)), spectrometer_instance) = True Then
                    spectrometer_instance.firmware_interface.save_parameters(spectrometer_instance)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same sequence as the UV/VIS reader, followed by the TEC settings, the current detector
    ''' temperature and the temperature offset.
    ''' </summary>
    Private Sub get_general_parameters_nir(ByRef spectrometer_instance As spectrometer_communication, ByRef general_parameters As struct_general_parameters, ByRef comment_parameters As string_struct_spectrometer_comment)

        spectrometer_instance.integration_time = Convert.ToInt32(10.ToString)
        spectrometer_instance.average_scan = Convert.ToInt32(1.ToString)

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_pixel_count(spectrometer_instance)
        If Integer.TryParse(output_string, general_parameters._pixel_per_line) = False Then
            general_parameters._pixel_per_line = spectrometer_instance.firmware_interface.default_pixel_count
        Else
            general_parameters._pixel_per_line = Convert.ToInt32(output_string)
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_scan_delay(spectrometer_instance)
        If Integer.TryParse(output_string, general_parameters._scan_delay) = False Then
            general_parameters._scan_delay = spectrometer_instance.firmware_interface.default_scan_delay
        Else
            general_parameters._scan_delay = Convert.ToInt32(output_string)
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_0(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_0) = False Then
            general_parameters._fit_0 = 0
        Else
            general_parameters._fit_0 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_1(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_1) = False Then
            general_parameters._fit_1 = 0
        Else
            general_parameters._fit_1 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_2(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_2) = False Then
            general_parameters._fit_2 = 0
        Else
            general_parameters._fit_2 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_3(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_3) = False Then
            general_parameters._fit_3 = 0
        Else
            general_parameters._fit_3 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_polyfit_4(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._fit_4) = False Then
            general_parameters._fit_4 = 0
        Else
            general_parameters._fit_4 = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        general_parameters._electronic_type_and_version = spectrometer_instance.firmware_interface.get_electronic_type(spectrometer_instance)
        general_parameters._electronic_serial_number = spectrometer_instance.firmware_interface.get_electronic_serial_number(spectrometer_instance)

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_adc_offset_voltage(spectrometer_instance)
        If Integer.TryParse(output_string, general_parameters._adc_offset) = False Then
            general_parameters._adc_offset = 0
        Else
            general_parameters._adc_offset = Convert.ToInt32(output_string)
        End If

        general_parameters._adc_voltage_range = spectrometer_instance.firmware_interface.get_adc_voltage_range(spectrometer_instance)

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_adc_resolution(spectrometer_instance)

        If Integer.TryParse(output_string, general_parameters._adc_resolution) = False Then
            general_parameters._adc_resolution = 0
        Else
            general_parameters._adc_resolution = Convert.ToInt32(output_string)
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_adc_gain(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters._adc_gain) = False Then
            general_parameters._adc_gain = 1.1
        Else
            general_parameters._adc_gain = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_fast_scan_interval(spectrometer_instance)
        If Integer.TryParse(output_string, general_parameters._fast_scan_interval) = False Then
            general_parameters._fast_scan_interval = 0
        Else
            general_parameters._fast_scan_interval = Convert.ToInt32(output_string)
        End If

        general_parameters._image_sensor_pda_gain = spectrometer_instance.firmware_interface.get_imagesensor_gain(spectrometer_instance)

        general_parameters._spectrometer_serial_number = spectrometer_instance.firmware_interface.get_spectrometer_number(spectrometer_instance)

        general_parameters.tec_control_status = spectrometer_instance.firmware_interface.get_TEC_on_off(spectrometer_instance)

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_P_factor(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters.tec_p_factor) = False Then
            general_parameters.tec_p_factor = 0
        Else
            general_parameters.tec_p_factor = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_I_factor(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters.tec_i_factor) = False Then
            general_parameters.tec_i_factor = 0
        Else
            general_parameters.tec_i_factor = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_reference_temperature(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters.tec_nominal_temperature) = False Then
            general_parameters.tec_nominal_temperature = 0
        Else
            general_parameters.tec_nominal_temperature = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        output_string = ""
        ' The detector temperature is updated only when the measurement call reports success;
        ' otherwise present_detector_temperature keeps its earlier value.
        If (spectrometer_instance.firmware_interface.temperature_measurement(spectrometer_instance, output_string) = True) Then
            If Single.TryParse(output_string, general_parameters.present_detector_temperature) = False Then
                general_parameters.present_detector_temperature = 0
            Else
                general_parameters.present_detector_temperature = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
            End If
        End If


        output_string = ""
        output_string = spectrometer_instance.firmware_interface.get_temperature_offset(spectrometer_instance)
        If Single.TryParse(output_string, general_parameters.tec_temperature_offset) = False Then
            general_parameters.tec_temperature_offset = 0
        Else
            general_parameters.tec_temperature_offset = Convert.ToSingle(output_string, CultureInfo.CreateSpecificCulture("en-US"))
        End If

        ' Same "9999" rewrite as the UV/VIS reader, done last, after all TEC values are read.
        If general_parameters._spectrometer_serial_number.Contains("9999") = True Then
            If spectrometer_instance.firmware_interface.set_spectrometer_number(comment_parameters.device_serial_no.Substring(2, (comment_parameters.device_serial_no.Length - 2)), spectrometer_instance) = True Then
                spectrometer_instance.firmware_interface.save_parameters(spectrometer_instance)
            End If
        End If

    End Sub
#End Region

#Region "Get data for curvefitting processing tool"

    ''' <summary>
    ''' Fills the instance's SC30 matrix from a file named by the comment's device serial in My
    ''' Documents\SPECview. The file is created from the device's reply first if it does not exist
    ''' yet, so the device is queried for the dataset only once per serial.
    ''' </summary>
    Private Sub get_SC30_dataset(ByRef spectrometer_instance As spectrometer_communication, ByRef general_parameters As struct_general_parameters, ByRef comment_parameters As string_struct_spectrometer_comment)

        Dim SC30_dataset_filename As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview\" & comment_parameters.device_serial_no & ".txt"
        Dim text As String

        RaiseEvent event_update_status_bar("Getting SC30 dataset")

        ' An existing file wins over the device, so the dataset is read from disk on every later
        ' connection.
        If System.IO.File.Exists(SC30_dataset_filename) Then

            transfer_SC30_dataset_to_RAM(spectrometer_instance, SC30_dataset_filename)

        Else

            ' The comment block's section value, converted to Integer, tells the firmware which
            ' section to read back as text.
            text = spectrometer_instance.firmware_interface.get_SC30_dataset(spectrometer_instance, Convert.ToInt32(comment_parameters.section))
            process_SC30_dataset(text, SC30_dataset_filename)

            transfer_SC30_dataset_to_RAM(spectrometer_instance, SC30_dataset_filename)

        End If

    End Sub

    ''' <summary>
    ''' Turns the firmware's SC30 text into tab and line separated rows and writes it to
    ''' cur_path_text, creating the SPECview folder first when needed. An existing file is never
    ''' overwritten.
    ''' </summary>
    Private Sub process_SC30_dataset(ByRef text As String, ByRef cur_path_text As String)

        Dim reformat_text As String = ""
        Dim loop_index As Integer = 0
        Dim folder_name As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview"

        If text.Length <> 0 Then
            ' Scans up to the first "*". Three checks run in each pass, so after a separator the
            ' next character is looked at in the same pass. For example, "a;b;C,c;d*" becomes "a",
            ' tab, "b", newline, "c", tab, "d".
            While text(loop_index) <> "*"

                If text(loop_index) = ";" And text(loop_index + 1) <> "C" Then
                    reformat_text = reformat_text & vbTab
                    loop_index = loop_index + 1
                End If

                ' ";C" starts a new row; the index skips three characters, the ";", the "C" and
                ' the one after it.
                If text(loop_index) = ";" And text(loop_index + 1) = "C" Then
                    reformat_text = reformat_text & vbNewLine
                    loop_index = loop_index + 3
                End If

                If text(loop_index) <> ";" And text(loop_index) <> "C" And text(loop_index) <> "*" Then
                    reformat_text = reformat_text & text(loop_index)
                    loop_index = loop_index + 1
                End If

            End While

        End If

        ' A failed folder creation only shows a message; the write below is still attempted.
        If System.IO.Directory.Exists(folder_name) = False Then
            Try
                System.IO.Directory.CreateDirectory(folder_name)
            Catch exp As Exception
                MsgBox("Failed to create folder SPECview data folder. Please make sure that you have sufficient privileges to write in My Documents", vbInformation)
            End Try
        End If

        ' Writes the reformatted text, which is empty when the device returned nothing.
        If System.IO.File.Exists(cur_path_text) = False Then
            System.IO.File.WriteAllText(cur_path_text, reformat_text)
        End If

    End Sub

    ''' <summary>
    ''' Loads the SC30 file into a square Double matrix whose size is the smaller of the first
    ''' line's column count and the file's line count.
    ''' </summary>
    Private Sub transfer_SC30_dataset_to_RAM(ByRef spectrometer_instance As spectrometer_communication, ByRef path As String)

        Dim allLines() As String = System.IO.File.ReadAllLines(path)
        Dim readLines() As String = allLines(0).Split(vbTab)
        Dim max_length As Integer

        ' For example, 5 lines with 4 tab-separated values in the first line give max_length 3, so
        ' a 4 by 4 matrix holding the first 4 values of the first 4 lines.
        If readLines.Length = allLines.Length Then
            max_length = allLines.Length - 1
        ElseIf readLines.Length < allLines.Length Then
            max_length = readLines.Length - 1
        ElseIf allLines.Length < readLines.Length Then
            max_length = allLines.Length - 1
        End If

        ReDim spectrometer_instance.SC30_dataset(max_length, max_length)

        For row = 0 To max_length
            readLines = allLines(row).Split(vbTab)
            For col = 0 To max_length
                If Double.TryParse(readLines(col), spectrometer_instance.SC30_dataset(row, col)) Then
                    spectrometer_instance.SC30_dataset(row, col) = Convert.ToDouble(readLines(col))

                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Reads a two-column, tab-separated irradiance file into parallel wavelength and calibration
    ''' buffers, one slot per file line, and then enables irradiance on GUI.
    ''' </summary>
    Private Sub get_irradiance_dataset(ByVal spectrometer_instance As spectrometer_communication, ByRef filename As String)

        Dim allLines() As String = System.IO.File.ReadAllLines(filename)
        Dim readLines() As String = Nothing

        For file_line_index = 0 To allLines.Length - 1
            ' Both buffers grow by one slot per line with their contents kept, so after the loop
            ' each has exactly as many entries as the file has lines.
            ReDim Preserve spectrometer_instance.irradiance_calibration_buffer(0 To file_line_index), spectrometer_instance.irradiance_wavelength_buffer(0 To file_line_index)

            readLines = allLines(file_line_index).Split(vbTab)

            ' Only lines with exactly two fields are parsed; other lines leave their slot at 0.
            ' Commas become dots first, so "380,5" and "380.5" both read as 380.5 under en-US
            ' rules.
            If readLines.Length = 2 Then
                readLines(0) = readLines(0).Trim
                readLines(1) = readLines(1).Trim
                readLines(0) = readLines(0).Replace(",", ".")
                readLines(1) = readLines(1).Replace(",", ".")

                spectrometer_instance.irradiance_wavelength_buffer(file_line_index) = Convert.ToSingle(readLines(0), CultureInfo.CreateSpecificCulture("en-US"))
                spectrometer_instance.irradiance_calibration_buffer(file_line_index) = Convert.ToSingle(readLines(1), CultureInfo.CreateSpecificCulture("en-US"))
            End If
        Next
        ' Irradiance is enabled after the whole file is read, even if some lines were skipped.
        GUI.bool_irradiance_possible = True

    End Sub

#End Region

#Region "Toggle settings visibility"

    ''' <summary>
    ''' Rearranges the main window for "simple_mode" or "extended_mode" by swapping the device
    ''' parameter boxes and restacking the right-hand group boxes; any other text changes nothing
    ''' before the final refresh.
    ''' </summary>
    Friend Shared Sub toggle_settings_visibility(ByVal txt As String)
        Select Case txt
            Case "simple_mode"

                GUI.lb_refresh_status.Text = ""

                ' The chart is 250 pixels narrower than the window in simple mode and 298 in
                ' extended mode; the 48 pixel difference matches the panel widths, 257 - 209.
                GUI.Chart1.Size = New Size(GUI.Width - 250, GUI.Height - 150)

                'Show Parameters control'
                GUI.gb_dev_parameters_common.Visible = True
                GUI.gb_dev_parameters_extended.Visible = False

                ' Each box's x is the window width minus 209 minus 28, and the boxes stack without
                ' gaps: 309 + 151 = 460, 460 + 88 = 548, 548 + 98 = 646. The Top and Right anchors
                ' keep them at that distance from the right edge when the window resizes.
                GUI.gb_continous_common.Location = New Point(GUI.Width - 209 - 28, 309)
                GUI.gb_continous_common.Size = New Size(209, 151)
                GUI.gb_continous_common.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

                GUI.gb_graph_settings_common.Location = New Point(GUI.Width - 209 - 28, 460)
                GUI.gb_graph_settings_common.Size = New Size(209, 88)
                GUI.gb_graph_settings_common.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

                GUI.gb_curve_fitting_common.Location = New Point(GUI.Width - 209 - 28, 548)
                GUI.gb_curve_fitting_common.Size = New Size(209, 98)
                GUI.gb_curve_fitting_common.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

                GUI.gb_noise_common.Location = New Point(GUI.Width - 209 - 28, 646)
                GUI.gb_noise_common.Size = New Size(209, 102)
                GUI.gb_noise_common.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

            Case "extended_mode"

                ' The extended layout uses 257 pixel wide boxes under the extended parameter box,
                ' again without gaps: 160 + 188 = 348, 348 + 151 = 499, 499 + 88 = 587, 587 + 98 =
                ' 685.
                GUI.Chart1.Size = New Size(GUI.Width - 298, GUI.Height - 150)

                GUI.lb_refresh_status.Text = ""

                GUI.gb_dev_parameters_common.Visible = False
                GUI.gb_dev_parameters_extended.Visible = True
                GUI.gb_dev_parameters_extended.Location = New Point(GUI.Width - 257 - 28, 160)
                GUI.gb_dev_parameters_extended.Size = New Size(257, 188)
                GUI.gb_dev_parameters_extended.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

                GUI.gb_continous_common.Location = New Point(GUI.Width - 257 - 28, 348)
                GUI.gb_continous_common.Size = New Size(257, 151)
                GUI.gb_continous_common.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

                GUI.gb_graph_settings_common.Location = New Point(GUI.Width - 257 - 28, 499)
                GUI.gb_graph_settings_common.Size = New Size(257, 88)
                GUI.gb_graph_settings_common.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

                GUI.gb_curve_fitting_common.Location = New Point(GUI.Width - 257 - 28, 587)
                GUI.gb_curve_fitting_common.Size = New Size(257, 98)
                GUI.gb_curve_fitting_common.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

                GUI.gb_noise_common.Location = New Point(GUI.Width - 257 - 28, 685)
                GUI.gb_noise_common.Size = New Size(257, 102)
                GUI.gb_noise_common.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)

        End Select
        ' Repaints the main window at once so the new layout shows before the slower connection
        ' steps that follow.
        GUI.Update()

    End Sub
#End Region

End Class
