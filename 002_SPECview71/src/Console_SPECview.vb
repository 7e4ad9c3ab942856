Imports System.IO
Imports System.Threading

Public Class Console_SPECview

    'CONSTANTS
    Const _const_databits = 8
    ''' <summary>
    ''' These timeouts match the values set on Port in the designer.
    ''' </summary>
    Const _const_read_timeout = 5000
    Const _const_write_timeout = 5000
    'END CONSTANTS

    Dim available_ports() As String = New String() {} 'array used for holding available COM Ports. 
    Dim bool_comport_exists As Boolean = False 'boolean used for checking if any serial port is present on user computer. 

    'BYTES archive. 
    'string received_data is used for holding received ASCII data.
    Dim received_data As String = ""
    'byte array received_data_bytes holds received_data in a form of bytes.
    Dim received_data_bytes() As Byte = New Byte() {} 'initialization of an empty array.
    'END BYTES archive.

    Dim bool_connection_success As Boolean = False 'boolean value for checking if connection to user defined COM port is successful.

    Dim block_delay As Int32 = 100 'initialization of block delay that will be used between receive of data.

    ''' <summary>
    ''' A new thread is created on each successful connect.
    ''' </summary>
    Dim thread_com_read As Thread 'new variable for holding COM read thread. 

    Dim bool_data_sent As Boolean = False 'boolean used for holding the state if there is something to be received or not.

    Dim bool_connection_close As Boolean = False 'boolean used for closing the receive thread.

    '-------------------------------------------------------------------------------------------------------
    'FORM operations region
    '-------------------------------------------------------------------------------------------------------

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'This sub event runs each time the form is opened. The purpose of this sub function is to properly prepare form 
        'on startup.

        'Set up default values for PORT settings.
        With Port
            ' These defaults are replaced by appending_user_port_settings on connect, so only the
            ' combobox and textbox defaults below actually reach the port.
            .Handshake = IO.Ports.Handshake.None
            .BaudRate = 3000000
            .ReadTimeout = _const_read_timeout
            .DataBits = _const_databits
            .WriteTimeout = _const_write_timeout
            .Parity = IO.Ports.Parity.None
            .DtrEnable = True
            .RtsEnable = True
            .StopBits = IO.Ports.StopBits.One
            .ReadBufferSize = 4096
            .WriteBufferSize = 2048
        End With
        'End default values for PORT settings.

        '---------------------------------------------------------------------------------------------------
        'Set up default values each combobox contained inside user defined PORT settings groupbox.
        cmb_handshake.SelectedItem = cmb_handshake.Items(0)
        ' The indices are tied to the designer item lists. Items(4) is "3000000", parity Items(2)
        ' is "None", stop bits Items(1) is "1", read buffer "4" gives 4096, write buffer "2" gives
        ' 2048, and block delay Items(2) is "100", which matches the values above. Reordering the
        ' lists changes the defaults.
        cmb_baud.SelectedItem = cmb_baud.Items(4)
        tb_read_timeout.Text = Port.ReadTimeout.ToString
        tb_data_bits.Text = Port.DataBits.ToString
        tb_write_timeout.Text = Port.WriteTimeout.ToString
        cmb_parity.SelectedItem = cmb_parity.Items(2)
        cmb_stop_bits.SelectedItem = cmb_stop_bits.Items(1)
        cmb_read_buffer.SelectedItem = cmb_read_buffer.Items(0)
        cmb_write_buffer.SelectedItem = cmb_write_buffer.Items(1)
        cmb_block_delay.SelectedItem = cmb_block_delay.Items(2)

        '---------------------------------------------------------------------------------------------------

        'Disable ports options (User can not click any button before SCANing is performed).
        bt_disconnect.Enabled = False
        ' Connect stays off until a scan finds a port. After a disconnect it is off again, so a
        ' new scan is needed before reconnecting.
        bt_connect.Enabled = False
        tb_send.Enabled = False
        bt_send_file.Enabled = False


    End Sub
    '-------------------------------------------------------------------------------------------------------
    'Connection operations region
    '-------------------------------------------------------------------------------------------------------

    Private Sub bt_Scan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Scan.Click
        'This sub function scans the COM ports present on machine. If COM ports have been detected, they will be added to the list. 

        cmb_ports.SelectedIndex = -1
        ' The selection is cleared before the items so that no stale port stays selected.
        cmb_ports.Items.Clear()
        ' Port names come back in no fixed order. The sort is by string, so "COM10" lands before
        ' "COM2".
        available_ports = System.IO.Ports.SerialPort.GetPortNames 'With GetPortNames method we are storing available COM ports inside array.
        If available_ports.Length > 0 Then 'if available ports have been detected
            bool_comport_exists = True 'change the state of boolean to TRUE because the COM port has been detected. 
            Array.Sort(available_ports) 'sort the array. 
            bt_connect.Enabled = True 'if there is atleast one COM port detected, connect button gets activated. 
        Else 'if no COM port is detected
            bool_comport_exists = False 'change the state of boolean to FALSE because no COM port has been detected. 

        End If
        add_items_to_combobox()

    End Sub
    Private Sub add_items_to_combobox()
        'This sub function adds available COM ports to the combobox if at least one of them exists. 

        For i = 0 To available_ports.Length - 1 'loop that adds all COM ports detected to combobox for user to select which one to use. 
            cmb_ports.Items.Add(available_ports(i))
        Next
        'automatically select first available item from the list. 
        If cmb_ports.Items.Count >= 1 Then
            cmb_ports.SelectedItem = cmb_ports.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' This runs before Port.Open. SerialPort only accepts changes to buffer sizes and PortName
    ''' while the port is closed, which is why gb_settings is disabled during a connection.
    ''' </summary>
    Private Sub appending_user_port_settings()
        'This sub function reads the user settings from the GUI and prepares SERIALPORT object for writing. 

        With Port
            set_handshake(.Handshake) ' set user defined Handshake from GUI to port. 
            .BaudRate = Convert.ToInt32(cmb_baud.SelectedItem)
            .ReadTimeout = Convert.ToInt32(tb_read_timeout.Text)
            .DataBits = Convert.ToInt32(tb_data_bits.Text)
            .WriteTimeout = Convert.ToInt32(tb_write_timeout.Text)
            set_parity(.Parity)
            .DtrEnable = True
            .RtsEnable = True
            set_stop_bits(.StopBits)
            ' The combobox values are kilobytes. For example, "4" gives 4096 bytes and "3" gives
            ' 3072.
            .ReadBufferSize = Convert.ToInt32(cmb_read_buffer.SelectedItem) * 1024
            .WriteBufferSize = Convert.ToInt32(cmb_write_buffer.SelectedItem) * 1024
            ' This needs a selected port. Connect only becomes enabled after a scan has found
            ' ports and selected the first one.
            .PortName = cmb_ports.SelectedItem.ToString
        End With
        ' This overwrites the field's initial 100 ms on every connect.
        block_delay = Convert.ToInt32(cmb_block_delay.Text)
    End Sub
    ''' <summary>
    ''' A property such as Port.Handshake can be passed ByRef. VB copies the value back into the
    ''' property after the call. If no item is selected, none of the branches run and the property
    ''' keeps its old value.
    ''' </summary>
    Private Sub set_handshake(ByRef hnd_shake As IO.Ports.Handshake)
        'This function reads user input with regards to Handshake and sets it according to the combobox.
        If cmb_handshake.SelectedIndex = 0 Then
            hnd_shake = IO.Ports.Handshake.None
        ElseIf cmb_handshake.SelectedIndex = 1 Then
            hnd_shake = IO.Ports.Handshake.RequestToSend
        ElseIf cmb_handshake.SelectedIndex = 2 Then
            hnd_shake = IO.Ports.Handshake.RequestToSendXOnXOff
        ElseIf cmb_handshake.SelectedIndex = 3 Then
            hnd_shake = IO.Ports.Handshake.XOnXOff
        End If
    End Sub
    Private Sub set_parity(ByRef parity_st As IO.Ports.Parity)
        'This function reads user input with regards to Parity and sets it according to the combobox.

        If cmb_parity.SelectedIndex = 0 Then
            parity_st = IO.Ports.Parity.Even
        ElseIf cmb_parity.SelectedIndex = 1 Then
            parity_st = IO.Ports.Parity.Mark
        ElseIf cmb_parity.SelectedIndex = 2 Then
            parity_st = IO.Ports.Parity.None
        ElseIf cmb_parity.SelectedIndex = 3 Then
            parity_st = IO.Ports.Parity.Odd
        ElseIf cmb_parity.SelectedIndex = 4 Then
            parity_st = IO.Ports.Parity.Space
        End If
    End Sub
    Private Sub set_stop_bits(ByRef stop_bit As IO.Ports.StopBits)
        'This function reads user input with regards to Stp bits and sets it according to the combobox
        If cmb_stop_bits.SelectedIndex = 0 Then
            stop_bit = IO.Ports.StopBits.None
        ElseIf cmb_stop_bits.SelectedIndex = 1 Then
            stop_bit = IO.Ports.StopBits.One
        ElseIf cmb_stop_bits.SelectedIndex = 2 Then
            stop_bit = IO.Ports.StopBits.OnePointFive
        ElseIf cmb_stop_bits.SelectedIndex = 3 Then
            stop_bit = IO.Ports.StopBits.Two
        End If
    End Sub

    Private Sub bt_connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_connect.Click
        'This sub function is a connect function with connects us to COM port and performs necessary action if connection is successful.
        'SYNTAX COM port CONNECTIVITY

        'CONNECT and SET UP THREAD
        Try
            'PREPARE COM PORT BEFORE CONNECTION
            ' A setting the port refuses (stop bits "None") throws ArgumentOutOfRangeException.
            appending_user_port_settings()
            'END PREPARE COM PORT BEFORE CONNECTION

            ' Open throws UnauthorizedAccessException when another process holds the port.
            ' bool_connection_success becomes True only if Open returns, and the reader thread is
            ' started only in that case.
            Port.Open()
            bool_connection_success = True

            'Declare the tread for data read from the COM port.
            thread_com_read = New Thread(AddressOf receive_data)

            'Process a thread as background. If thread is background and this sub function gets closed, all threads have been closed too. If thread is not background and the main form gets closed, perhaps thread will stuck in the wait for new data. 
            thread_com_read.IsBackground = True

            'Start the thread.
            thread_com_read.Start()

            'Catch invalid operation exception. (eg. if port has been setted up as "Read Only")
        Catch ex As System.InvalidOperationException
            DisplayException("Console", ex)
            bool_connection_success = False
            'Catch UnauthorizedAccessException (Perhaps port is BUSY or USED by another application)
        Catch exc As System.UnauthorizedAccessException
            MsgBox(Port.PortName.ToString + " is in use by another application", MsgBoxStyle.Information, "SPECview 7.1")
            bool_connection_success = False
            'Catch IOException. (eg. if port is unplugged)
        Catch ex As System.IO.IOException
            DisplayException("Console", ex)
            bool_connection_success = False
        Catch ex As System.ArgumentOutOfRangeException
            DisplayException("Console", ex)
            bool_connection_success = False
        End Try
        'End CONNECT and SET UP THREAD

        'Set up the environment if connection is successful.
        'Enable necessary options that needs to be accessed during connect time.
        If bool_connection_success Then
            'Set up the bolean that will hold the state of closing the port
            bool_connection_close = False
            'Pimping some things
            gb_settings.Enabled = False
            ' While connected, settings, port choice, scanning and loading a configuration are
            ' locked, and sending and macros are unlocked. bt_disconnect_Click reverses each of
            ' these.
            bt_connect.Enabled = False
            bt_disconnect.Enabled = True
            tb_send.Enabled = True
            bt_send_file.Enabled = True
            cmb_ports.Enabled = False
            mbar_macro.Enabled = True
            mbar_configuration.Enabled = False
            bt_send.Enabled = True
            bt_Scan.Enabled = False
        End If

    End Sub
    Private Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)
        MessageBox.Show("Exception: " + ex.Message + " Module: " + moduleName + ". Method: " + ex.TargetSite.Name)
    End Sub
    Private Sub bt_disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_disconnect.Click

        'This sub function is a disconnect function witch closes the COM port.

        gb_settings.Enabled = True

        'SYNTAX to close COM port.
        Try
            bool_connection_close = True
            ' The flag lets receive_data's outer loop end. Abort also stops the thread while it is
            ' sleeping. The reader has ended before the port it reads is closed.
            thread_com_read.Abort()
            thread_com_read.Join()
            Port.Close()
            Port.Dispose()
        Catch ex As System.InvalidOperationException
            DisplayException("Console", ex)
        Catch exc As System.UnauthorizedAccessException
            MsgBox(Port.PortName.ToString + " is in use by another application", MsgBoxStyle.Information, "SPECview 7.1")
        Catch ex As System.IO.IOException
            DisplayException("Console", ex)
        End Try
        'END SYNTAX to close COM port.

        bt_connect.Enabled = False
        bt_disconnect.Enabled = False
        tb_send.Enabled = False
        bt_send_file.Enabled = False
        cmb_ports.Enabled = True
        bool_connection_success = False

        mbar_macro.Enabled = False
        mbar_configuration.Enabled = True
        bt_send.Enabled = False
        bt_Scan.Enabled = True

    End Sub

    Private Sub tb_send_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_send.KeyDown
        'This sub function occures when a KEY has been pressed on keyboard (it is used for sending manual date to the COM port) 
        'SYNTAX write data to COM port
        If e.KeyCode = Keys.Enter Then 'If ENTER has been pressed
            ' Clearing both buffers before writing means only bytes that arrive after this send
            ' are collected as its reply.
            Port.DiscardInBuffer()
            Port.DiscardOutBuffer()
            'Sends data to COM port with the line feed appended on user selection: 
            If rb_cr.Checked Then
                Port.Write(tb_send.Text + Chr(13))
            ElseIf rb_cr_lf.Checked Then
                Port.Write(tb_send.Text + Chr(13) + Chr(10))
            ElseIf rb_none.Checked Then
                Port.Write(tb_send.Text)
            End If
            'Append text that have been sent (one line) into one Sent data history box.
            tb_sent_history.AppendText(tb_send.Text + vbCrLf)
            tb_sent_history.ScrollToCaret()

            ' The count is the typed text only, without the line ending. For example, "ABC" sent
            ' with CR+LF writes 5 characters but shows 3.
            tb_sent_bytes.Text = tb_send.Text.Length.ToString
            bool_data_sent = True
        End If
        'END SYNTAX write data to COM port
    End Sub

    ''' <summary>
    ''' This mirrors tb_send_KeyDown. Keep the two in step.
    ''' </summary>
    Private Sub bt_send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_send.Click
        'This sub function sends data to COM port if the SEND button has been clicked.
        Port.DiscardInBuffer()
        Port.DiscardOutBuffer()
        If rb_cr.Checked Then
            Port.Write(tb_send.Text + Chr(13))
        ElseIf rb_cr_lf.Checked Then
            Port.Write(tb_send.Text + Chr(13) + Chr(10))
        ElseIf rb_none.Checked Then
            Port.Write(tb_send.Text)
        End If
        tb_sent_history.AppendText(tb_send.Text + vbCrLf)
        tb_sent_history.ScrollToCaret()

        tb_sent_bytes.Text = tb_send.Text.Length.ToString
        bool_data_sent = True
    End Sub
    Private Sub bt_send_file_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_send_file.Click
        'This sub function is opening the file dialog helper for user to select text file that is going to be loaded and send from
        'COM port. The file will be sent directly without sending it to the SEND history buffer. 

        Dim FileImporter As New OpenFileDialog

        With FileImporter
            .Filter = "TEXT files (*.txt)|*.txt"
            .FilterIndex = 1
            .RestoreDirectory = False

            If FileImporter.ShowDialog = Windows.Forms.DialogResult.OK Then
                Port.DiscardInBuffer()
                Port.DiscardOutBuffer()
                'SEND BUFFER for AUTO detection of buffer size and sending data accordingly. 
                send_file_data(FileImporter.FileName)
                'END SEND BUFFER
            End If
        End With

    End Sub
    Private Sub send_file_data(ByVal _fn As String)
        'This sub function sends data without the delay (data in this case is being read from the file whose path is given as input parameter.)
        Dim file_data As String = System.IO.File.ReadAllText(_fn)
        ' A file is only split when its length exceeds the write buffer size by more than 2
        ' characters. Shorter files go out in one Write followed by one wait.
        If file_data.Length - 2 > Port.WriteBufferSize Then
            Dim incremental_data() As String = New String() {}
            ' The chunk count is the rounded ratio of file length to buffer size. Example with a
            ' 2048-byte buffer: 5000 characters give 2.44, so 2 chunks of 2048 and 2952; 5500
            ' characters give 2.69, so 3 chunks of 2048, 2048 and 1404. The last chunk takes the
            ' whole remainder, so it can be up to about one and a half buffers long.
            ReDim incremental_data(System.Math.Round(file_data.Length / Port.WriteBufferSize) - 1)
            Dim j As Int32 = 0
            Dim i As Int32 = 0
            For i = 0 To incremental_data.Length - 2
                incremental_data(i) = file_data.Substring(i * Port.WriteBufferSize, Port.WriteBufferSize)
                Port.Write(incremental_data(i))
                Wait_for_data(incremental_data(i).Length) 'wait for data to be sent regarding to the baudrate speed.
                j = j + incremental_data(i).Length
            Next
            ' After the For loop, i holds incremental_data.Length - 1, so this fills the last
            ' slot. j equals i × WriteBufferSize, so the substring starts where the last full
            ' chunk ended.
            incremental_data(i) = file_data.Substring(i * Port.WriteBufferSize, file_data.Length - j) 'takes the rest of the data. 
            Port.Write(incremental_data(i))
            Wait_for_data(incremental_data(i).Length)
        Else
            Port.Write(file_data)
            Wait_for_data(file_data.Length)
        End If

        ' This shows the whole file length, however many chunks were written.
        tb_sent_bytes.Text = file_data.Length.ToString
        ' As after a typed send, the reply is collected and shown.
        bool_data_sent = True

    End Sub
    Private Sub Wait_for_data(ByVal len As Int32)
        'This function waits for the data to are written regarding to the baud rate.
        Dim duration_for_one_bit As Double = Convert.ToInt32(tb_data_bits.Text) + Val(cmb_stop_bits.SelectedItem) + 1
        ' Sleep time is len × bits per character / baud × 1000 ms, where bits per character is
        ' data bits + stop bits + 1 start bit. Example: 8 data bits and 1 stop bit give 10 bits;
        ' 2048 characters at 115200 baud wait 2048 × 10 / 115200 × 1000 ≈ 178 ms. The "/" is
        ' floating division and the result is rounded to whole milliseconds for Sleep.
        Thread.Sleep(len * duration_for_one_bit / Convert.ToInt32(cmb_baud.SelectedItem) * 1000)
    End Sub

    Private Sub receive_data()
        'This sub function handles receiving data from the COM port and displaying the data. 

        Do
            ' bool_data_sent is the hand-off between threads. The UI thread sets it after each
            ' send, and this thread clears it once the reply has been shown, so nothing is read
            ' until something has been sent.
            If bool_connection_success And bool_data_sent = True Then
                received_data = "" 'first make sure the data is cleared (reset) each time.
                received_data_bytes = New Byte() {0}  'first make sure data is cleared (reset) each time.

                ' Each pass sleeps block_delay twice. Collection ends when a pass finishes with
                ' nothing waiting in the buffer. With the default 100 ms, a reply is shown no
                ' sooner than 200 ms after the send.
                Do
                    Dim current_bytes() As Byte = New Byte() {}
                    'Make a delay and wait for data to be read and shown on screen (if exists)
                    Thread.Sleep(block_delay)
                    'If there is something to read from the buffer do this (otherwise not)
                    thread_append_bytes_in_buffer()
                    ' ReDim to -1 gives an empty array when nothing is waiting; then nothing is read
                    ' (Mono's Read waits for data even for a count of zero) and the combine step sees
                    ' zero bytes. The read takes the array's length, not a second BytesToRead.
                    ReDim current_bytes(Port.BytesToRead - 1)
                    If current_bytes.Length > 0 Then Port.Read(current_bytes, 0, current_bytes.Length)
                    combine_receive_bytes(current_bytes, received_data_bytes)
                    'Let the thread sleep for the block delay until the something else comes in. 
                    Thread.Sleep(block_delay)
                Loop Until Port.BytesToRead = 0
                'Once everything has been received, we can proceed with appending text and hanling the display.
                received_data = System.Text.Encoding.ASCII.GetString(received_data_bytes)
                append_data_to_output_window()
                ' The flag is cleared only after display. The next send sets it again.
                bool_data_sent = False
            End If
            ' While idle, the outer loop polls the flag every 5 ms. It exits after a pass in which
            ' bool_connection_close is True.
            Thread.Sleep(5) 'Let the thread sleep for 5 ms until the something else comes in. 
        Loop Until bool_connection_close
    End Sub
    ''' <summary>
    ''' destination is ByRef because it is replaced by a larger array, and the caller's field must
    ''' end up pointing at the new one.
    ''' </summary>
    Private Sub combine_receive_bytes(ByRef source() As Byte, ByRef destination() As Byte)

        'This sub function combines the received bytes from  one input byte array until all the bytes has been received.
        'The information about the input data is forwarded to the destination array. 

        Dim start_index As Int32 = 0

        If destination.Length = 0 Then
            'If the destination array is empty dimension it as much as the incoming source data
            ReDim destination(source.Length - 1)
        Else
            'If the destination array has been populated, increase its dimension by the length of incominf byte array. 
            start_index = destination.Length - 1
            Dim temp_destination() As Byte = New Byte() {}
            ReDim temp_destination(source.Length + destination.Length - 1)

            destination.CopyTo(temp_destination, 0)
            destination = temp_destination
        End If

        'Paste the data into resized array and not overwrite the original data. 
        source.CopyTo(destination, start_index)
    End Sub
    ''' <summary>
    ''' The three steps must stay in this order. The buffer count is shown first, then the reply is
    ''' displayed, then bytes that arrived after collection ended are discarded, and finally the
    ''' count is refreshed to show the buffer after the discard.
    ''' </summary>
    Private Sub append_data_to_output_window()
        'This sub function handles the way how to append text to the GUI and displays the data from the COM port 
        'in respecive format. 

        'CROSS-threding control activation if user want to use the window that is being accessed (creating) from two or more different threads.
        If Me.InvokeRequired Then
            ' Invoke runs the delegate on the UI thread and blocks this thread until it returns,
            ' so the fields it reads are not changed while they are being displayed.
            Dim d As New append_data_received(AddressOf append_buffer_bytes)
            Me.Invoke(d)
        Else
            append_buffer_bytes()
        End If
        'END CROSS-threding control activation if user want to use the window that is being accessed (creating) from two or more different threads.

        'CROSS-threding control activation if user want to use the window that is being accessed (creating) from two or more different threads.
        If Me.InvokeRequired Then
            Dim d As New append_data_received(AddressOf append_to_receive_text_box)
            Me.Invoke(d)
        Else
            append_to_receive_text_box()
        End If
        'END CROSS-threding control activation if user want to use the window that is being accessed (creating) from two or more different threads.

        'Flush the unwanted previous data from the buffer since everything has been already appended to the output window.
        Port.DiscardInBuffer()

        'CROSS-threding control activation if user want to use the window that is being accessed (creating) from two or more different threads.
        If Me.InvokeRequired Then
            Dim d As New append_data_received(AddressOf append_buffer_bytes)
            Me.Invoke(d)
        Else
            append_buffer_bytes()
        End If
        'END CROSS-threding control activation if user want to use the window that is being accessed (creating) from two or more different threads.

    End Sub

    Private Sub thread_append_bytes_in_buffer()
        'This sub function is checking and appending the information about the number of unread (received) bytes in the buffer that will be shown on the output window.

        'CROSS-threding control activation if user want to use the window that is being accessed (creating) from two or more different threads.
        If Me.InvokeRequired Then
            Dim d As New append_data_received(AddressOf append_buffer_bytes)
            Me.Invoke(d)
        Else
            append_buffer_bytes()
        End If
        'END CROSS-threding control activation if user want to use the window that is being accessed (creating) from two or more different threads.

    End Sub
    ''' <summary>
    ''' received_data is the ASCII decoding of the bytes, so any byte above 127 shows as '?' in the
    ''' ASCII pane. The hex and decimal panes show the raw byte values.
    ''' </summary>
    Private Sub append_to_receive_text_box()
        'This sub function appends the ASCII data that has been received from the COM port to the output window.

        If chb_ascii.CheckState = CheckState.Checked Then
            tb_receive_ascii.AppendText(received_data)
            tb_receive_ascii.ScrollToCaret()
            tb_receive_ascii.AppendText(Chr(13) + Chr(10))
        End If

        If chb_hex.CheckState = CheckState.Checked Then
            For i = 0 To received_data_bytes.Length - 1
                ' {0:X} has no padding. For example, 10 shows as "A", 255 as "FF" and 7 as "7".
                ' Each value goes on its own line.
                tb_receive_hex.AppendText(String.Format("{0:X}", received_data_bytes(i)) + Chr(13) + Chr(10))
            Next
        End If

        If chb_dec.CheckState = CheckState.Checked Then
            For i = 0 To received_data_bytes.Length - 1 'Loop that writes dec data to decimal representation box. 
                tb_receive_dec.AppendText(received_data_bytes(i).ToString + Chr(13) + Chr(10))
            Next
        End If

        ' ASCII decoding gives one character per byte, so this length equals the number of bytes
        ' decoded.
        tb_received_bytes.Text = received_data.Length.ToString


    End Sub

    Private Sub append_buffer_bytes()
        'This sub function appends the number of bytes in the buffer on the GUI. 
        tb_receive_buffer_bytes.Text = Port.BytesToRead.ToString
        ' Refresh repaints the box immediately instead of waiting for the next paint message.
        tb_receive_buffer_bytes.Refresh()
    End Sub
    Private Sub bt_receive_clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_receive_clear.Click
        'This sub function clears all the text in the output window that handles the received data. 

        tb_receive_ascii.Clear()
        tb_receive_hex.Clear()
        tb_receive_dec.Clear()
    End Sub
    Private Sub bt_send_clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_send_clear.Click
        'This sub function clears the user input in the textbox that is being used for sending the data. 
        tb_send.Clear()
    End Sub

    Private Sub Console_SPECview_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'This sub function runs which form is being closed. The puropse of this function is to enable the
        'console toolbar in GUI when Console form is closed.
        GUI.tbar_console.Enabled = True
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        'This sub function handles the cliks performed on file-exit menubar item. 

        Me.Close()
    End Sub
    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mbar_load_config.Click
        'This sub function runs if user is clicking on mbar_load, meaning that he/she wants to load the configuration.

        'Declare and initialize the new array from where the data will be loaded from the file.
        Dim data_to_read() As String = New String() {}

        Dim FileImporter As New OpenFileDialog

        With FileImporter
            .Title = "Load settings"
            'Always import certain type of data. The main purpose of the filter is not allowing loading of incorrect files. 
            .Filter = "SCFG files (*.scfg)|*.scfg"

            'If user is pressing on "OK" or selects a valid filename, do this:
            If FileImporter.ShowDialog = Windows.Forms.DialogResult.OK Then
                data_to_read = System.IO.File.ReadAllLines(FileImporter.FileName)
                generate_user_view(data_to_read)
            End If
        End With
    End Sub

    ''' <summary>
    ''' File lines are read by position, and the order must match generate_data_to_write. A file
    ''' with fewer than 10 lines throws IndexOutOfRangeException.
    ''' </summary>
    Private Sub generate_user_view(ByRef data_to_read() As String)
        'This sub function generates the user view of the settings based on the input file.
        load_baudrate(data_to_read(0))
        load_data_bits(data_to_read(1))
        load_parity(data_to_read(2))
        load_stop_bits(data_to_read(3))
        load_handshake(data_to_read(4))
        load_read_buffer_size(data_to_read(5))
        load_write_buffer_size(data_to_read(6))
        load_read_timeout(data_to_read(7))
        load_write_timeout(data_to_read(8))
        load_block_delay(data_to_read(9))

    End Sub
    Private Sub load_baudrate(ByVal baud As String)
        'This sub function loads the selected baudrate from configuration file. 

        Dim baud_item_present As Boolean = False
        Dim temp_baud As Int32 = 0
        If Int32.TryParse(baud, temp_baud) Then ' if conversion of string into integer is successful
            ' The loop stops before the last item, "Add". That item is not a number, and
            ' Convert.ToInt32 would throw on it.
            For i = 0 To cmb_baud.Items.Count - 2 ' loop that checks if the item is already a part of the menu.
                If Convert.ToInt32(cmb_baud.Items(i)) - Convert.ToInt32(baud) = 0 Then 'if item is present, select it. 
                    baud_item_present = True
                    cmb_baud.SelectedItem = cmb_baud.Items(i)
                    Exit Sub
                End If
            Next
            ' if the item is not present then only add it and select it. 
            If baud_item_present = False Then
                ' New values are inserted before "Add" so that "Add" stays the last item. The new
                ' value is then at Count - 2.
                cmb_baud.Items.Insert(cmb_baud.Items.Count - 1, baud)
                cmb_baud.SelectedItem = cmb_baud.Items(cmb_baud.Items.Count - 2)
            End If
        Else 'if conersion does not kicks in, don't add any value. 
            MsgBox("Value is not valid integer." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Baudrate - loading")
            ' Items(4) is "3000000", the same default as at form load.
            cmb_baud.SelectedItem = cmb_baud.Items(4)
        End If

    End Sub
    Private Sub load_data_bits(ByVal data_bits As String)
        'This sub function loads the selected databit.

        Dim temp_db As Int32 = 0
        If Int32.TryParse(data_bits, temp_db) Then ' if conversion of string into integer is successful
            ' Any integer is accepted here. SerialPort only checks the 5–8 range when the value is
            ' assigned to Port.DataBits on connect.
            tb_data_bits.Text = data_bits
        Else 'if conersion does not kicks in, change to 8. 
            MsgBox("Value is not valid integer." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Data bits - loading")
            tb_data_bits.Text = 8.ToString
        End If

    End Sub
    Private Sub load_parity(ByVal parity As String)
        'This sub function loads the selected parity.

        Dim parity_item_present As Boolean = False
        For i = 0 To cmb_parity.Items.Count - 1 'Loop that is testing if selected value exists withing the parity list. 
            ' Object.Equals on strings is an exact, case-sensitive match against the item text.
            ' For example, "none" does not match "None".
            If Object.Equals(cmb_parity.Items(i), parity) Then 'If value is found, select it. 
                parity_item_present = True
                cmb_parity.SelectedItem = cmb_parity.Items(i)
                Exit Sub
                'If value is not found then it means that content has been tempered with or something else has been changed inside the file. In order to prevent application exception, default value will be used. 
            End If
        Next
        If parity_item_present = False Then
            MsgBox("Invalid value." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Parity - loading")
            cmb_parity.SelectedItem = cmb_parity.Items(2)
        End If
    End Sub
    Private Sub load_stop_bits(ByVal stop_bits As String)
        'This sub function loads the selected stopbit. 

        Dim stop_bit_item_present As Boolean = False

        For i = 0 To cmb_stop_bits.Items.Count - 1 'Loop that is testing if selected value exists withing the stop bit list. 
            If Object.Equals(cmb_stop_bits.Items(i), stop_bits) Then 'If value is found, select it. 
                stop_bit_item_present = True
                cmb_stop_bits.SelectedItem = cmb_stop_bits.Items(i)
                Exit Sub
                'If value is not found then it means that content has been tempered with or something else has been changed inside the file. In order to prevent application exception, default value will be used. 
            End If
        Next
        If stop_bit_item_present = False Then
            MsgBox("Invalid value." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Stop bits - loading")
            cmb_stop_bits.SelectedItem = cmb_stop_bits.Items(1)
        End If
    End Sub
    Private Sub load_handshake(ByVal hand_shake As String)
        'This sub function loads the selected handshake. 

        Dim shake_present As Boolean = False

        For i = 0 To cmb_handshake.Items.Count - 1 'Loop that is testing if selected value exists withing the handshake list. 
            If Object.Equals(cmb_handshake.Items(i), hand_shake) Then 'If value is found, select it.
                shake_present = True
                cmb_handshake.SelectedItem = cmb_handshake.Items(i)
                Exit Sub
                'If value is not found then it means that content has been tempered with or something else has been changed inside the file. In order to prevent application exception, default value will be used. 
            End If
        Next
        If shake_present = False Then
            MsgBox("Invalid value." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Handshake - loading")
            cmb_handshake.SelectedItem = cmb_handshake.Items(0)
        End If
    End Sub
    Private Sub load_read_buffer_size(ByVal buffer_size As String)
        'This sub function loads the selected read buffer size. 

        Dim bufferr_present As Boolean = False
        For i = 0 To cmb_read_buffer.Items.Count - 1
            ' Values are compared as kilobyte counts, the same form as the combobox items, not as
            ' byte sizes.
            If Convert.ToInt32(cmb_read_buffer.Items(i)) - Convert.ToInt32(buffer_size) = 0 Then 'if item is present, select it.
                bufferr_present = True
                cmb_read_buffer.SelectedItem = cmb_read_buffer.Items(i)
                Exit Sub
            End If
        Next
        If bufferr_present = False Then
            MsgBox("Invalid value." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Read buffer size - loading")
            cmb_read_buffer.SelectedItem = cmb_read_buffer.Items(0)
        End If
    End Sub
    Private Sub load_write_buffer_size(ByVal buffer_size As String)
        'This sub function loads the seleced write buffer size.

        Dim temp As Boolean = False
        For i = 0 To cmb_write_buffer.Items.Count - 1
            If Convert.ToInt32(cmb_write_buffer.Items(i)) - Convert.ToInt32(buffer_size) = 0 Then 'if item is present, select it.
                temp = True
                cmb_write_buffer.SelectedItem = cmb_write_buffer.Items(i)
                Exit Sub
            End If
        Next
        If temp = False Then
            MsgBox("Invalid value." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Write buffer size - loading")
            cmb_write_buffer.SelectedItem = cmb_write_buffer.Items(1)
        End If
    End Sub
    Private Sub load_read_timeout(ByVal timeout As String)
        'This sub function loads the selected read timeout.

        Dim temp As Int32 = 0
        If Int32.TryParse(timeout, temp) Then ' if conversion of string into integer is successful
            tb_read_timeout.Text = timeout
        Else 'if conersion does not kicks in, change to a default value
            MsgBox("Value is not valid integer." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Read timeout - loading")
            tb_read_timeout.Text = 5000.ToString
        End If
    End Sub
    Private Sub load_write_timeout(ByVal timeout As String)
        'This sub function loads the selected write timeout.

        Dim temp As Int32 = 0
        If Int32.TryParse(timeout, temp) Then ' if conversion of string into integer is successful
            tb_write_timeout.Text = timeout
        Else 'if conersion does not kicks in, change to a default value
            MsgBox("Value is not valid integer." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Write timeout - loading")
            tb_write_timeout.Text = 5000.ToString
        End If
    End Sub
    Private Sub load_block_delay(ByVal delay As String)
        'This sub function loads the selected block delay. 

        Dim baud_item_present As Boolean = False

        Dim temp_baud As Int32 = 0
        If Int32.TryParse(delay, temp_baud) Then ' if conversion of string into integer is successful
            For i = 0 To cmb_block_delay.Items.Count - 2 ' loop that checks if the item is already a part of the menu.
                If Convert.ToInt32(cmb_block_delay.Items(i)) - Convert.ToInt32(delay) = 0 Then 'if item is present, select it.
                    baud_item_present = True
                    cmb_block_delay.SelectedItem = cmb_block_delay.Items(i)
                    Exit Sub
                End If
            Next
            ' if the item is not present then only add it and select it. 
            If baud_item_present = False Then
                cmb_block_delay.Items.Insert(cmb_block_delay.Items.Count - 1, delay)
                cmb_block_delay.SelectedItem = cmb_block_delay.Items(cmb_block_delay.Items.Count - 2)
            End If
        Else 'if conersion does not kicks in, change to a default value
            MsgBox("Value is not valid integer." + Chr(13) + Chr(10) + "Loading default value.", MsgBoxStyle.Information, "Block delay - loading")
            ' The fallback is Items(1), which is "50", while form load defaults to Items(2), which
            ' is "100".
            cmb_block_delay.SelectedItem = cmb_block_delay.Items(1)
        End If
    End Sub

    Private Sub SaveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mbar_save_config.Click
        'This sub function runs if user is clicking on mbar_save, meaning that he/she wants to save the configuration.

        'Declare and initialize the string that will be saved to the file.
        Dim data_to_write As String = ""
        generate_data_to_write(data_to_write)

        Dim FileStorager As New SaveFileDialog

        With FileStorager
            .Title = "Save settings"
            'Always save the file as a certain type. The main purpose of the filter is not allowing saving of files in other formats.
            .Filter = "SCFG files (*.scfg)|*.scfg"

            'If user is pressing on "OK" and finding a valid filename, do this:
            If FileStorager.ShowDialog = Windows.Forms.DialogResult.OK Then
                My.Computer.FileSystem.WriteAllText(FileStorager.FileName, data_to_write, False)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The line order written here is the order generate_user_view reads. There is no trailing line
    ''' break after the block delay.
    ''' </summary>
    Private Sub generate_data_to_write(ByRef data_to_write As String)
        'This sub function generates the data based that is going to be saved based on the user configuration. 

        data_to_write = cmb_baud.SelectedItem.ToString + vbCrLf + tb_data_bits.Text + vbCrLf + cmb_parity.SelectedItem.ToString + vbCrLf + cmb_stop_bits.SelectedItem.ToString + vbCrLf + cmb_handshake.SelectedItem.ToString + vbCrLf + cmb_read_buffer.SelectedItem.ToString + vbCrLf + cmb_write_buffer.SelectedItem.ToString + vbCrLf + tb_read_timeout.Text + vbCrLf + tb_write_timeout.Text + vbCrLf + cmb_block_delay.SelectedItem.ToString

    End Sub
    Private Sub cmb_block_delay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_block_delay.SelectedIndexChanged
        'This sub function adds the user defined block delay to the list when "Add" is selected. 
        If cmb_block_delay.SelectedItem = "Add" Then
            Dim ADD_ENTRY As String = InputBox("Please enter the new item to be added to the menu. INFO: The value should be an integer.", "Add new entry") 'Obtain user input. 
            ' The entry is inserted before "Add" so that "Add" stays last. load_baudrate and
            ' load_block_delay rely on that.
            If Integer.TryParse(ADD_ENTRY, Nothing) Then cmb_block_delay.Items.Insert((cmb_block_delay.Items.Count - 1), ADD_ENTRY) 'Add user value (an integer only). 
            ' Clearing the selection means "Add" is not left selected, and choosing it again
            ' raises this event again.
            cmb_block_delay.SelectedIndex = -1
        End If
    End Sub

    Private Sub cmb_baud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_baud.SelectedIndexChanged
        'This sub function adds the user defined baudrate to the list when "Add" is selected. 
        If cmb_baud.SelectedItem = "Add" Then
            Dim ADD_ENTRY As String = InputBox("Please enter the new item to be added to the menu. INFO: The value should be an integer.", "Add new entry") 'Obtain user input. 
            If Integer.TryParse(ADD_ENTRY, Nothing) Then cmb_baud.Items.Insert((cmb_baud.Items.Count - 1), ADD_ENTRY) 'Add user value (an integer only). 
            cmb_baud.SelectedIndex = -1
        End If
    End Sub

    'FONT SYNTAX
    Private Sub SendToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendToolStripMenuItem.Click
        Dim MyFontDial = New FontDialog
        ' Only the name and size are copied, so any style chosen in the dialog is dropped.
        If MyFontDial.ShowDialog = Windows.Forms.DialogResult.OK Then tb_send.Font = New Drawing.Font(MyFontDial.Font.Name.ToString, MyFontDial.Font.Size)
    End Sub

    Private Sub ReceiveASCIIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReceiveASCIIToolStripMenuItem.Click
        Dim MyFontDial = New FontDialog
        If MyFontDial.ShowDialog = Windows.Forms.DialogResult.OK Then tb_receive_ascii.Font = New Drawing.Font(MyFontDial.Font.Name.ToString, MyFontDial.Font.Size)
    End Sub
    'End FONT SYNTAX
    Private Sub MacroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mbar_macro.Click
        Macros.Show()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        'This sub function shows user information about the SW when the about item in the menubar is clicked. 
        About_console.ShowDialog()
    End Sub

    'Code for displaying ASCII table. 
    Private Sub mbar_ascii_table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mbar_ascii_table.Click
        'This sub functions opens ascii table in a new form. The input data is taken from ASCII.txt resource file.

        Dim info_for_ascii_table As String = ""
        read_from_resource_ascii_table(info_for_ascii_table)
        ' Each line must hold at least four tab-separated fields, one for each grid column.
        Dim str_data() As String = info_for_ascii_table.Split(vbCrLf)
        For i = 0 To (str_data.Length - 1)
            Dim single_block() As String = str_data(i).Split(Chr(9))
            ASC_table.dgv_asc.Rows.Add(single_block(0), single_block(1), single_block(2), single_block(3))
        Next
        ASC_table.Show()
    End Sub
    Private Sub read_from_resource_ascii_table(ByRef data As String)
        'This sub functions reads the data that is part of the executable. 

        Dim Resources As System.Reflection.Assembly = GetType(Console_SPECview).Assembly
        Dim current_resource_name As String = ""
        Dim current_resource() As String = Resources.GetManifestResourceNames

        For i = 0 To current_resource.Length - 1
            ' Manifest resource names carry the root namespace and folder as a prefix, so a
            ' substring match is used. The first name that contains the text wins.
            If current_resource(i).Contains("ascii_table") Then
                current_resource_name = current_resource(i)
                Exit For
            End If
        Next
        Using sr As New StreamReader(Resources.GetManifestResourceStream(current_resource_name))
            data = sr.ReadToEnd
        End Using
    End Sub
    'END ASCII table handling code. 


#Region "Receiving and dsiplaying data"
    ''' <summary>
    ''' This is a parameterless delegate used to marshal the display subs onto the UI thread through
    ''' Invoke.
    ''' </summary>
    Private Delegate Sub append_data_received()
#End Region

End Class
