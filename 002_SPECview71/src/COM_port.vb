' Drives a spectrometer over a serial port through the hardware_interface contract. The usual
' order is find_available_devices to list ports, device_id and data_rate to set the port name and
' speed, and open_connection to open the port. After that a send method writes a command and
' receive_data or receive_data_bytes collects what arrived. Text replies end with a carriage
' return, and receive_data keeps reading until it sees one or one second passes. Every result
' lands in the shared fields behind current_output, current_output_byte and total_bytes_received.
' The baud-rate, identity and serial-number queries all use the pattern write, short sleep,
' receive_data, so each one overwrites those same fields.
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports System.Drawing.Color
Imports System.Threading.Thread

Public Class COM_port : Implements hardware_interface, IDisposable

    ''' <summary>
    ''' Ten bit times per byte on the wire: one start bit, eight data bits and one stop bit,
    ''' matching load_default. Used to turn a reply length into a transfer time.
    ''' </summary>
    Const no_of_bits_per_byte As Integer = 10
    ''' <summary>
    ''' Expected serial-number reply at 115200 baud or below. Only its length is used, 20 characters
    ''' plus a tab plus 6 digits = 27, as the byte count to wait for.
    ''' </summary>
    Const op_spectrometer_serial_number_SDCM2_and_BIM As String = "spectrometer number:" + vbTab + "596063"
    Dim len_spectrometer_serial_number_SDCM2_and_BIM As Integer = op_spectrometer_serial_number_SDCM2_and_BIM.Length
    ''' <summary>
    ''' Reply forms for faster links. Only their lengths, 9 and 11, are used when waiting for the
    ''' serial number.
    ''' </summary>
    Const op_spectrometer_serial_number_SDCM3 As String = "67596063 "
    Dim len_spectrometer_serial_number_SDCM3 As Integer = op_spectrometer_serial_number_SDCM3.Length
    Const op_spectrometer_serial_number_SDCM4 As String = "6712345678 "
    Dim len_spectrometer_serial_number_SDCM4 As Integer = op_spectrometer_serial_number_SDCM4.Length
    ''' <summary>
    ''' Upper bound in milliseconds for each busy-wait on incoming bytes, both in wait_for_data and
    ''' in receive_data's wait for a carriage return.
    ''' </summary>
    Const data_wait_time_out As Integer = 1000
    Const ModuleName As String = "COM port base module"

    Private bool_comport_exists As Boolean = False
    Private _available_port_name As String()
    Private _spectrometer_serial_port As New SerialPort
    Private _current_output As String
    Private _current_output_byte As Byte()
    ''' <summary>
    ''' Order matters to sync_data_rate, which tries these rates one by one and stops at the first
    ''' reply it recognises.
    ''' </summary>
    Private _supported_baud_rates As Integer() = New Integer() {38400, 115200, 3000000}
    Private _temp As String() = New String() {}
    Private _device_id As String
    Private _data_rate As Integer
    Private _close_success As Boolean = False
    Private _open_success As Boolean = False
    ''' <summary>
    ''' Receive buffer shared by receive_data and append_lost_data. append_lost_data replaces it
    ''' with a longer array, so receive_data must keep working on this field rather than on a local
    ''' copy.
    ''' </summary>
    Private da As Byte() = New Byte() {}
    Private _bytes_received As Integer = 0
    ''' <summary>
    ''' Extra milliseconds slept at the start of wait_for_data, before the transfer-time estimate.
    ''' </summary>
    Private _COM_pooling_delay As Integer = 1
    Private disposedValue As Boolean

    Public Sub New()
        ' Applies 8N1, no-handshake settings at 115200 baud to the new port before any caller
        ' changes its name or rate.
        load_default(spectrometer_controlled_at_serial_port)
    End Sub

    Property supported_data_rates As Integer() Implements hardware_interface.supported_data_rates
        Get
            Return _supported_baud_rates
        End Get
        Set(ByVal value As Integer())
            _supported_baud_rates = value
        End Set
    End Property

    Property COM_Pooling_delay As Integer Implements hardware_interface.COM_Pooling_delay
        Set(value As Integer)
            _COM_pooling_delay = value
        End Set
        Get
            Return _COM_pooling_delay
        End Get
    End Property

    Property total_bytes_received As Integer Implements hardware_interface.total_bytes_received
        Get
            Return _bytes_received
        End Get
        Set(ByVal value As Integer)
            _bytes_received = value
        End Set
    End Property

    Property spectrometer_controlled_at_serial_port As SerialPort
        Get
            Return _spectrometer_serial_port
        End Get
        Set(ByVal value As SerialPort)
            _spectrometer_serial_port = value
        End Set
    End Property

    ReadOnly Property current_output As String Implements hardware_interface.current_output
        Get
            Return _current_output
        End Get
    End Property

    ReadOnly Property current_output_byte As Byte() Implements hardware_interface.current_output_byte
        Get
            Return _current_output_byte
        End Get
    End Property

    ReadOnly Property list_of_devices_found As String() Implements hardware_interface.list_of_devices_found
        Get
            Return _available_port_name
        End Get
    End Property

    Property data_rate As Integer Implements hardware_interface.data_rate
        Get
            Return _data_rate
        End Get
        Set(ByVal value As Integer)
            ' The port rate changes at once, even while the port is open, so the next command goes
            ' out at the new speed.
            _spectrometer_serial_port.BaudRate = value
            _data_rate = value
        End Set
    End Property

    Property device_id As String Implements hardware_interface.device_id
        Get
            Return _device_id
        End Get
        Set(ByVal value As String)
            ' Sets PortName immediately. SerialPort refuses a new name while open, so close the
            ' connection before switching devices.
            _spectrometer_serial_port.PortName = value
            _device_id = value
        End Set
    End Property

    ''' <summary>
    ''' Fills list_of_devices_found with the OS port names, sorted, and records whether any exist.
    ''' open_connection walks this list, so this must be called first.
    ''' </summary>
    Public Sub find_available_devices() Implements hardware_interface.find_available_devices
        _available_port_name = SerialPort.GetPortNames()
        If _available_port_name.Length > 0 Then
            bool_comport_exists = True
            Array.Sort(_available_port_name)
        Else
            bool_comport_exists = False
        End If
    End Sub

    Public Function open_connection(ByVal device_id As String) As Boolean Implements hardware_interface.open_connection
        ' Only the port currently selected through device_id is opened. Any other name returns
        ' False without touching the port.
        If spectrometer_controlled_at_serial_port.PortName = device_id Then
            For counter = 0 To _available_port_name.Length - 1
                If spectrometer_controlled_at_serial_port.PortName = _available_port_name(counter) Then bool_comport_exists = True : Exit For
            Next

            _open_success = False
            Try
                If bool_comport_exists = True Then
                    If spectrometer_controlled_at_serial_port Is Nothing Then
                        MsgBox("Port not available")
                        Return False
                    End If

                    ' An already open port is closed and reopened, so calling this twice leaves
                    ' one fresh connection.
                    If spectrometer_controlled_at_serial_port.IsOpen = True Then spectrometer_controlled_at_serial_port.Close()

                    spectrometer_controlled_at_serial_port.Open()
                    _open_success = True
                    bool_comport_exists = True
                End If
            Catch ex As InvalidOperationException
                ' Open errors are shown to the user and the method returns False instead of
                ' throwing.
                DisplayException(ModuleName, ex)
            Catch ex As UnauthorizedAccessException
                ' Access denied on open is reported as the port being held by another application.
                MsgBox(device_id + " is in use by another application", 64, "SPECview 7.1")
            Catch ex As System.IO.IOException
                DisplayException(ModuleName, ex)
            End Try
            Return _open_success
        End If
        Open_connection = False
    End Function

    Public Function close_connection(ByVal device_id As String) As Boolean Implements hardware_interface.close_connection
        ' As with opening, a name that does not match returns False and leaves the port as it is.
        If spectrometer_controlled_at_serial_port.PortName = device_id Then
            Try
                If IsNothing(spectrometer_controlled_at_serial_port) = False Then
                    ' An already closed port is left alone.
                    If spectrometer_controlled_at_serial_port.IsOpen = True Then
                        spectrometer_controlled_at_serial_port.Close()
                        _close_success = True
                        bool_comport_exists = False
                    End If
                End If
            Catch ex As InvalidOperationException
                DisplayException(ModuleName, ex)
            Catch ex As UnauthorizedAccessException
                DisplayException(ModuleName, ex)
            Catch ex As System.IO.IOException
                DisplayException(ModuleName, ex)
            End Try
            close_connection = _close_success
        Else
            close_connection = False
        End If
    End Function

    ''' <summary>
    ''' Shared and taking the port by reference, so it can configure any SerialPort, not only this
    ''' instance's.
    ''' </summary>
    Friend Shared Sub load_default(ByRef spectrometer_controlled_at_serial_port As SerialPort)
        With spectrometer_controlled_at_serial_port
            .Handshake = IO.Ports.Handshake.None
            .BaudRate = 115200
            ' -1 is SerialPort.InfiniteTimeout, so a Read on an empty buffer would block. The
            ' receive methods therefore read only when BytesToRead is above zero.
            .ReadTimeout = -1
            .DataBits = 8
            .WriteTimeout = -1
            .Parity = Parity.None
            .DtrEnable = True
            .RtsEnable = True
            .StopBits = StopBits.One
            .ReadBufferSize = 5120
            .WriteBufferSize = 5120
        End With
    End Sub

    Public Sub wait_for_data(ByVal output_length As Integer, ByVal data_rate As Integer) Implements hardware_interface.wait_for_data

        Dim t As Date = Now

        System.Threading.Thread.Sleep(COM_Pooling_delay)
        ' Sleeps for the estimated transfer time in ms, which is bytes times 10 bits divided by
        ' baud. For example, 27 bytes at 38400 baud gives 270/38400*1000 ≈ 7.03, converted to 7
        ' ms.
        System.Threading.Thread.Sleep((output_length * no_of_bits_per_byte) / data_rate * 1000.0)

        ' Then spins until all but two of the expected bytes are buffered, or until 1000 ms have
        ' passed since entry. For 27 bytes it stops once 25 are waiting. The loop does not sleep
        ' between checks.
        Do While _spectrometer_serial_port.BytesToRead < output_length - 2  'time - out
            If (Now - t).TotalMilliseconds > data_wait_time_out Then Exit Do
        Loop

    End Sub

    Public Function receive_data() As String Implements hardware_interface.receive_data


        ' Resets the shared outputs so a read that gets nothing leaves empty results rather than
        ' the previous reply.
        da = New Byte() {}
        _current_output = ""
        _current_output_byte = New Byte() {}

        ' The array is sized to BytesToRead at this moment. With nothing buffered it stays empty
        ' and nothing is read (Mono's Read waits for data even for a count of zero).
        For counter = 0 To _spectrometer_serial_port.BytesToRead - 1
            ReDim Preserve da(counter)
            da(counter) = Nothing
        Next

        If da.Length > 0 Then _spectrometer_serial_port.Read(da, 0, da.Length)

        '********* new stripped code

        If da.Length >= 1 Then  'no carriage return fault
            ' A reply is complete when its last byte is a carriage return (13). Otherwise the rest
            ' is still arriving, and append_lost_data keeps extending da until a 13 ends it or one
            ' second passes. After the timeout the partial reply is kept.
            If da(da.Length - 1) <> 13 Then
                Dim t As Date = Now
                Do Until da(da.Length - 1) = 13     'carriage return = 13
                    append_lost_data()
                    If (Now - t).TotalMilliseconds > data_wait_time_out Then Exit Do
                Loop
            End If
        End If

        ' Removes bytes 0 to 4 before decoding, so the stored text and bytes hold only values
        ' above 4. The closing 13 is kept.
        remove_serial_port_identifiers(da)

        '************************* end of new code

        _current_output = Encoding.ASCII.GetString(da)
        _current_output_byte = da
        _bytes_received = da.Length
        ' Bytes arriving after this read are dropped, so each call returns one reply and the next
        ' call starts from an empty buffer.
        _spectrometer_serial_port.DiscardInBuffer()

        Return _current_output

    End Function

    ''' <summary>
    ''' Builds a copy holding only the bytes above 4, then replaces the caller's array by reference.
    ''' For example, {2, 49, 53, 13} becomes {49, 53, 13}, the text "15" plus a carriage return. An
    ''' empty input gives an empty array.
    ''' </summary>
    Private Sub remove_serial_port_identifiers(ByRef _output_byte As Byte())

        Dim temp_output_byte As Byte() = New Byte() {}
        Dim count As Integer = 0

        For counter = 0 To _output_byte.Length - 1
            If _output_byte(counter) > 4 Then
                ReDim Preserve temp_output_byte(count)
                temp_output_byte(count) = _output_byte(counter)
                count += 1
            End If
        Next

        _output_byte = New Byte() {}

        For counter = 0 To temp_output_byte.Length - 1
            ReDim Preserve _output_byte(counter)
            _output_byte(counter) = temp_output_byte(counter)
        Next

    End Sub

    ''' <summary>
    ''' Raw form of receive_data: it takes whatever bytes are buffered at this moment, with no wait
    ''' for a carriage return and no filtering, then discards the input buffer. Returns an empty
    ''' array when nothing is waiting.
    ''' </summary>
    Public Function receive_data_bytes() As Byte() Implements hardware_interface.receive_data_bytes

        da = New Byte() {}

        For counter = 0 To _spectrometer_serial_port.BytesToRead - 1
            ReDim Preserve da(counter)
            da(counter) = Nothing
        Next

        If da.Length > 0 Then _spectrometer_serial_port.Read(da, 0, da.Length)

        _current_output_byte = da

        _spectrometer_serial_port.DiscardInBuffer()

        _bytes_received = da.Length

        Return _current_output_byte

    End Function

    Public Sub send_data(ByVal command As String) Implements hardware_interface.send_data
        If _spectrometer_serial_port.IsOpen = True Then
            ' Both buffers are cleared first so stale bytes from an earlier exchange are not taken
            ' as the reply to this command.
            _spectrometer_serial_port.DiscardInBuffer()
            _spectrometer_serial_port.DiscardOutBuffer()
            ' Commands end with a carriage return, and replies are read up to one in receive_data.
            _spectrometer_serial_port.Write(command + vbCr)
        End If
    End Sub

    ''' <summary>
    ''' Same as send_data, but writes the text exactly as given with no carriage return added.
    ''' </summary>
    Public Sub send_file(ByVal file As String) Implements hardware_interface.send_file
        If _spectrometer_serial_port.IsOpen = True Then
            _spectrometer_serial_port.DiscardInBuffer()
            _spectrometer_serial_port.DiscardOutBuffer()
            _spectrometer_serial_port.Write(file)
        End If
    End Sub

    ''' <summary>
    ''' Writes the whole array as raw bytes. Nothing is sent when the port is closed.
    ''' </summary>
    Public Sub send_byte(ByVal file As Byte()) Implements hardware_interface.send_byte
        If _spectrometer_serial_port.IsOpen = True Then
            _spectrometer_serial_port.DiscardInBuffer()
            _spectrometer_serial_port.DiscardOutBuffer()
            _spectrometer_serial_port.Write(file, 0, file.Length)
        End If
    End Sub

    Friend Sub clear_com_port_buffers()
        If _spectrometer_serial_port.IsOpen = True Then
            _spectrometer_serial_port.DiscardInBuffer()
            _spectrometer_serial_port.DiscardOutBuffer()
        End If
    End Sub

    ''' <summary>
    ''' Copies the current da, reads whatever is now buffered and sets da to the two joined. When
    ''' nothing new has arrived da keeps the same bytes, so the caller's loop ends only through its
    ''' time limit.
    ''' </summary>
    Private Sub append_lost_data()

        Dim da_temp As Byte() = New Byte() {}
        Dim db As Byte() = New Byte() {}

        ReDim db(da.Length - 1)
        da.CopyTo(db, 0)

        For counter As Integer = 0 To _spectrometer_serial_port.BytesToRead - 1
            ReDim Preserve da_temp(counter)
            da_temp(counter) = Nothing
        Next

        If da_temp.Length > 0 Then _spectrometer_serial_port.Read(da_temp, 0, da_temp.Length)

        da = New Byte() {}
        da = db.Concat(da_temp).ToArray()

    End Sub

    ''' <summary>
    ''' Finds the rate the device is set to by querying at each supported rate in turn. A reply is
    ''' only readable when the port rate matches the device.
    ''' </summary>
    Public Function sync_data_rate(ByVal device_id As String) As Integer Implements hardware_interface.sync_data_rate
        If _spectrometer_serial_port.PortName = device_id Then
            clear_com_port_buffers()
            Dim response_from_spectrometer(-1) As String
            ReDim response_from_spectrometer(0 To _supported_baud_rates.Length - 1)
            If _spectrometer_serial_port.IsOpen = True Then
                For counter = 0 To _supported_baud_rates.Length - 1
                    _spectrometer_serial_port.BaudRate = _supported_baud_rates(counter)
                    get_baud_rate(response_from_spectrometer(counter), _spectrometer_serial_port)
                    ' Replies are checked in this order: "115" first, then "3000000", then "384".
                    ' For example, a reply "baud: 115200" sets 115200. If no rate produces a known
                    ' reply, the function returns Integer's default 0 and the port stays at the
                    ' last rate tried. It also returns 0 when the port is closed or the name
                    ' differs.
                    If response_from_spectrometer(counter).Contains("115") = True Or response_from_spectrometer(counter).Contains("115200") = True Then     'must be located at first
                        _spectrometer_serial_port.BaudRate = 115200
                        sync_data_rate = 115200
                        Exit For
                    ElseIf response_from_spectrometer(counter).Contains("3000000") = True Then     'must be located at 3rd
                        _spectrometer_serial_port.BaudRate = 3000000
                        sync_data_rate = 3000000
                        Exit For
                    ElseIf response_from_spectrometer(counter).Contains("384") = True Or response_from_spectrometer(counter).Contains("38400") = True Then          'must be located last
                        _spectrometer_serial_port.BaudRate = 38400
                        sync_data_rate = 38400
                        Exit For
                    End If
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' Query sequence shared with _electronic_type. It clears the shared outputs, writes the
    ''' command with a carriage return, waits 20 ms, then lets receive_data collect the reply into
    ''' current_output.
    ''' </summary>
    Private Sub get_baud_rate(ByRef value As String, ByRef port As SerialPort)
        _current_output = ""
        _current_output_byte = Nothing
        If port.IsOpen = True Then
            port.Write("*para:baud?" + vbCr)
            System.Threading.Thread.Sleep(20)
            receive_data()
            value = _current_output
        End If
    End Sub

    ''' <summary>
    ''' Returns the identity reply text, or an empty string when the port is closed or the name does
    ''' not match.
    ''' </summary>
    Public Function sync_electronic_type(ByVal device_id As String) As String Implements hardware_interface.sync_electronic_type
        Dim response_from_spectrometer As String = ""
        If _spectrometer_serial_port.PortName = device_id Then
            If _spectrometer_serial_port.IsOpen = True Then
                If _spectrometer_serial_port.PortName = device_id Then
                    _electronic_type(response_from_spectrometer, _spectrometer_serial_port)
                End If
            End If
        End If
        Return response_from_spectrometer
    End Function

    Private Sub _electronic_type(ByRef value As String, ByRef port As SerialPort)
        _current_output = ""
        _current_output_byte = Nothing
        If port.IsOpen = True Then
            port.Write("*idn?" + vbCr)
            System.Threading.Thread.Sleep(20)
            receive_data()
            value = _current_output
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when device_id names another port.
    ''' </summary>
    Public Function get_spectrometer_serial_no(ByVal device_id As String) As String Implements hardware_interface.get_spectrometer_serial_no
        Dim temp_spectrometer_serial_number As String = ""
        If _spectrometer_serial_port.PortName = device_id Then
            get_spectrometer_serial_number(temp_spectrometer_serial_number, _spectrometer_serial_port)
        End If
        Return temp_spectrometer_serial_number
    End Function

    Private Sub get_spectrometer_serial_number(ByRef value As String, ByRef port As SerialPort)
        _current_output = ""
        _current_output_byte = Nothing
        If port.IsOpen = True Then
            port.Write("*para:spnum?" + vbCr)
            ' The wait is sized from the expected reply length at the current rate: 27 bytes at
            ' 115200 baud or below, and 9 or 11 bytes above it.
            If port.BaudRate <= 115200 Then
                System.Threading.Thread.Sleep((no_of_bits_per_byte * len_spectrometer_serial_number_SDCM2_and_BIM) / _spectrometer_serial_port.BaudRate)
                wait_for_data(len_spectrometer_serial_number_SDCM2_and_BIM, _spectrometer_serial_port.BaudRate)
            ElseIf port.BaudRate > 115200 Then
                If len_spectrometer_serial_number_SDCM3 = 0 Then
                    System.Threading.Thread.Sleep((no_of_bits_per_byte * len_spectrometer_serial_number_SDCM4) / _spectrometer_serial_port.BaudRate)
                    wait_for_data(len_spectrometer_serial_number_SDCM4, _spectrometer_serial_port.BaudRate)
                Else
                    System.Threading.Thread.Sleep((no_of_bits_per_byte * len_spectrometer_serial_number_SDCM3) / _spectrometer_serial_port.BaudRate)
                    wait_for_data(len_spectrometer_serial_number_SDCM3, _spectrometer_serial_port.BaudRate)
                End If
            End If
            receive_data()
            _temp = New String() {}
            ' Splits the reply on colons. With one colon the number is the text after it:
            ' "spectrometer number:<tab>596063<cr>" gives "596063" once Trim removes the tab and
            ' carriage return. With no colon the whole trimmed reply is used. With more than one
            ' colon the value becomes "9999" and a message is shown.
            _temp = current_output.Split(":"c)
            If _temp.Length > 1 And _temp.Length = 2 Then
                value = _temp(1).Trim
                Load_gui_defaults.six_digits_serial_no(value)
            ElseIf _temp.Length = 1 Then
                value = _temp(0).Trim
                Load_gui_defaults.six_digits_serial_no(value)
            Else
                value = "9999"
                MsgBox("Incorrect output format", 64, "Get spectrometer serial number")
            End If
        End If
    End Sub

    Friend Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)
        ' Shows the exception text, the given module name and the name of the method that threw.
        MessageBox.Show("Exception: " + ex.Message + " Module: " + moduleName + ". Method: " + ex.TargetSite.Name)
    End Sub


#Region "IDisposable Support"

    ''' <summary>
    ''' Disposes the owned SerialPort only on the first call made through Dispose(); later calls do
    ''' nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                _spectrometer_serial_port.Dispose()
            End If


        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose

        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.

        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
