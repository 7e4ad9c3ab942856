''' <summary>
''' Drives a spectrometer electronics module through text commands sent over
''' device.hardware_interface, implementing firmware_interface. Most getters follow one round trip:
''' send a query from _cmd_list, wait for as many bytes as a sample reply in an op_ field holds,
''' read the reply into the shared temp field, and return the trimmed text after its colon through
''' Process_output_string. Setters send a command prefix plus the value and report success when the
''' reply starts with byte 6. Light and dark measurements send integration time and scan count,
''' sleep for their product, then unpack 16-bit pixel values into arrays on the device. The
''' constructor must fill _cmd_list before any call, and because temp, temp_arr, temp_by and
''' _expected_data are shared instance fields, calls on one instance must not overlap;
''' process_comment_line pulls fixed-width fields from a 1 KB comment block into two parameter
''' structs and stores the block in a file named after the serial number.
''' </summary>
Public Class BIM
    Implements firmware_interface

    ''' <summary>
    ''' Stamped with Now() right after a light or dark measurement command has been sent.
    ''' </summary>
    Dim start_time As DateTime

#Region "Constants"
    Const output_format As Integer = 1
    ''' <summary>
    ''' Upper bound of the integration time, in the same unit as the 4 ms lower bound below.
    ''' </summary>
    Private Const const_max_i_time As Integer = 40000
    Private Const const_min_i_time As Integer = 4 ' Min integration time is 4 ms

    ''' <summary>
    ''' Bounds for the number of averaged scans; the upper value 500 is also what default_scan_delay
    ''' returns.
    ''' </summary>
    Private Const const_max_average_scans As Integer = 500
    Private Const const_min_average_scans As Integer = 1

    ''' <summary>
    ''' The value 10 serves two unrelated uses: the millisecond pause after each SC30 block in
    ''' set_SC30_dataset, and the length of the "SC30_Fuss:" label in process_comment_line. Changing
    ''' it changes both.
    ''' </summary>
    Private Const no_of_bits_per_byte As Integer = 10
    Private FC_baudrate_for_calc As Integer
#End Region

    ''' <summary>
    ''' Exposes the command table that the constructor fills.
    ''' </summary>
    Public ReadOnly Property commands_list() As command_list_group Implements firmware_interface.commands_list
        Get
            Return _cmd_list
        End Get
    End Property

    ''' <summary>
    ''' Fixed at 128, independent of the pixel count the device reports through get_pixel_count.
    ''' </summary>
    Public ReadOnly Property default_pixel_count() As Integer Implements firmware_interface.default_pixel_count
        Get
            Return 128
        End Get
    End Property

    ''' <summary>
    ''' Reuses const_max_average_scans, so the default scan delay is 500 and moves whenever that
    ''' bound is changed.
    ''' </summary>
    Public ReadOnly Property default_scan_delay() As Integer Implements firmware_interface.default_scan_delay
        Get
            Return const_max_average_scans ' There is a bug in the BIM active the meas_temperature will give wrong reading. So to overcome that issue put a delay between measurements (delay=1 added in meas)
        End Get
    End Property

    ''' <summary>
    ''' Fallback comment block parsed when the device or cache file yields an empty text or a block
    ''' without "SYSTEM". process_comment_line reads it by label and fixed width, so
    ''' "minWavelength:1100" yields "1100" and "DEFPIXEL:0;0;0;0;0;" yields five zero pixel numbers.
    ''' It contains "NIR" and not "UV/VIS", so it follows the NIR branches of the parser.
    ''' </summary>
    Public default_nir_comment_line As String = "224NIR-SYSTEM*Factor:1.00*COL:5__ROW:0__24000000************_Pelredex_GmbH********_NIR_P**Sectio:00*NumberOfSubpixels:10_*minWavelength:1100*maxWavelength:1700*SC30_Staerke:0.5__SC30_Konvergenz:1.5_*SC30_Fuss:3__SC30minWavelength:909_*SC30maxWavelength:1860*SpectrometerType:T*DEFPIXEL:0;0;0;0;0;**********************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************"

    Private Const delimiter As String = ":"
    Private Const receive_data_length As Integer = 3
    Private Const standard_wait_length_for_set_commands As Integer = 3

#Region "Default parameters on connecting to spectrometer"
    ''' <summary>
    ''' Sample replies for each query. Only their lengths are used, as the byte count a getter waits
    ''' for; for example "Gain Channel 1:" plus a tab plus " 1.1" is 20 characters, so get_adc_gain
    ''' waits for 20 bytes.
    ''' </summary>
    Dim op_spectrometer_serial_number As String = "spectrometer number:" & vbTab & "596063"
    Dim op_baud_rate As String = "Baud:" & vbTab & "  115"
    Dim op_electronic_type As String = "SDCM2"
    Dim op_general_parameters As String = "COMMAND: A(ask)SDCM2_VISvarP_SC30 VERSION 2.03 220113 S/N 2628CHANNELS              :      1PIXEL PER LINE        :    256LAMP PREHEAT TIME[ms] :    500INTEGRATION TIME[ms]  :      3CHANNEL 1 FITx^0      : 3.193029E+02CHANNEL 1 FITx^1      : 3.577520E+00CHANNEL 1 FITx^2      : -3.501700E-04CHANNEL 1 FITx^3      : 0.000000E+00CHANNEL 1 FITx^4      : 0.000000E+00"

    Dim op_adc_offset As String = "Offset Channel 1:" & vbTab & "  37"
    Dim op_adc_voltage_range As String = "ADC range (1-2V, 0-4V):" & vbTab & "1"
    Dim op_lamp_on_or_off As String = "lamp:" & vbTab & "0"
    Dim op_adc_resolution As String = "Adc resolution:" & vbTab & "16"
    Dim op_adc_type As String = "AdcType:" & vbTab & "0"
    Dim op_adc_on_or_off As String = "power down ADC (1-on, 0-off):" & vbTab & "0"
    Dim op_adc_gain As String = "Gain Channel 1:" & vbTab & " 1.1"
    Dim op_image_sensor_fast_scan_interval As String = "Fastscan:" & vbTab & "   50"
    Dim op_scan_delay As String = "ScanDelay:" & vbTab & "  500"
    Dim op_image_sensor_gain As String = "PDA gain:" & vbTab & "1"

    Dim op_detector_temperature As String = "TEC temperature:" & vbTab & " 21.76"
    Dim op_tec_on_or_off As String = "TEC control mode:" & vbTab & "0"
    Dim op_tec_pid_p_factor As String = "TEC p-factor:" & vbTab & "10.000"
    Dim op_tec_pid_i_factor As String = "TEC i-factor:" & vbTab & " 0.300"
    Dim op_tec_ref_temperature As String = "TEC reference temperature:" & vbTab & " 30.0"
    Dim op_image_sensor_type As String = "Sensor:" & vbTab & "  37"
    ''' <summary>
    ''' Sample reply of the version query; it has no colon, which is why get_electronic_type returns
    ''' the raw reply instead of splitting it.
    ''' </summary>
    Dim op_electronic_type_and_version As String = "BIM_NIRP_SC30 VERSION 2.12 090413"
    Dim op_electronic_serial_number As String = "serial number:" & vbTab & "2628"
    Dim op_pixel_count As String = "pixel:" & vbTab & "  256"
    Dim op_poly_fit As String = "Fit0 Channel 1:" & vbTab & "3.231282e+02"
    Dim op_temp_offset As String = "Temperature offset:" & vbTab & "  0.00"

    ''' <summary>
    ''' The len_ fields are computed in field initializers, which run in declaration order, so each
    ''' must stay below the op_ string it measures; otherwise it would read Nothing and construction
    ''' would throw.
    ''' </summary>
    Dim len_spectrometer_serial_number As Integer = op_spectrometer_serial_number.Length
    Dim len_baud_rate As Integer = op_baud_rate.Length
    Dim len_electronic_type As Integer = op_electronic_type.Length
    Dim len_image_sensor_type As Integer = op_image_sensor_type.Length
    Dim len_general_parameters As Integer = op_general_parameters.Length

    Dim len_adc_offset As Integer = op_adc_offset.Length
    Dim len_adc_voltage_range As Integer = op_adc_voltage_range.Length
    Dim len_lamp_on_or_off As Integer = op_lamp_on_or_off.Length
    Dim len_adc_resolution As Integer = op_adc_resolution.Length
    Dim len_adc_type As Integer = op_adc_type.Length
    Dim len_adc_on_or_off As Integer = op_adc_on_or_off.Length
    Dim len_adc_gain As Integer = op_adc_gain.Length
    Dim len_image_sensor_fast_scan_interval As Integer = op_image_sensor_fast_scan_interval.Length
    Dim len_scan_delay As Integer = op_scan_delay.Length
    Dim len_image_sensor_gain As Integer = op_image_sensor_gain.Length
    Dim len_detector_temperature As Integer = op_detector_temperature.Length
    Dim len_tec_on_or_off As Integer = op_tec_on_or_off.Length
    Dim len_tec_pid_p_factor As Integer = op_tec_pid_p_factor.Length
    Dim len_tec_pid_i_factor As Integer = op_tec_pid_i_factor.Length
    Dim len_tec_ref_temperature As Integer = op_tec_ref_temperature.Length
    Dim len_electronic_type_and_version As Integer = op_electronic_type_and_version.Length
    Dim len_electronic_serial_number As Integer = op_electronic_serial_number.Length
    Dim len_pixel_count As Integer = op_pixel_count.Length
    Dim len_poly_fit As Integer = op_poly_fit.Length
    Dim len_temp_offs As Integer = op_temp_offset.Length

#End Region

    Public Function BASkitrecognized(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.BASkitrecognized

    End Function

    Public Function toggleLamp(ByRef device As spectrometer_communication, setHigh As Boolean) As Boolean Implements firmware_interface.toggleLamp

    End Function

    Public Function initReset(ByRef device As spectrometer_communication, setHigh As Boolean) As Boolean Implements firmware_interface.initReset

    End Function

    Public Function doReset(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.doReset

    End Function

    Public Function get_oversampling(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_oversampling

    End Function

    Public Function get_pixel_binning(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_pixel_binning

    End Function
    ''' <summary>
    ''' Same request as get_1KB_comment, but the 1024-byte reply is returned as received, with no
    ''' cache file and no parsing.
    ''' </summary>
    Public Function get_1KB_comment_without_formatting(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_1KB_comment_without_formatting
        device.hardware_interface.send_data(_cmd_list.get_1KB_comment.command)
        device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
        Return device.hardware_interface.receive_data
    End Function
    ''' <summary>
    ''' Chooses the comment source and parses it into both structs. A file at file_location is
    ''' preferred over the device, so if the caller passes the path that process_comment_line
    ''' writes, later calls read that file instead of the serial link.
    ''' </summary>
    Public Sub get_1KB_comment(ByRef device As spectrometer_communication, ByRef comment_line_par_group As string_struct_spectrometer_comment, ByRef comment_line_formatted_par_group As struct_spectrometer_comment, ByRef file_location As String) Implements firmware_interface.get_1KB_comment
        ' Request fresh data from spectrometer if the file 'location_comment_file' doesn't exist
        If System.IO.File.Exists(file_location) = False Then
            device.hardware_interface.send_data(_cmd_list.get_1KB_comment.command)
            device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
            temp = device.hardware_interface.receive_data
        Else
            temp = System.IO.File.ReadAllText(file_location)
        End If

        ' Only an empty or one-character text falls back to the default block here; longer text
        ' without "SYSTEM" falls back inside process_comment_line after a message.
        If temp.Length > 1 Then
            process_comment_line(temp, comment_line_par_group, comment_line_formatted_par_group)
        Else
            process_comment_line(default_nir_comment_line, comment_line_par_group, comment_line_formatted_par_group)
        End If

    End Sub

    ''' <summary>
    ''' Typical getter: send the query, wait for len_adc_gain (20) bytes, then split at the colon,
    ''' so a reply of "Gain Channel 1:", a tab and " 1.1" returns "1.1". A reply with no colon or
    ''' with more than one shows a message box and yields Nothing.
    ''' </summary>
    Public Function get_adc_gain(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_gain
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_gain.command)
        device.hardware_interface.wait_for_data(len_adc_gain, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get ADC gain")
    End Function

    ''' <summary>
    ''' Waits for the length of the sample "Offset Channel 1:", tab, "  37" reply, which is 22
    ''' bytes, and returns the trimmed text after its colon, e.g. "37".
    ''' </summary>
    Public Function get_adc_offset_voltage(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_offset_voltage
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_offset_voltage.command)
        device.hardware_interface.wait_for_data(len_adc_offset, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get ADC offset")
    End Function

    ''' <summary>
    ''' Returns the text after the colon unchanged, e.g. "16" for the sample reply, without
    ''' converting it to a number.
    ''' </summary>
    Public Function get_adc_resolution(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_resolution
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_resolution.command)
        device.hardware_interface.wait_for_data(len_adc_resolution, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get ADC resolution")
    End Function

    ''' <summary>
    ''' Maps the reply to "On" or "Off". A reply rejected by Process_output_string comes back as
    ''' Nothing and is reported as "Off".
    ''' </summary>
    Public Function get_adc_sleep(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_sleep
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_sleep.command)
        device.hardware_interface.wait_for_data(len_adc_on_or_off, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        temp = Process_output_string(temp, "Get ADC sleep")
        If temp Is Nothing Then Return "Off"

        ' "1" is tested before "0", so a value containing both, such as "10", reads as "On"; a
        ' value with neither digit also reads as "Off".
        If temp.Contains("1") Then
            Return "On"
        ElseIf temp.Contains("0") Then
            Return "Off"
        Else
            Return "Off"
        End If

    End Function

    Public Function get_adc_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_type

    End Function

    ''' <summary>
    ''' Translates the range code: a value containing "1" gives "2V", anything else "4V". Only the
    ''' part after the colon is tested, so the digits inside the label "(1-2V, 0-4V)" do not affect
    ''' the result.
    ''' </summary>
    Public Function get_adc_voltage_range(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_voltage_range
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_voltage_range.command)
        device.hardware_interface.wait_for_data(len_adc_voltage_range, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        temp = Process_output_string(temp, "Get ADC voltage range")

        If temp.Contains("1") Then
            Return "2V"
        ElseIf temp.Contains("0") Then
            Return "4V"
        Else
            Return "4V"
        End If

    End Function

    Public Function get_average_scans(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_average_scans

    End Function

    Public Function get_D_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_D_factor

    End Function

    ''' <summary>
    ''' Returns the number after the colon, e.g. "2628" from the sample "serial number:" reply.
    ''' </summary>
    Public Function get_electronic_serial_number(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_electronic_serial_number
        device.hardware_interface.send_data(_cmd_list.electronic_serial_no.command)
        device.hardware_interface.wait_for_data(len_electronic_serial_number, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get electronic serial number")
    End Function

    ''' <summary>
    ''' The version reply carries no "label: value" pair, so it is returned whole rather than passed
    ''' to Process_output_string.
    ''' </summary>
    Public Function get_electronic_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_electronic_type
        device.hardware_interface.send_data(_cmd_list.electronic_type_version.command)
        device.hardware_interface.wait_for_data(len_electronic_type_and_version, device.hardware_interface.data_rate)
        Return device.hardware_interface.receive_data
    End Function

    ''' <summary>
    ''' Returns the fast scan interval text after the colon, e.g. "50" from the sample reply.
    ''' </summary>
    Public Function get_fast_scan_interval(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_fast_scan_interval
        device.hardware_interface.send_data(_cmd_list.get_cmd_fast_scan.command)
        device.hardware_interface.wait_for_data(len_image_sensor_fast_scan_interval, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get fast scan interval")
    End Function

    Public Function get_fault_pixels(ByRef device As spectrometer_communication) As String() Implements firmware_interface.get_fault_pixels

    End Function

    Public Function get_firmware_version(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_firmware_version

    End Function

    Public Function get_I_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_I_factor
        device.hardware_interface.send_data(_cmd_list.get_I_factor.command)
        device.hardware_interface.wait_for_data(len_tec_pid_i_factor, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get I factor")
    End Function

    ''' <summary>
    ''' Maps the gain code to "Low" or "High". Here "0" is tested first, the reverse of
    ''' get_adc_sleep, so a value holding both digits reads as "Low", as does a value holding
    ''' neither.
    ''' </summary>
    Public Function get_imagesensor_gain(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_imagesensor_gain
        device.hardware_interface.send_data(_cmd_list.get_cmd_imagesensor_gain.command)
        device.hardware_interface.wait_for_data(len_image_sensor_gain, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        temp = Process_output_string(temp, "Get image sensor gain")

        If temp.Contains("0") Then
            Return "Low"
        ElseIf temp.Contains("1") Then
            Return "High"
        Else
            Return "Low"
        End If

    End Function

    ''' <summary>
    ''' Unlike the other getters, returns the text after the second colon via
    ''' Process_output_string2, so the reply must contain at least two colons.
    ''' </summary>
    Public Function get_image_sensor_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_image_sensor_type
        device.hardware_interface.send_data(_cmd_list.get_cmd_imagesensor_type.command)
        device.hardware_interface.wait_for_data(len_image_sensor_type, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string2(temp, "Get Image sensor type")
    End Function

    Public Function get_integration_time(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_integration_time

    End Function

    Public Function get_measurement_output_format(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_measurement_output_format

    End Function

    ''' <summary>
    ''' Returns the TEC PID P factor as text, e.g. "10.000".
    ''' </summary>
    Public Function get_P_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_P_factor
        device.hardware_interface.send_data(_cmd_list.get_P_factor.command)
        device.hardware_interface.wait_for_data(len_tec_pid_p_factor, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get P factor")
    End Function

    ''' <summary>
    ''' Returns the pixel count text, e.g. "256"; this is separate from the fixed
    ''' default_pixel_count of 128.
    ''' </summary>
    Public Function get_pixel_count(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_pixel_count
        device.hardware_interface.send_data(_cmd_list.get_cmd_pixel_count.command)
        device.hardware_interface.wait_for_data(len_pixel_count, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get pixel count")
    End Function

    ''' <summary>
    ''' The five polyfit getters share one wait length, len_poly_fit, taken from the sample "Fit0
    ''' Channel 1:" reply, and return the coefficient as text, e.g. "3.231282e+02", leaving numeric
    ''' conversion to the caller.
    ''' </summary>
    Public Function get_polyfit_0(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_0
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_0.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get fit0")

    End Function

    ''' <summary>
    ''' Same pattern as get_polyfit_0, with the fit1 query.
    ''' </summary>
    Public Function get_polyfit_1(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_1
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_1.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get fit1")
    End Function

    Public Function get_polyfit_2(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_2
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_2.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get fit2")
    End Function

    Public Function get_polyfit_3(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_3
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_3.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get fit3")
    End Function

    Public Function get_polyfit_4(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_4
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_4.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get fit4")
    End Function

    ''' <summary>
    ''' Returns the TEC reference temperature text, e.g. "30.0".
    ''' </summary>
    Public Function get_reference_temperature(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_reference_temperature
        device.hardware_interface.send_data(_cmd_list.get_reference_temperature.command)
        device.hardware_interface.wait_for_data(len_tec_ref_temperature, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get TEC reference temperature")
    End Function

    Public Function get_SC30_column_width(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_column_width

    End Function

    Public Function get_SC30_correction_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_correction_factor

    End Function

    ''' <summary>
    ''' Reads end_count + 1 blocks, numbered 0 to end_count, with one request each. Each reply is
    ''' awaited as 1028 bytes and its first 1026 bytes are kept, of which only the first 1024 are
    ''' decoded as ASCII and appended; end_count = 1 therefore gives two requests and a
    ''' 2048-character result. A reply shorter than 1026 bytes makes the copy loop throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function get_SC30_dataset(ByRef device As spectrometer_communication, ByRef end_count As Integer) As String Implements firmware_interface.get_SC30_dataset

        temp_by = New Byte() {}

        ' Row i holds the kept bytes of block i; the bounds give (end_count + 1) rows of 1026
        ' bytes because VB array bounds are inclusive.
        Dim temp_group(end_count, 1025) As Byte
        For i = 0 To end_count
            device.hardware_interface.send_data(_cmd_list.get_SC30_dataset.command & i.ToString & " " & i.ToString)
            device.hardware_interface.wait_for_data(1028, device.hardware_interface.data_rate)
            temp_by = device.hardware_interface.receive_data_bytes
            For m = 0 To 1025
                temp_group(i, m) = temp_by(m)
            Next
        Next

        Dim temp_group_str() As String = {}
        Dim sc30_block As String = ""
        ' Reused for every block; each pass overwrites all 1024 entries, so no bytes carry over
        ' from the previous block.
        Dim temp_group_byte(1023) As Byte

        For i = 0 To end_count
            For m = 0 To 1023
                temp_group_byte(m) = temp_group(i, m)
            Next

            ' Grows by one entry per block; the same decoded text is appended to sc30_block, which
            ' is what the method returns.
            ReDim Preserve temp_group_str(i)
            temp_group_str(i) = System.Text.ASCIIEncoding.ASCII.GetString(temp_group_byte)

            sc30_block += temp_group_str(i)
        Next

        Return sc30_block

    End Function

    Public Function get_SC30_end_wavelength(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_end_wavelength

    End Function

    Public Function get_SC30_iteration_count(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_iteration_count

    End Function

    Public Function get_SC30_output_length(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_output_length

    End Function

    Public Function get_SC30_power_function(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_power_function

    End Function

    Public Function get_SC30_sampling_width(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_sampling_width

    End Function

    Public Function get_SC30_start_wavelength(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_start_wavelength

    End Function

    ''' <summary>
    ''' Returns the scan delay text, e.g. "500" from the sample reply.
    ''' </summary>
    Public Function get_scan_delay(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_scan_delay
        device.hardware_interface.send_data(_cmd_list.get_cmd_scan_delay.command)
        device.hardware_interface.wait_for_data(len_scan_delay, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data

        Return Process_output_string(temp, "Get scan delay")
    End Function

    ''' <summary>
    ''' The text after the colon, e.g. "596063", is handed to Load_gui_defaults.six_digits_serial_no
    ''' before it is returned.
    ''' </summary>
    Public Function get_spectrometer_number(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_spectrometer_number
        device.hardware_interface.send_data(_cmd_list.get_spectrometer_serial_number.command)
        device.hardware_interface.wait_for_data(len_spectrometer_serial_number, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        temp = Process_output_string(temp, "Get spectrometer serial number")
        Load_gui_defaults.six_digits_serial_no(temp)
        Return temp
    End Function

    ''' <summary>
    ''' "2" maps to "On" and "0" to "Off", the same digits set_TEC_on_off sends; any other value,
    ''' such as "1", leaves value as Nothing, and that is returned.
    ''' </summary>
    Public Function get_TEC_on_off(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_TEC_on_off
        device.hardware_interface.send_data(_cmd_list.get_TEC_on_off.command)
        device.hardware_interface.wait_for_data(len_tec_on_or_off, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        temp = Process_output_string(temp, "Get TEC control status")
        Dim value As String

        If temp.Contains("2") Then
            value = "On"
        ElseIf temp.Contains("0") Then
            value = "Off"
        End If
        Return value
    End Function

    ''' <summary>
    ''' Returns the temperature offset text, e.g. "0.00".
    ''' </summary>
    Public Function get_temperature_offset(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_temperature_offset
        device.hardware_interface.send_data(_cmd_list.get_temperature_offset.command)
        device.hardware_interface.wait_for_data(len_temp_offs, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data
        Return Process_output_string(temp, "Get temperature offset")
    End Function

    Public Function set_oversampling(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_oversampling

    End Function

    Public Function set_pixel_binning(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_pixel_binning

    End Function

    ''' <summary>
    ''' Sends "B" followed by the whole comment through send_file, waits for as many bytes as the
    ''' comment has, and returns True without looking at any reply.
    ''' </summary>
    Public Function set_1KB_comment(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_1KB_comment
        device.hardware_interface.send_file(_cmd_list.set_1KB_comment & value)
        device.hardware_interface.wait_for_data(value.Length, device.hardware_interface.data_rate)
        Return True
    End Function

    ''' <summary>
    ''' Terminated with a carriage return and checked with check_for_acknowledgement, which requires
    ''' the reply to be exactly one byte equal to 6; most other setters accept any reply whose first
    ''' byte is 6.
    ''' </summary>
    Public Function set_adc_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_gain
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_gain & value & vbCr)
        device.hardware_interface.wait_for_data(3, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        Return check_for_acknowledgement()

    End Function

    ''' <summary>
    ''' Waits for as many bytes as the sent text, e.g. "*para:offs " (11 characters) plus "37" gives
    ''' 13. The first received byte decides: 6 means accepted, any other byte or an empty reply
    ''' gives False.
    ''' </summary>
    Public Function set_adc_offset_voltage(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_offset_voltage
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_offset_voltage + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_adc_offset_voltage.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    Public Function set_adc_resolution(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_resolution

    End Function

    Public Function set_adc_sleep(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_sleep

    End Function

    ''' <summary>
    ''' Same acceptance rule as set_adc_offset_voltage: True only when the first received byte is 6.
    ''' </summary>
    Public Function set_adc_voltage_range(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_voltage_range
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_voltage_range + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_adc_voltage_range.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    Public Function set_average_scans(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_average_scans

    End Function

    Public Function set_D_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_D_factor

    End Function

    Public Function set_fast_scan_interval(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_fast_scan_interval

    End Function

    Public Function set_fault_pixels(ByVal value() As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_fault_pixels

    End Function

    ''' <summary>
    ''' Sends "*para:tecki " plus the value and waits for that combined length; True only when the
    ''' first received byte is 6.
    ''' </summary>
    Public Function set_I_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_I_factor
        device.hardware_interface.send_data(_cmd_list.set_I_factor + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_I_factor.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' The value argument is not read; the code digit comes from the device flags.
    ''' high_digital_gain sends "1" and takes precedence if both flags are set, low_digital_gain
    ''' sends "0"; with neither set nothing is sent, yet the method still waits, reads and checks
    ''' whatever arrives.
    ''' </summary>
    Public Function set_imagesensor_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_imagesensor_gain
        ' data custom handled
        If device.high_digital_gain = True Then
            device.hardware_interface.send_data(_cmd_list.set_cmd_imagesensor_gain + "1" & vbCr)
        Else
            If device.low_digital_gain = True Then
                device.hardware_interface.send_data(_cmd_list.set_cmd_imagesensor_gain + "0" & vbCr)
            End If
        End If

        device.hardware_interface.wait_for_data(3, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        Return check_for_acknowledgement()

    End Function

    Public Function set_integration_time(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_integration_time

    End Function

    Public Function set_measurement_output_format(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_measurement_output_format

    End Function

    ''' <summary>
    ''' Sends "*para:teckp " plus the value and waits for that combined length; True only when the
    ''' first received byte is 6.
    ''' </summary>
    Public Function set_P_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_P_factor
        device.hardware_interface.send_data(_cmd_list.set_P_factor + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_P_factor.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    Public Function set_pixel_count(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_pixel_count

    End Function

    ''' <summary>
    ''' Returns True when the first received byte is 6 and False for an empty reply; a different
    ''' first byte reaches End Function, which yields the Boolean default False.
    ''' </summary>
    Public Function set_polyfit_0(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_0
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_0 + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_0.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If

    End Function

    Public Function set_polyfit_1(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_1
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_1 + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_1.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same reply handling as set_polyfit_0, with the fit2 prefix; fit3 and fit4 below follow the
    ''' same pattern.
    ''' </summary>
    Public Function set_polyfit_2(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_2
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_2 + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_2.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If

    End Function

    Public Function set_polyfit_3(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_3
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_3 + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_3.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If

    End Function

    Public Function set_polyfit_4(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_4
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_4 + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_4.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Appends the value to "*para:tecref " and waits for the combined length; True only when the
    ''' first received byte is 6.
    ''' </summary>
    Public Function set_reference_temperature(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_reference_temperature
        device.hardware_interface.send_data(_cmd_list.set_reference_temperature & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_reference_temperature.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False

    End Function

    Public Function set_SC30_column_width(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_column_width

    End Function

    Public Function set_SC30_correction_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_correction_factor

    End Function

    ''' <summary>
    ''' Writes value as end_count + 1 blocks of 1024 characters each, so value must hold at least
    ''' (end_count + 1) * 1024 characters or Substring throws. For each block it sends a header
    ''' carrying the block index, then the block with its two-byte checksum, pauses 10 ms, reads the
    ''' reply and reports per-block success to spectrometer_properties.inform_sc30_status. The
    ''' method returns True whatever the replies were, so per-block results reach the rest of the
    ''' program only through that status call.
    ''' </summary>
    Public Function set_SC30_dataset(ByVal value As String, ByVal end_count As Integer, ByRef device As spectrometer_communication, ByVal device_type As String) As Boolean Implements firmware_interface.set_SC30_dataset
        Dim data_to_send As Byte()
        data_to_send = New Byte() {}

        Const implicit_subblock_length As Integer = 1024
        Dim group_dataset As String() = {}
        ReDim group_dataset(end_count)
        For j As Integer = 0 To end_count
            ' Block j covers characters j * 1024 through j * 1024 + 1023; block 2, for example, is
            ' characters 2048 to 3071.
            group_dataset(j) = (value.Substring(j * implicit_subblock_length, implicit_subblock_length))
        Next

        For i = 0 To end_count
            ' Replaces data_to_send with the block's 1024 ASCII bytes followed by their 16-bit
            ' sum, 1026 bytes in all.
            estimate_check_sum(group_dataset(i), data_to_send)
            device.hardware_interface.send_data(_cmd_list.set_SC30_dataset + i.ToString)
            device.hardware_interface.wait_for_data(_cmd_list.set_SC30_dataset.Length + i.ToString.Length, device.hardware_interface.data_rate)
            ' The block bytes go out only after the header has been sent and as many bytes as the
            ' header has have been awaited.
            device.hardware_interface.send_byte(data_to_send)
            device.hardware_interface.wait_for_data(data_to_send.Length, device.hardware_interface.data_rate)
            ' Pause in milliseconds taken from no_of_bits_per_byte, i.e. 10 ms, before the reply
            ' is read.
            Threading.Thread.Sleep(no_of_bits_per_byte)
            temp_by = New Byte() {}
            temp_by = device.hardware_interface.receive_data_bytes
            ' An empty reply produces no status report for that block; a first byte of 6 reports
            ' success, any other first byte reports failure.
            If temp_by.Length >= 1 Then
                If temp_by(0) = 6 Then
                    spectrometer_properties.inform_sc30_status(device_type, i, True, end_count)
                Else
                    spectrometer_properties.inform_sc30_status(device_type, i, False, end_count)
                End If
            End If
        Next

        Return True
    End Function

    Public Function set_SC30_end_wavelength(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_end_wavelength

    End Function

    Public Function set_SC30_iteration_count(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_iteration_count

    End Function

    Public Function set_SC30_power_function(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_power_function

    End Function

    Public Function set_SC30_sampling_width(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_sampling_width

    End Function

    Public Function set_SC30_start_wavelength(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_start_wavelength

    End Function

    ''' <summary>
    ''' Sends "*para:sdel " plus the value and waits for that combined length; True only when the
    ''' first received byte is 6.
    ''' </summary>
    Public Function set_scan_delay(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_scan_delay
        device.hardware_interface.send_data(_cmd_list.set_cmd_scan_delay + value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_scan_delay.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Ends the command with a carriage return and waits for a fixed 3 bytes rather than the
    ''' command length; True only when the first received byte is 6.
    ''' </summary>
    Public Function set_spectrometer_number(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_spectrometer_number
        device.hardware_interface.send_data(_cmd_list.set_spectrometer_serial_number + value & vbCr)
        device.hardware_interface.wait_for_data(3, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' "On" sends code 2 and "Off" code 0, the same digits get_TEC_on_off decodes; text containing
    ''' neither sends nothing, though the method still waits and reads.
    ''' </summary>
    Public Function set_TEC_on_off(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_TEC_on_off
        If value.Contains("On") Then
            device.hardware_interface.send_data(_cmd_list.set_TEC_on_off + "2")
        Else
            If value.Contains("Off") Then
                device.hardware_interface.send_data(_cmd_list.set_TEC_on_off + "0")
            End If
        End If

        ' The wait length is taken from the reference temperature prefix, but "*para:tecref " and
        ' "*para:teccon " are both 13 characters, so 1 + 13 = 14 matches the TEC command plus its
        ' one digit.
        device.hardware_interface.wait_for_data(1 + _cmd_list.set_reference_temperature.Length, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    Public Function set_temperature_offset(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_temperature_offset

    End Function

    ''' <summary>
    ''' The temperature reaches the caller through value, as the text after the colon of a "TEC
    ''' temperature:" reply, e.g. "21.76". If reading throws, a message is shown and the previous
    ''' contents of the shared temp field are parsed instead.
    ''' </summary>
    Public Function temperature_measurement(ByRef device As spectrometer_communication, ByRef value As String) As Boolean Implements firmware_interface.temperature_measurement
        value = ""
        device.hardware_interface.send_data(_cmd_list.meas_temperature.command)
        device.hardware_interface.wait_for_data(len_detector_temperature, device.hardware_interface.data_rate)
        Try
            temp = device.hardware_interface.receive_data
        Catch
            MsgBox("Incomplete data", vbExclamation)
        End Try

        value = Process_output_string(temp, "Get image sensor temperature")

    End Function

    ''' <summary>
    ''' Sends "*meas:light", the integration time, the scan count and "1", sleeps integration_time *
    ''' average_scan milliseconds (10 and 5 give 50 ms), then waits for the byte count from
    ''' calculate_expected_measurement_data and unpacks the reply into
    ''' device.light_output_from_spectrometer.
    ''' </summary>
    Public Sub light_measurement(ByRef device As spectrometer_communication) Implements firmware_interface.light_measurement

        device.hardware_interface.send_data(_cmd_list.measure_light & device.integration_time.ToString & " " & device.average_scan.ToString & " " & "1")
        start_time = Now()
        ' Output index into the pixel array while the reply is unpacked.
        Dim start_expected_data As Integer = 0

        Threading.Thread.Sleep(device.integration_time * device.average_scan)
        ' Must run before the wait below, because it sets the shared _expected_data that the wait
        ' uses.
        calculate_expected_measurement_data(device.general_properties._pixel_per_line)
        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)

        temp_by = New Byte() {}
        Try
            ' If reading throws, a message is shown and temp_by stays the empty array created
            ' above, so the loop below does not run and the pixel array keeps the pixel_per_line
            ' zero values from the ReDim.
            temp_by = device.hardware_interface.receive_data_bytes
        Catch
            MsgBox("Incomplete data", vbExclamation)
        End Try

        ' Rearrange the data
        ReDim device.light_output_from_spectrometer(device.general_properties._pixel_per_line - 1)

        start_expected_data = 0

        ' Samples are 16-bit little-endian, low byte first, starting at byte 2, so bytes 0 and 1
        ' are skipped. With 256 pixels, 516 bytes are expected and kk runs 3, 5 ... 513, giving
        ' 256 values; the last two bytes, the extra value counted in
        ' calculate_expected_measurement_data, are left out.
        For kk = 3 To temp_by.Length - 3 Step 2
            ' Resizing on every pass makes the final array length follow the received byte count,
            ' not pixel_per_line: a short reply leaves fewer values, a longer one more.
            ReDim Preserve device.light_output_from_spectrometer(start_expected_data)
            ' Low byte plus high byte times 256; for example bytes 52 and 18 give 52 + 18 * 256 =
            ' 4660.
            device.light_output_from_spectrometer(start_expected_data) = temp_by((kk - 1)) + (temp_by(kk) * 256)
            start_expected_data += 1
        Next


    End Sub

    Public Sub light_measurement12(ByRef device As spectrometer_communication, ByVal outputno As Integer, integratTimeBlue As Single) Implements firmware_interface.light_measurement12

    End Sub

    ''' <summary>
    ''' Same sequence as light_measurement, using the "*meas:dark " prefix and filling
    ''' device.dark_output_from_spectrometer.
    ''' </summary>
    Public Sub dark_measurement(ByRef device As spectrometer_communication) Implements firmware_interface.dark_measurement

        device.hardware_interface.send_data(_cmd_list.measure_dark & device.integration_time.ToString & " " & device.average_scan.ToString & " " & "1")
        start_time = Now()

        Dim start_expected_data As Integer = 0

        ' Blocks the calling thread for integration_time * average_scan milliseconds before the
        ' byte wait starts.
        Threading.Thread.Sleep(device.integration_time * device.average_scan)
        calculate_expected_measurement_data(device.general_properties._pixel_per_line)
        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)

        temp_by = New Byte() {}
        Try
            ' On a read failure a message is shown and the empty temp_by leaves the dark array at
            ' pixel_per_line zeros.
            temp_by = device.hardware_interface.receive_data_bytes
        Catch
            MsgBox("Incomplete data", vbExclamation)
        End Try

        ' Rearrange the data
        ReDim device.dark_output_from_spectrometer(device.general_properties._pixel_per_line - 1)

        start_expected_data = 0

        ' Same layout as the light reply: bytes 0 and 1 are skipped, pairs from byte 2 are low
        ' byte first, and the last two bytes are left out, so 516 bytes give 256 values.
        For kk = 3 To temp_by.Length - 3 Step 2
            ReDim Preserve device.dark_output_from_spectrometer(start_expected_data)
            ' Example: a pair of bytes 0 and 1 gives 0 + 1 * 256 = 256.
            device.dark_output_from_spectrometer(start_expected_data) = temp_by((kk - 1)) + (temp_by(kk) * 256)
            start_expected_data += 1
        Next

    End Sub

    Public Sub dark_measurement12(ByRef device As spectrometer_communication, ByVal outputno As Integer, integratTimeBlue As Single) Implements firmware_interface.dark_measurement12

    End Sub

    ''' <summary>
    ''' Turns a block into its ASCII bytes followed by a 16-bit sum of those bytes, low byte first
    ''' as BitConverter lays it out on little-endian machines; the output is two bytes longer than
    ''' the input, e.g. "AB" gives 65, 66, 131, 0. Characters outside ASCII are encoded as "?" by
    ''' the ASCII encoder and summed as 63.
    ''' </summary>
    Private Sub estimate_check_sum(ByRef value As String, ByRef data_to_send As Byte())
        Dim command_as_byte As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(value)
        Dim check_sum As UShort = 0

        For i = 0 To command_as_byte.Length - 1
            ' The mask keeps the running sum within UShort range so CUShort never overflows; a
            ' 1024-byte block can sum past 65535 and then wraps, e.g. 65535 + 2 becomes 1.
            check_sum = CUShort((CInt(check_sum) + command_as_byte(i)) And &HFFFF)
        Next

        ' GetBytes on a UShort returns exactly two bytes, which are appended after the data.
        Dim chksum_as_byte As Byte() = BitConverter.GetBytes(check_sum)
        ReDim data_to_send(command_as_byte.Length + chksum_as_byte.Length - 1)
        command_as_byte.CopyTo(data_to_send, 0)
        chksum_as_byte.CopyTo(data_to_send, command_as_byte.Length)
    End Sub

    Public Sub firmware_reset(ByRef device As spectrometer_communication) Implements firmware_interface.firmware_reset

    End Sub

    ''' <summary>
    ''' Sends "*para:save" with no value and waits for 3 bytes; True only when the first received
    ''' byte is 6.
    ''' </summary>
    Public Function save_parameters(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.save_parameters
        device.hardware_interface.send_data(_cmd_list.save_permament)
        device.hardware_interface.wait_for_data(3, device.hardware_interface.data_rate)
        temp_by = New Byte() {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Sets the shared _expected_data used by the measurement waits: two bytes per pixel plus two
    ''' leading bytes plus two more, so 256 pixels give 516.
    ''' </summary>
    Private Sub calculate_expected_measurement_data(ByVal no_of_pixels As Integer)
        _expected_data = no_of_pixels * 2 + 2
        _expected_data += 2 ' see the received sting an extra pixel value is added for hour and minute
    End Sub

    ''' <summary>
    ''' Works on the shared temp_by, so it must be called right after the reply has been read into
    ''' it. It accepts only a single-byte reply equal to 6: {6} gives True, while {6, 13} or an
    ''' empty array give False.
    ''' </summary>
    Private Function check_for_acknowledgement() As Boolean
        If temp_by.Length = 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Pulls each field by finding its label and taking a fixed number of characters after it, so
    ''' the block must keep the exact label spelling and field widths. Raw strings go into
    ''' comment_line_par_group, cleaned and parsed numbers into comment_line_formatted_par_group,
    ''' and the block is stored in a per-serial file. A missing label makes IndexOf return -1, so
    ''' the read starts at the label length minus one, e.g. position 6 for "Sectio:", and returns
    ''' unrelated text rather than failing.
    ''' </summary>
    Public Sub process_comment_line(ByRef comment_data As String, ByRef comment_line_par_group As string_struct_spectrometer_comment, ByRef comment_line_formatted_par_group As struct_spectrometer_comment) Implements firmware_interface.process_comment_line
        ' A block without "SYSTEM" is replaced by default_nir_comment_line after a message; the
        ' default contains "SYSTEM", so the recursive call goes only one level deep.
        If comment_data.Contains("SYSTEM") = False Then
            MsgBox("Device memory is collapsed. For reliable operation please contact us at info@vendor.example", MsgBoxStyle.MsgBoxHelp, "Memory collapsed -> Module: Firmware_commands")
            process_comment_line(default_nir_comment_line, comment_line_par_group, comment_line_formatted_par_group)
            Exit Sub
        End If
        Dim device_serial_no As String = ""

        ' The serial is the 8 characters starting 2 past "__67" or "__24", i.e. at those digits;
        ' in the default block "ROW:0__24000000" yields "24000000".
        If comment_data.Contains("UV/VIS") Then
            device_serial_no = comment_data.Substring(comment_data.IndexOf("__67") + 2, 8) 'Device Serial number  647668__6                                  serial number: 647668___
        Else
            device_serial_no = comment_data.Substring(comment_data.IndexOf("__24") + 2, 8) 'Device Serial number  647668__6                                  serial number: 647668___
        End If

        ' Two-character section and sub-pixel count, e.g. "00" and "10" in the default block.
        Dim Section As String = comment_data.Substring(comment_data.IndexOf("Sectio:") + 7, 2) '00
        Dim No_Sub_Pixels As String = comment_data.Substring(comment_data.IndexOf("NumberOfSubpixels:") + 18, 2) '10
        Dim minWavelength As String = ""
        Dim maxWavelength As String = ""

        ' UV/VIS blocks use a 3-character lower wavelength, NIR blocks 4 characters for both
        ' bounds, e.g. "1100" and "1700".
        If comment_data.Contains("UV/VIS") Then
            minWavelength = comment_data.Substring(comment_data.IndexOf("minWavelength:") + 14, 3) '224
            maxWavelength = comment_data.Substring(comment_data.IndexOf("maxWavelength:") + 14, 4) '1025
        Else
            minWavelength = comment_data.Substring(comment_data.IndexOf("minWavelength:") + 14, 4) '1100
            maxWavelength = comment_data.Substring(comment_data.IndexOf("maxWavelength:") + 14, 4) '1700
        End If

        Dim SC30_Factor_old As String = ""
        Dim SC30_Convergence As String = ""
        Dim SC30_Fuss As String = ""
        Dim SC30_minWavelength As String = ""
        Dim SC30_maxWavelength As String = ""
        Dim Factor As String = ""
        Dim COL_Column As String = ""
        Dim ROW_Row As String = ""

        ' Five characters are read and then cut at the first "_", so "0.5__" becomes "0.5" while a
        ' full five-character value is kept whole.
        SC30_Factor_old = comment_data.Substring(comment_data.IndexOf("SC30_Staerke:") + 13, 5)
        SC30_Factor_old = SC30_Factor_old.Split("_")(0)

        ' Fixed 3 characters, e.g. "1.5".
        SC30_Convergence = comment_data.Substring(comment_data.IndexOf("SC30_Konvergenz:") + 16, 3)
        ' The offset 10 is the length of "SC30_Fuss:"; "3__" is then cut at "_" to "3".
        SC30_Fuss = comment_data.Substring(comment_data.IndexOf("SC30_Fuss:") + no_of_bits_per_byte, 3)
        SC30_Fuss = SC30_Fuss.Split("_")(0)
        If comment_data.Contains("UV/VIS") Then
            SC30_minWavelength = comment_data.Substring(comment_data.IndexOf("SC30minWavelength:") + 18, 3)
            SC30_maxWavelength = comment_data.Substring(comment_data.IndexOf("SC30maxWavelength:") + 18, 4)
        Else
            ' In NIR blocks a 3-digit lower SC30 wavelength is followed by "_", so "909_" is cut
            ' to "909".
            SC30_minWavelength = comment_data.Substring(comment_data.IndexOf("SC30minWavelength:") + 18, 4)
            SC30_minWavelength = SC30_minWavelength.Split("_")(0)
            SC30_maxWavelength = comment_data.Substring(comment_data.IndexOf("SC30maxWavelength:") + 18, 4)
        End If

        ' IndexOf finds the first "Factor:", which is at the start of the default block, giving
        ' "1.00"; COL and ROW take one character each, e.g. "5" and "0".
        Factor = comment_data.Substring(comment_data.IndexOf("Factor:") + 7, 4)
        COL_Column = comment_data.Substring(comment_data.IndexOf("COL:") + 4, 1)
        ROW_Row = comment_data.Substring(comment_data.IndexOf("ROW:") + 4, 1)

        Dim SpectrometerType As String = ""
        ' One character, e.g. "T" in the default block.
        SpectrometerType = comment_data.Substring(comment_data.IndexOf("SpectrometerType:") + 17, 1)

        ' -1 marks an entry without a usable pixel number. The array grows below when there are
        ' more than five split items.
        Dim default_pixel_number() As Integer = {-1, -1, -1, -1, -1}
        ' Reads 30 characters after "DEFPIXEL:" and splits at ";". In the default block this gives
        ' five "0" items plus a sixth item of filler text, which fails to parse, is stored as -1
        ' and grows the array to six entries; only the first five are used below.
        If comment_data.Contains("NIR") Then
            Dim temp_val() As String = comment_data.Substring(comment_data.IndexOf("DEFPIXEL:") + 9, 30).Split(";")
            For i = 0 To temp_val.Length - 1
                If i > 4 Then ReDim Preserve default_pixel_number(i)
                If Int32.TryParse(temp_val(i), default_pixel_number(i)) = False Then
                    default_pixel_number(i) = -1
                Else
                    default_pixel_number(i) = Convert.ToInt32(temp_val(i))
                End If
            Next
        End If

        ' The raw, uncleaned strings are stored here, before check_format runs further down.
        comment_line_par_group.device_serial_no = device_serial_no
        comment_line_par_group.section = Section
        comment_line_par_group.no_sub_pixels = No_Sub_Pixels
        comment_line_par_group.minimum_wavlength = minWavelength
        comment_line_par_group.maxmum_wavlength = maxWavelength
        comment_line_par_group.f_sc30_factor_old = SC30_Factor_old
        comment_line_par_group.f_sc30_convergence = SC30_Convergence
        comment_line_par_group.i_sc30_fuss = SC30_Fuss
        comment_line_par_group.i_sc30_minimum_wavelength = SC30_minWavelength
        comment_line_par_group.i_sc30_maximum_wavelength = SC30_maxWavelength
        comment_line_par_group.f_sc30_factor = Factor
        comment_line_par_group.i_sc30_column_width = COL_Column
        comment_line_par_group.i_sc30_row_width = ROW_Row
        comment_line_par_group.spectrometer_type = SpectrometerType
        ' For blocks without "NIR" the defective pixel fields keep whatever the caller's structs
        ' already held.
        If comment_data.Contains("NIR") Then
            comment_line_par_group.defective_pixel_no1 = Convert.ToString(default_pixel_number(0))
            comment_line_par_group.defective_pixel_no2 = Convert.ToString(default_pixel_number(1))
            comment_line_par_group.defective_pixel_no3 = Convert.ToString(default_pixel_number(2))
            comment_line_par_group.defective_pixel_no4 = Convert.ToString(default_pixel_number(3))
            comment_line_par_group.defective_pixel_no5 = Convert.ToString(default_pixel_number(4))
        End If
        ' check_format edits the strings in place, so the formatted struct below receives the
        ' cleaned versions while the string struct above kept the raw ones.
        check_format(minWavelength)
        check_format(maxWavelength)
        check_format(SC30_minWavelength)
        check_format(SC30_maxWavelength)

        comment_line_formatted_par_group.device_serial_no = device_serial_no
        ' A failed Int32.TryParse or Single.TryParse writes 0 into the target field.
        Int32.TryParse(Section, comment_line_formatted_par_group.section)
        Int32.TryParse(No_Sub_Pixels, comment_line_formatted_par_group.no_sub_pixels)
        Int32.TryParse(minWavelength, comment_line_formatted_par_group.minimum_wavlength)
        Int32.TryParse(maxWavelength, comment_line_formatted_par_group.maxmum_wavlength)
        ' The fixed en-US culture makes "." the decimal separator whatever the system setting;
        ' AllowDecimalPoint alone rejects signs and exponents, so such values become 0.
        Single.TryParse(SC30_Factor_old, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_factor_old)
        Single.TryParse(SC30_Convergence, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_convergence)
        Single.TryParse(SC30_Fuss, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_fuss)
        Single.TryParse(SC30_minWavelength, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_minimum_wavelength)
        Single.TryParse(SC30_maxWavelength, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_maximum_wavelength)
        Single.TryParse(Factor, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_factor)
        Int32.TryParse(COL_Column, comment_line_formatted_par_group.i_sc30_column_width)
        Int32.TryParse(ROW_Row, comment_line_formatted_par_group.i_sc30_row_width)
        comment_line_formatted_par_group.spectrometer_type = SpectrometerType
        If comment_data.Contains("NIR") Then
            comment_line_formatted_par_group.defective_pixel_no1 = default_pixel_number(0)
            comment_line_formatted_par_group.defective_pixel_no2 = default_pixel_number(1)
            comment_line_formatted_par_group.defective_pixel_no3 = default_pixel_number(2)
            comment_line_formatted_par_group.defective_pixel_no4 = default_pixel_number(3)
            comment_line_formatted_par_group.defective_pixel_no5 = default_pixel_number(4)
        End If

        ' Written once per serial number and never overwritten; the SPECview folder under the
        ' user's documents folder must already exist, or the StreamWriter throws.
        Dim comment_location As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\SPECview\" & device_serial_no.ToString & "_comment.txt"
        If System.IO.File.Exists(comment_location) = False Then
            Dim sw As New System.IO.StreamWriter(comment_location, False)
            sw.Write(comment_data)
            sw.Close()
        End If

        comment_location = Nothing
        device_serial_no = Nothing
        Section = Nothing
        No_Sub_Pixels = Nothing
        minWavelength = Nothing
        maxWavelength = Nothing
        SC30_Factor_old = Nothing
        SC30_Convergence = Nothing
        SC30_Fuss = Nothing
        SC30_minWavelength = Nothing
        SC30_maxWavelength = Nothing
        Factor = Nothing
        COL_Column = Nothing
        ROW_Row = Nothing
        SpectrometerType = Nothing
        default_pixel_number = Nothing
    End Sub

    ''' <summary>
    ''' Keeps only ASCII digits and "." in str, in their order, so "909_" becomes "909" and "1,100
    ''' nm" becomes "1100"; a non-ASCII character turns into "?" during encoding and is then
    ''' dropped.
    ''' </summary>
    Private Sub check_format(ByRef str As String)
        Dim temp() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(str)
        Dim valid_char() As Byte = {}
        Dim x As Integer = 0

        For i = 0 To temp.Length - 1
            If temp(i) >= 48 And temp(i) <= 57 Then
                ReDim Preserve valid_char(x)
                valid_char(x) = temp(i)
                x += 1
            ElseIf temp(i) = 46 Then
                'find any occurance of "."
                ReDim Preserve valid_char(x)
                valid_char(x) = temp(i)
                x += 1
            End If
        Next

        str = ""
        str = System.Text.ASCIIEncoding.ASCII.GetString(valid_char)

    End Sub

#Region "Define variables"

    ''' <summary>
    ''' Byte count for the next measurement reply, set by calculate_expected_measurement_data.
    ''' </summary>
    Private _expected_data As Integer
    ''' <summary>
    ''' Command table created with the instance and filled by the constructor.
    ''' </summary>
    Private _cmd_list As New command_list_group
    ''' <summary>
    ''' Scratch fields shared by all getters and setters; each call overwrites them, and
    ''' check_for_acknowledgement and the read-failure path in temperature_measurement use whatever
    ''' the last call left.
    ''' </summary>
    Private temp As String = ""
    Private temp_arr() As String = {}
    Private temp_by() As Byte = {}
#End Region

#Region "Process received data"

    ''' <summary>
    ''' Splits at ":" and, only when there is exactly one colon, returns the trimmed right part,
    ''' e.g. "pixel:", tab, "  256" gives "256". Otherwise it shows a message titled with
    ''' module_name and returns Nothing; with no declared return type the result is an Object.
    ''' </summary>
    Private Function Process_output_string(ByRef value As String, ByRef module_name As String)
        temp_arr = value.Split(":")

        If temp_arr.Length > 1 And temp_arr.Length = 2 Then
            Return temp_arr(1).Trim
        Else
            MsgBox("Incorrect format", vbInformation, module_name)
        End If

    End Function

    ''' <summary>
    ''' Needs at least two colons and returns the trimmed third part, e.g. "a:b: c" gives "c"; with
    ''' fewer it shows a message and returns Nothing.
    ''' </summary>
    Private Function Process_output_string2(ByRef value As String, ByRef module_name As String)
        temp_arr = value.Split(":")

        If temp_arr.Length > 2 Then
            Return temp_arr(2).Trim
        ElseIf temp_arr.Length <= 2 Then
            MsgBox("Incorrect format", vbInformation, module_name)
        End If

    End Function

#End Region

#Region "Define all commands"

    ''' <summary>
    ''' Fills every command string before any method can use _cmd_list. Query lengths are the
    ''' command length minus one, e.g. "*para:gain?" (11 characters) gives 10.
    ''' </summary>
    Public Sub New()
        ' "C" requests the comment block; set_1KB_comment writes it with "B".
        _cmd_list.get_1KB_comment.command = "C"
        _cmd_list.get_1KB_comment.length = 1
        _cmd_list.get_cmd_adc_gain.command = "*para:gain?"
        _cmd_list.get_cmd_adc_gain.length = _cmd_list.get_cmd_adc_gain.command.Length - 1
        _cmd_list.get_cmd_adc_offset_voltage.command = "*para:offs?"
        _cmd_list.get_cmd_adc_offset_voltage.length = _cmd_list.get_cmd_adc_offset_voltage.command.Length - 1
        _cmd_list.get_cmd_adc_resolution.command = "*para:adcr?"
        _cmd_list.get_cmd_adc_resolution.length = _cmd_list.get_cmd_adc_resolution.command.Length - 1
        _cmd_list.get_cmd_adc_sleep.command = "*para:adpw?"
        _cmd_list.get_cmd_adc_sleep.length = _cmd_list.get_cmd_adc_sleep.command.Length - 1
        _cmd_list.get_cmd_adc_voltage_range.command = "*para:adcv?"
        _cmd_list.get_cmd_adc_voltage_range.length = _cmd_list.get_cmd_adc_voltage_range.command.Length - 1
        _cmd_list.get_cmd_average_scans.command = "*conf:aver?"
        _cmd_list.get_cmd_average_scans.length = _cmd_list.get_cmd_average_scans.command.Length - 1
        _cmd_list.get_cmd_fast_scan.command = "*para:fast?"
        _cmd_list.get_cmd_fast_scan.length = _cmd_list.get_cmd_fast_scan.command.Length - 1
        _cmd_list.get_cmd_imagesensor_gain.command = "*para:pdag?"
        _cmd_list.get_cmd_imagesensor_gain.length = _cmd_list.get_cmd_imagesensor_gain.command.Length - 1
        _cmd_list.get_cmd_imagesensor_type.command = "*para:sens?"
        _cmd_list.get_cmd_imagesensor_type.length = _cmd_list.get_cmd_imagesensor_gain.command.Length - 1
        _cmd_list.get_cmd_integration_time.command = "*conf:tint?"
        _cmd_list.get_cmd_integration_time.length = _cmd_list.get_cmd_integration_time.command.Length - 1
        _cmd_list.get_cmd_pixel_count.command = "*para:pix?"
        _cmd_list.get_cmd_pixel_count.length = _cmd_list.get_cmd_pixel_count.command.Length - 1
        _cmd_list.get_cmd_polyfit_0.command = "*para:fit0?"
        _cmd_list.get_cmd_polyfit_0.length = _cmd_list.get_cmd_polyfit_0.command.Length - 1
        _cmd_list.get_cmd_polyfit_1.command = "*para:fit1?"
        _cmd_list.get_cmd_polyfit_1.length = _cmd_list.get_cmd_polyfit_1.command.Length - 1
        _cmd_list.get_cmd_polyfit_2.command = "*para:fit2?"
        _cmd_list.get_cmd_polyfit_2.length = _cmd_list.get_cmd_polyfit_2.command.Length - 1
        _cmd_list.get_cmd_polyfit_3.command = "*para:fit3?"
        _cmd_list.get_cmd_polyfit_3.length = _cmd_list.get_cmd_polyfit_3.command.Length - 1
        _cmd_list.get_cmd_polyfit_4.command = "*para:fit4?"
        _cmd_list.get_cmd_polyfit_4.length = _cmd_list.get_cmd_polyfit_4.command.Length - 1
        _cmd_list.get_cmd_scan_delay.command = "*para:sdel?"
        _cmd_list.get_cmd_scan_delay.length = _cmd_list.get_cmd_scan_delay.command.Length - 1
        _cmd_list.get_D_factor.command = ""
        _cmd_list.get_fault_pixels.command = ""
        _cmd_list.get_I_factor.command = "*para:tecki?"
        _cmd_list.get_I_factor.length = _cmd_list.get_I_factor.command.Length - 1
        _cmd_list.get_measurement_output_format.command = "*conf:form?"
        _cmd_list.get_measurement_output_format.length = _cmd_list.get_measurement_output_format.command.Length - 1
        _cmd_list.get_P_factor.command = "*para:teckp?"
        _cmd_list.get_P_factor.length = _cmd_list.get_P_factor.command.Length - 1
        _cmd_list.get_reference_temperature.command = "*para:tecref?"
        _cmd_list.get_reference_temperature.length = _cmd_list.get_reference_temperature.command.Length - 1
        _cmd_list.get_SC30_column_width.command = "*para:sc30widt?"
        _cmd_list.get_SC30_column_width.length = _cmd_list.get_SC30_column_width.command.Length - 1
        _cmd_list.get_SC30_correction_factor.command = "*para:sc30corr?"
        _cmd_list.get_SC30_correction_factor.length = _cmd_list.get_SC30_correction_factor.command.Length - 1
        _cmd_list.get_SC30_dataset.command = "*rdusr2" '" "<Number of subblock> <Implicit subblock index>
        _cmd_list.get_SC30_dataset.length = _cmd_list.get_SC30_dataset.command.Length + 5 ' (" "<Number of subblock> <Implicit subblock index>  ==> worst case 4 for number of subblock and 2 for implicit subblock index)
        _cmd_list.get_SC30_end_wavelength.command = "*para:sc30end?"
        _cmd_list.get_SC30_end_wavelength.length = _cmd_list.get_SC30_end_wavelength.command.Length - 1
        _cmd_list.get_SC30_iteration_count.command = "*para:sc30iter?"
        _cmd_list.get_SC30_iteration_count.length = _cmd_list.get_SC30_iteration_count.command.Length - 1
        _cmd_list.get_SC30_power_function.command = "*para:sc30pow?"
        _cmd_list.get_SC30_power_function.length = _cmd_list.get_SC30_power_function.command.Length - 1
        _cmd_list.get_SC30_sampling_width.command = "*para:sc30samp?"
        _cmd_list.get_SC30_sampling_width.length = _cmd_list.get_SC30_sampling_width.command.Length - 1
        _cmd_list.get_SC30_start_wavelength.command = "*para:sc30beg?"
        _cmd_list.get_SC30_start_wavelength.length = _cmd_list.get_SC30_start_wavelength.command.Length - 1
        _cmd_list.get_spectrometer_serial_number.command = "*para:spnum?"
        _cmd_list.get_spectrometer_serial_number.length = _cmd_list.get_spectrometer_serial_number.command.Length - 1
        _cmd_list.get_TEC_on_off.command = "*para:teccon?"
        _cmd_list.get_TEC_on_off.length = _cmd_list.get_TEC_on_off.command.Length - 1
        _cmd_list.get_temperature_offset.command = "*para:tempoffs?"
        _cmd_list.get_temperature_offset.length = _cmd_list.get_temperature_offset.command.Length - 1

        _cmd_list.electronic_type_version.command = "*vers?"
        _cmd_list.electronic_type_version.length = _cmd_list.electronic_type_version.command.Length - 1
        _cmd_list.electronic_serial_no.command = "*para:sern?"
        _cmd_list.electronic_serial_no.length = _cmd_list.electronic_serial_no.command.Length - 1

        'command to send to the BIM
        _cmd_list.set_1KB_comment = "B"
        ' Set prefixes end with a space so the setters can append the value directly, e.g.
        ' "*para:gain " then "1.1" then a carriage return.
        _cmd_list.set_cmd_adc_gain = "*para:gain "
        _cmd_list.set_cmd_adc_offset_voltage = "*para:offs "
        _cmd_list.set_cmd_adc_resolution = "*para:adcr "
        _cmd_list.set_cmd_adc_sleep = "*para:adpw "
        _cmd_list.set_cmd_adc_voltage_range = "*para:adcv "
        _cmd_list.set_cmd_average_scans = "*conf:aver "
        _cmd_list.set_cmd_fast_scan = "*para:fast "
        _cmd_list.set_cmd_imagesensor_gain = "*para:pdag "
        _cmd_list.set_cmd_integration_time = "*conf:tint "
        _cmd_list.set_cmd_pixel_count = "*para:pix "
        _cmd_list.set_cmd_polyfit_0 = "*para:fit0 "
        _cmd_list.set_cmd_polyfit_1 = "*para:fit1 "
        _cmd_list.set_cmd_polyfit_2 = "*para:fit2 "
        _cmd_list.set_cmd_polyfit_3 = "*para:fit3 "
        _cmd_list.set_cmd_polyfit_4 = "*para:fit4 "
        _cmd_list.set_cmd_scan_delay = "*para:sdel "
        _cmd_list.set_D_factor = ""
        _cmd_list.set_fault_pixels = ""
        _cmd_list.set_I_factor = "*para:tecki "
        _cmd_list.set_measurement_output_format = "*conf:form "
        _cmd_list.set_P_factor = "*para:teckp "
        _cmd_list.set_reference_temperature = "*para:tecref "
        _cmd_list.set_SC30_column_width = "*para:sc30widt "
        _cmd_list.set_SC30_correction_factor = "*para:sc30corr "
        _cmd_list.set_SC30_dataset = "*wrusr2 " '" "<Implicit subblock index> " "<Implicit subblock byte# 2> " "<Implicit subblock byte# 1>  " "<Number of subblock>
        ': Every subblock must be signed by checksum after it, lower byte first
        _cmd_list.set_SC30_end_wavelength = "*para:sc30end "
        _cmd_list.set_SC30_iteration_count = "*para:sc30iter "
        _cmd_list.set_SC30_power_function = "*para:sc30pow "
        _cmd_list.set_SC30_sampling_width = "*para:sc30samp "
        _cmd_list.set_SC30_start_wavelength = "*para:sc30beg "
        _cmd_list.set_spectrometer_serial_number = "*para:spnum "
        _cmd_list.set_TEC_on_off = "*para:teccon "
        _cmd_list.set_temperature_offset = "*para:tempoffs "
        ' Sent as is, with no value appended.
        _cmd_list.save_permament = "*para:save"

        'Added in firmware V2.03
        _cmd_list.meas_temperature.command = "*para:tectemp?"
        _cmd_list.meas_temperature.length = _cmd_list.meas_temperature.command.Length - 1


        'Define measurement commands
        'If you send "*meas:light 1 2 1", then firmware will average 2 measurements, each with integration time 1 ms, all starting from 0 ms, 10 ms, 30 ms, 50 ms. You get 512 evenly interleaved values as a firmware average
        _cmd_list.measure_dark = "*meas:dark "
        ' The measurement methods append the integration time, the scan count and "1", separated
        ' by spaces, to these prefixes.
        _cmd_list.measure_light = "*meas:light "
    End Sub

#End Region



End Class
