' Drives an SDCM2 spectrometer board through the shared firmware interface by turning each get,
' set or measure request into a text command, sending it through the hardware interface of the
' spectrometer_communication passed in, waiting for an expected number of bytes and then decoding
' the reply. The constructor fills one command_list_group with every query and set string, and the
' getters wait for the length of a matching sample reply held in the op_ fields. Text replies are
' stripped down to the part after the colon, set replies count as accepted when their first byte
' is 6, and measurement replies are decoded as 16-bit pixel values. The 1 KB comment block is read
' from a cached file or from the device and parsed by fixed offsets into a raw-string structure
' and a typed structure. The fields temp, temp_arr and temp_by are overwritten by every call, so
' calls on one instance must not overlap.
Imports System.IO

''' <summary>
''' Holds no connection of its own: every member receives the spectrometer_communication and works
''' through its hardware_interface, so one instance can serve whichever device is passed in.
''' </summary>
Public Class SDCM2
    Implements firmware_interface

    'variables
    Private start_time As Date

    'common assumptions
    ' baud rate = 115200
    ' no of bits = 1 start + 8 data + 1 stop = 10
    Const output_format As Integer = 1
    Const const_max_i_time As Integer = 40000
    Const const_min_i_time As Integer = 4
    ''' <summary>
    ''' Also returned by default_scan_delay.
    ''' </summary>
    Const const_max_average_scans As Integer = 500
    Const const_min_average_scans As Integer = 1

    ''' <summary>
    ''' Apart from the serial-frame bit count, this value of 10 is used in set_SC30_dataset as a 10
    ''' ms pause after each block. In process_comment_line it is the offset past the 10-character
    ''' label "SC30_Fuss:".
    ''' </summary>
    Const no_of_bits_per_byte As Integer = 10
    Dim FC_baudrate_for_calc As Integer
    ''' <summary>
    ''' Fallback comment block, parsed whenever the comment read from the file or the device is one
    ''' character or shorter, or lacks "SYSTEM". It contains "SYSTEM", "UV/VIS" and every tag the
    ''' UV/VIS branch of process_comment_line looks for, so parsing it succeeds without falling back
    ''' again.
    ''' </summary>
    Private default_uv_vis_comment_line As String = "UV/VIS-SYSTEM*Factor:" _
                                                  & "0.65*COL:1__ROW:0__67000000;4_***_***Pelredex_GmbH********SDCM_VIS16*" _
                                                  & "Sectio:00*NumberOfSubpixels:10_*minWavelength:350_*maxWavelength:1050*" _
                                                  & "SC30_Staerke:0.08_SC30_Konvergenz:1.5_*SC30_Fuss:3__SC30minWavelength:" _
                                                  & "330_*SC30maxWavelength:1080*SpectrometerType:T*******************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*********************************************************************" _
                                                  & "*************************************************************?F"

    Const delimiter As String = ":"

    ' SDCM1 expectations 
    Const receive_data_length As Integer = 3 'response for SDCM2 firmware commands are expected to have 3 bytes
    ''' <summary>
    ''' Byte count awaited by the setters that end their command with a carriage return, and by
    ''' save_parameters; the other setters wait for the length of command plus value instead.
    ''' </summary>
    Const standard_wait_length_for_set_commands As Integer = 3
    ''' <summary>
    ''' The op_ strings are sample replies. Their text is not parsed; only their lengths, copied
    ''' into the len_ fields, set how many bytes each getter waits for.
    ''' </summary>
    Private op_spectrometer_serial_number As String = "spectrometer number:" & vbTab & "596063"
    Private op_baud_rate As String = "Baud:" & vbTab & "  115"
    Private op_electronic_type As String = "SDCM2"
    ''' <summary>
    ''' Only its length is taken, into len_general_parameters; no method in this class sends a
    ''' matching query.
    ''' </summary>
    Private op_general_parameters As String = "COMMAND: A(ask)SDCM2_VISvarP_SC30 VERSION 2.03 220113 S/N 2628" _
                                              & "CHANNELS              :      1" _
                                              & "PIXEL PER LINE        :    256" _
                                              & "LAMP PREHEAT TIME[ms] :    500" _
                                              & "INTEGRATION TIME[ms]  :      3" _
                                              & "CHANNEL 1 FITx^0      : 3.193029E+02" _
                                              & "CHANNEL 1 FITx^1      : 3.577520E+00" _
                                              & "CHANNEL 1 FITx^2      : -3.501700E-04" _
                                              & "CHANNEL 1 FITx^3      : 0.000000E+00" _
                                              & "CHANNEL 1 FITx^4      : 0.000000E+00"
    Private op_adc_offset As String = "Offset Channel 1:" & vbTab & "  37"
    Private op_adc_voltage_range As String = "ADC range (1-2V, 0-4V):" & vbTab & "1"
    Private op_lamp_on_or_off As String = "lamp:" & vbTab & "0"
    Private op_adc_resolution As String = "Adc resolution:" & vbTab & "16"
    Private op_adc_type As String = "AdcType:" & vbTab & "0"
    Private op_adc_on_or_off As String = "power down ADC (1-on, 0-off):" & vbTab & "0"
    Private op_adc_gain As String = "Gain Channel 1:" & vbTab & " 1.1"
    Private op_image_sensor_fast_scan_interval As String = "Fastscan:" & vbTab & "   50"
    Private op_scan_delay As String = "ScanDelay:" & vbTab & "  500"
    Private op_image_sensor_gain As String = "PDA gain:" & vbTab & "1"
    Private op_detector_temperature As String = "TEC temperature:" & vbTab & " 21.76"
    Private op_tec_on_or_off As String = "TEC control mode:" & vbTab & "0"
    Private op_tec_pid_p_factor As String = "TEC p-factor:" & vbTab & "10.000"
    Private op_tec_pid_i_factor As String = "TEC i-factor:" & vbTab & " 0.300"
    Private op_tec_ref_temperature As String = "TEC reference temperature:" & vbTab & " 30.0"
    Private op_image_sensor_type As String = "Sensor:" & vbTab & "  4"
    ''' <summary>
    ''' get_electronic_type waits for this 38-character length and returns the reply without
    ''' stripping a label.
    ''' </summary>
    Private op_electronic_type_and_version As String = "SDCM2_VISvarP_SC30 VERSION 2.03 220113"
    Private op_electronic_serial_number As String = "serial number:" & vbTab & "2628"
    Private op_pixel_count As String = "pixel:" & vbTab & "  256"
    ''' <summary>
    ''' One sample serves all five polynomial fit getters, so each waits for 15 + 1 + 12 = 28 bytes.
    ''' </summary>
    Private op_poly_fit As String = "Fit0 Channel 1:" & vbTab & "3.231282e+02"

    ''' <summary>
    ''' The len_ fields are computed once, from the op_ strings, when the instance is created. For
    ''' example "Baud:" plus a tab plus "  115" is 5 + 1 + 5 = 11 characters.
    ''' </summary>
    Private len_spectrometer_serial_number As Integer = (op_spectrometer_serial_number.Length)
    Private len_baud_rate As Integer = (op_baud_rate.Length)
    Private len_electronic_type As Integer = (op_electronic_type.Length)
    Private len_image_sensor_type As Integer = (op_image_sensor_type.Length)
    Private len_general_parameters As Integer = (op_general_parameters.Length)
    Private len_adc_offset As Integer = (op_adc_offset.Length)
    Private len_adc_voltage_range As Integer = (op_adc_voltage_range.Length)
    Private len_lamp_on_or_off As Integer = (op_lamp_on_or_off.Length)
    Private len_adc_resolution As Integer = (op_adc_resolution.Length)
    Private len_adc_type As Integer = (op_adc_type.Length)
    Private len_adc_on_or_off As Integer = (op_adc_on_or_off.Length)
    ''' <summary>
    ''' "Gain Channel 1:" (15) plus a tab plus " 1.1" (4) gives 20, the byte count get_adc_gain
    ''' waits for.
    ''' </summary>
    Private len_adc_gain As Integer = (op_adc_gain.Length)
    Private len_image_sensor_fast_scan_interval As Integer = (op_image_sensor_fast_scan_interval.Length)
    Private len_scan_delay As Integer = (op_scan_delay.Length)
    Private len_image_sensor_gain As Integer = (op_image_sensor_gain.Length)
    Private len_detector_temperature As Integer = (op_detector_temperature.Length)
    Private len_tec_on_or_off As Integer = (op_tec_on_or_off.Length)
    Private len_tec_pid_p_factor As Integer = (op_tec_pid_p_factor.Length)
    Private len_tec_pid_i_factor As Integer = (op_tec_pid_i_factor.Length)
    Private len_tec_ref_temperature As Integer = (op_tec_ref_temperature.Length)
    Private len_electronic_type_and_version As Integer = (op_electronic_type_and_version.Length)
    Private len_electronic_serial_number As Integer = (op_electronic_serial_number.Length)
    Private len_pixel_count As Integer = (op_pixel_count.Length)
    Private len_poly_fit As Integer = (op_poly_fit.Length)

    ''' <summary>
    ''' Written by calculate_expected_measurement_data just before each measurement reads it; it
    ''' holds the last pixel count's size between calls.
    ''' </summary>
    Private _expected_data As Integer
    ''' <summary>
    ''' Assigned member by member in the constructor without New, which only works for a value type,
    ''' so command_list_group is a structure. commands_list therefore hands out a copy, and changes
    ''' to it do not reach this instance.
    ''' </summary>
    Private _cmd_list As command_list_group

    ''' <summary>
    ''' Scratch fields shared by all methods: temp holds text replies, temp_arr the split parts and
    ''' temp_by raw reply bytes. check_for_acknowledgement reads temp_by as left by the preceding
    ''' setter.
    ''' </summary>
    Private temp As String = ""
    Private temp_arr() As String = {}
    Private temp_by() As Byte = {}

    ReadOnly Property commands_list() As command_list_group Implements firmware_interface.commands_list
        Get
            Return _cmd_list
        End Get
    End Property

    ''' <summary>
    ''' Fixed at 256, whatever get_pixel_count would report from the device.
    ''' </summary>
    ReadOnly Property default_pixel_count() As Integer Implements firmware_interface.default_pixel_count
        Get
            Return 256
        End Get
    End Property

    ''' <summary>
    ''' Returns 500, the value of const_max_average_scans.
    ''' </summary>
    ReadOnly Property default_scan_delay() As Integer Implements firmware_interface.default_scan_delay
        Get
            Return const_max_average_scans
        End Get
    End Property

    'constructor
    ' creates commands for SDCM device
    Public Sub New()

        ' The comment query is the single character "C" with length 1; get_1KB_comment waits for
        ' 1024 bytes rather than using this length.
        _cmd_list.get_1KB_comment.command = "C"
        _cmd_list.get_1KB_comment.length = 1


        ' Each query length is the command length minus one. For example "*para:gain?" has 11
        ' characters, giving 10, the command without its trailing "?".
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

        ' Queries this class never issues get an empty command, and their length keeps the
        ' structure default of 0.
        _cmd_list.get_D_factor.command = ""
        _cmd_list.get_fault_pixels.command = ""
        _cmd_list.get_I_factor.command = ""
        _cmd_list.get_measurement_output_format.command = "*conf:form?"
        _cmd_list.get_measurement_output_format.length = _cmd_list.get_measurement_output_format.command.Length - 1
        _cmd_list.get_P_factor.command = ""
        _cmd_list.get_reference_temperature.command = ""
        _cmd_list.get_SC30_column_width.command = "*para:sc30widt?"
        _cmd_list.get_SC30_column_width.length = _cmd_list.get_SC30_column_width.command.Length - 1
        _cmd_list.get_SC30_correction_factor.command = "*para:sc30corr?"
        _cmd_list.get_SC30_correction_factor.length = _cmd_list.get_SC30_correction_factor.command.Length - 1
        _cmd_list.get_SC30_dataset.command = "*rdusr2 "
        ' the length of the command does not include the 1024 bytes format of the RDUSR command
        'therefore this value need to the added to the length of the command
        ' the formula is Length of command + 1024 + LengthOf(position index) + Length of (CR)
        _cmd_list.get_SC30_dataset.length = _cmd_list.get_SC30_dataset.command.Length + 5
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
        _cmd_list.get_TEC_on_off.command = ""
        _cmd_list.get_temperature_offset.command = ""
        _cmd_list.electronic_type_version.command = "*vers?"
        _cmd_list.electronic_type_version.length = _cmd_list.electronic_type_version.command.Length - 1
        _cmd_list.electronic_serial_no.command = "*para:sern?"
        _cmd_list.electronic_serial_no.length = _cmd_list.electronic_serial_no.command.Length - 1

        ' Each set command ends in a space so the value can be appended directly. "B" is the
        ' prefix of the comment write sent by set_1KB_comment.
        _cmd_list.set_1KB_comment = "B"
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
        _cmd_list.set_I_factor = ""
        _cmd_list.set_measurement_output_format = "*conf:form "
        _cmd_list.set_P_factor = ""
        _cmd_list.set_reference_temperature = ""
        _cmd_list.set_SC30_column_width = "*para:sc30widt "
        _cmd_list.set_SC30_correction_factor = "*para:sc30corr "
        ' The block index is appended to this prefix in set_SC30_dataset, giving for example
        ' "*wrusr2 0".
        _cmd_list.set_SC30_dataset = "*wrusr2 "
        _cmd_list.set_SC30_end_wavelength = "*para:sc30end "
        _cmd_list.set_SC30_iteration_count = "*para:sc30iter "
        _cmd_list.set_SC30_power_function = "*para:sc30pow "
        _cmd_list.set_SC30_sampling_width = "*para:sc30samp "
        _cmd_list.set_SC30_start_wavelength = "*para:sc30beg "
        _cmd_list.set_spectrometer_serial_number = "*para:spnum "
        _cmd_list.set_TEC_on_off = ""
        _cmd_list.set_temperature_offset = ""
        ' Sent on its own, with no value and no trailing space.
        _cmd_list.save_permament = "*para:save"
        ' Both measure commands are completed in the measurement methods with the integration
        ' time, the average count and the number 1, separated by spaces.
        _cmd_list.measure_dark = "*meas:dark "
        _cmd_list.measure_light = "*meas:light "


    End Sub

    ' find out if a BAS Kit is attached to the Electronic (SDCM1 does not support a BAZ Kit)
    Public Function BASkitrecognized(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.BASkitrecognized

    End Function

    ' turns ON and OFF the lamp
    Public Function toggleLamp(ByRef device As spectrometer_communication, ByVal setHigh As Boolean) As Boolean Implements firmware_interface.toggleLamp

    End Function

    ' initialize reset the device
    Public Function initReset(ByRef device As spectrometer_communication, ByVal setHigh As Boolean) As Boolean Implements firmware_interface.initReset

    End Function

    ' do reset
    Public Function doReset(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.doReset

    End Function

    ' returns the oversampling of the image sensor
    Public Function get_oversampling(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_oversampling

    End Function

    ' returns pixel binning
    Public Function get_pixel_binning(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_pixel_binning

    End Function

    ''' <summary>
    ''' Sends "C", waits for 1024 bytes and returns the raw text without the file check, the default
    ''' fallback or parsing done by get_1KB_comment.
    ''' </summary>
    Public Function get_1KB_comment_without_formatting(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_1KB_comment_without_formatting
        device.hardware_interface.send_data(_cmd_list.get_1KB_comment.command)
        device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
        Return device.hardware_interface.receive_data()
    End Function

    ''' <summary>
    ''' Fills both comment structures through process_comment_line. file_location is a saved copy of
    ''' a comment block, and when it exists the device is not queried at all.
    ''' </summary>
    Public Sub get_1KB_comment(ByRef device As spectrometer_communication, _
                               ByRef comment_line_par_group As string_struct_spectrometer_comment, _
                               ByRef comment_line_formatted_par_group As struct_spectrometer_comment, _
                               ByRef file_location As String) Implements firmware_interface.get_1KB_comment
        ' With no file at file_location, the comment is fetched from the device with the same "C"
        ' query and 1024-byte wait as get_1KB_comment_without_formatting.
        If Not System.IO.File.Exists(file_location) Then
            device.hardware_interface.send_data(_cmd_list.get_1KB_comment.command)
            device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
            temp = device.hardware_interface.receive_data()
        Else
            temp = System.IO.File.ReadAllText(file_location)
        End If

        ' A reply of zero or one character is treated as no comment, and the built-in default
        ' block is parsed instead. A longer text that lacks "SYSTEM" is sent to the default by
        ' process_comment_line itself.
        If temp.Length > 1 Then
            process_comment_line(temp, comment_line_par_group, comment_line_formatted_par_group)
        Else
            process_comment_line(default_uv_vis_comment_line, comment_line_par_group, comment_line_formatted_par_group)
        End If
    End Sub

    ' returns the gain of the ADC module (0-1.1, 1-1.2, 2-1.4)
    Public Function get_adc_gain(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_gain
        ' Waits for len_adc_gain (20) bytes. Process_output_string keeps the text after the colon,
        ' so "Gain Channel 1:", a tab and " 1.1" yields "1.1".
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_gain.command)
        device.hardware_interface.wait_for_data(len_adc_gain, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get ADC gain")
    End Function
    'returns the adc offset voltage value between 0 - 255
    Public Function get_adc_offset_voltage(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_offset_voltage
        ' Waits for the length of "Offset Channel 1:", a tab and "  37". The value after the colon
        ' is returned trimmed, here "37".
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_offset_voltage.command)
        device.hardware_interface.wait_for_data(len_adc_offset, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return Process_output_string(temp, "Get ADC offset")
    End Function

    ' returns the resolution of the ADC module
    Public Function get_adc_resolution(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_resolution
        ' Returns the trimmed text after the colon, for example "16" for a reply shaped like
        ' op_adc_resolution.
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_resolution.command)
        device.hardware_interface.wait_for_data(len_adc_resolution, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get ADC resolution")

    End Function

    ' returns if the power to the ADC module is on or off
    Public Function get_adc_sleep(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_sleep
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_sleep.command)
        device.hardware_interface.wait_for_data(len_adc_on_or_off, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        ' Process_output_string returns Nothing when the reply does not split into exactly two
        ' parts, and the next line maps that case to "Off".
        temp = Process_output_string(temp, "Get ADC sleep")
        If temp Is Nothing Then Return "Off"
        ' "1" is tested before "0", so any reply containing a 1, even "10", reads as "On". Every
        ' other reply reads as "Off".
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

    ' returns if the ADC module is set to 1-2V or 0-4V
    Public Function get_adc_voltage_range(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_voltage_range
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_voltage_range.command)
        device.hardware_interface.wait_for_data(len_adc_voltage_range, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        ' Maps "1" to "2V" and "0" to "4V", with "1" tested first; a reply with neither digit also
        ' gives "2V".
        temp = Process_output_string(temp, "Get ADC voltage range")
        If temp.Contains("1") Then
            Return "2V"
        ElseIf temp.Contains("0") Then
            Return "4V"
        Else
            Return "2V"
        End If
    End Function

    ' returns the number of scans over which the spectrometer device averages before sending the measurement data
    Public Function get_average_scans(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_average_scans

    End Function

    Public Function get_D_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_D_factor

    End Function

    ' returns the serial number hard coded in the electronic device
    Public Function get_electronic_serial_number(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_electronic_serial_number
        ' Returns the trimmed number after the colon, for example "2628" for a reply shaped like
        ' op_electronic_serial_number.
        device.hardware_interface.send_data(_cmd_list.electronic_serial_no.command)
        device.hardware_interface.wait_for_data(len_electronic_serial_number, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get electronic serial number")
    End Function

    ' reads the Electronic type and Firmware versions of the electronic device
    Public Function get_electronic_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_electronic_type
        ' Unlike the other getters, the reply is returned whole, with no label stripped.
        device.hardware_interface.send_data(_cmd_list.electronic_type_version.command)
        device.hardware_interface.wait_for_data(len_electronic_type_and_version, device.hardware_interface.data_rate)
        Return device.hardware_interface.receive_data()
    End Function

    ' returns the scan interval of a spectrometer in milliseconds
    Public Function get_fast_scan_interval(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_fast_scan_interval
        ' Returns the trimmed value after the colon, for example "50" for a reply shaped like
        ' op_image_sensor_fast_scan_interval.
        device.hardware_interface.send_data(_cmd_list.get_cmd_fast_scan.command)
        device.hardware_interface.wait_for_data(len_image_sensor_fast_scan_interval, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get fast scan interval")
    End Function

    Public Function get_fault_pixels(ByRef device As spectrometer_communication) As String() Implements firmware_interface.get_fault_pixels

    End Function

    ' returns the firmware version hard coded in firmware
    Public Function get_firmware_version(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_firmware_version

    End Function

    Public Function get_I_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_I_factor

    End Function

    ' returns the image sensor gain of a spectrometer
    Public Function get_imagesensor_gain(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_imagesensor_gain
        device.hardware_interface.send_data(_cmd_list.get_cmd_imagesensor_gain.command)
        device.hardware_interface.wait_for_data(len_image_sensor_gain, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        ' "1" maps to "Low" and "0" to "High", the same encoding set_imagesensor_gain sends. "1"
        ' is tested first, and a reply with neither digit gives "Low".
        temp = Process_output_string(temp, "Get image sensor gain")
        If temp.Contains("1") Then
            Return "Low"
        ElseIf temp.Contains("0") Then
            Return "High"
        Else
            Return "Low"
        End If
    End Function

    ' returns the image sensor type
    Public Function get_image_sensor_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_image_sensor_type
        ' The reply is decoded with Process_output_string2, which returns the third
        ' colon-separated field, so the reply must contain at least two colons.
        device.hardware_interface.send_data(_cmd_list.get_cmd_imagesensor_type.command)
        device.hardware_interface.wait_for_data(len_image_sensor_type, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string2(temp, "Get Image sensor type")
    End Function

    Public Function get_integration_time(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_integration_time

    End Function

    ' the only output format for SDCM2 is in contrast to SDCM/TIDAS old style end of measurement text. -> This function determines the output format of a spectrometer
    Public Function get_measurement_output_format(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_measurement_output_format

    End Function

    Public Function get_P_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_P_factor

    End Function

    ' returns the sizes of the sensor array (SDCM1 -> 32-256 with only 256 allowed, SDCM2 -> default 256, UV/VIS 1024)
    Public Function get_pixel_count(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_pixel_count
        ' Returns the trimmed count after the colon, for example "256" for a reply shaped like
        ' op_pixel_count.
        device.hardware_interface.send_data(_cmd_list.get_cmd_pixel_count.command)
        device.hardware_interface.wait_for_data(len_pixel_count, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get pixel count")
    End Function

    ' returns the first polynomial approximation of the array
    Public Function get_polyfit_0(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_0
        ' Each of the five fit getters sends its own "*para:fitN?" query and returns the trimmed
        ' coefficient text after the colon, for example "3.231282e+02".
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_0.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get fit0")
    End Function

    ' returns the second polynomial approximation of the array
    Public Function get_polyfit_1(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_1
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_1.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get fit1")
    End Function

    ' returns the third polynomial approximation of the array
    Public Function get_polyfit_2(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_2
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_2.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get fit2")
    End Function

    ' returns the forth polynomial approximation of the array
    Public Function get_polyfit_3(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_3
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_3.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get fit3")

    End Function

    ' returns the fifth polynomial approximation of the array
    Public Function get_polyfit_4(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_4
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_4.command)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get fit4")
    End Function

    Public Function get_reference_temperature(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_reference_temperature

    End Function

    Public Function get_SC30_column_width(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_column_width

    End Function

    Public Function get_SC30_correction_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_correction_factor

    End Function

    ''' <summary>
    ''' end_count is the last block index, inclusive, so end_count 3 reads four blocks and returns 4
    ''' x 1024 = 4096 characters. Each block is requested as "*rdusr2 i i" and must return at least
    ''' 1026 bytes, or the copy loop indexes past the reply.
    ''' </summary>
    Public Function get_SC30_dataset(ByRef device As spectrometer_communication, ByRef end_count As Integer) As String Implements firmware_interface.get_SC30_dataset
        temp_by = {}
        ' One row per block, indices 0 to 1025 per row, holding the first 1026 bytes of each
        ' reply.
        Dim data(end_count, 1025) As Byte
        Dim divided_sc30_text() As String
        Dim composite_sc30_text As String

        For index As Integer = 0 To end_count
            ' The block index is sent twice, separated by a space, for example "*rdusr2 2 2".
            device.hardware_interface.send_data(_cmd_list.get_SC30_dataset.command & index.ToString & " " & index.ToString)
            device.hardware_interface.wait_for_data(1028, device.hardware_interface.data_rate)

            temp_by = device.hardware_interface.receive_data_bytes

            For current_byte As Integer = 0 To 1025
                data(index, current_byte) = temp_by(current_byte)
            Next
        Next


        divided_sc30_text = {}
        composite_sc30_text = ""
        ' Only the first 1024 bytes of each stored row become text. The two further bytes copied
        ' per block are dropped here.
        Dim sc30_bytes(1023) As Byte

        For index As Integer = 0 To end_count
            For current_byte As Integer = 0 To 1023
                ' The buffer is reused for every block and fully overwritten on each pass, so no
                ' bytes carry over from the previous block.
                sc30_bytes(current_byte) = data(index, current_byte)
            Next

            ReDim Preserve divided_sc30_text(index)
            ' ASCII decoding turns any byte above 127 into "?", so the returned text is not a
            ' byte-exact copy of the block.
            divided_sc30_text(index) = System.Text.Encoding.ASCII.GetString(sc30_bytes)
            composite_sc30_text &= divided_sc30_text(index)
        Next

        Return composite_sc30_text

    End Function


    Public Function get_SC30_end_wavelength(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_end_wavelength

    End Function

    Public Function get_SC30_iteration_count(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_iteration_count

    End Function

    Public Function get_SC30_output_length(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_output_length
        ' no command for this function 
    End Function


    Public Function get_SC30_power_function(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_power_function

    End Function

    Public Function get_SC30_sampling_width(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_sampling_width

    End Function

    Public Function get_SC30_start_wavelength(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_start_wavelength

    End Function

    ' for scan delay set
    Public Function get_scan_delay(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_scan_delay
        device.hardware_interface.send_data(_cmd_list.get_cmd_scan_delay.command)
        device.hardware_interface.wait_for_data(len_scan_delay, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        Return Process_output_string(temp, "Get scan delay")
    End Function

    ' returns the serial number of the spectrometer device which uses this electronic device
    Public Function get_spectrometer_number(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_spectrometer_number
        ' The stripped value is passed to Load_gui_defaults.six_digits_serial_no before temp is
        ' returned.
        device.hardware_interface.send_data(_cmd_list.get_spectrometer_serial_number.command)
        device.hardware_interface.wait_for_data(len_spectrometer_serial_number, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()

        temp = Process_output_string(temp, "Get spectrometer serial number")
        Load_gui_defaults.six_digits_serial_no(temp)

        Return temp
    End Function

    Public Function get_TEC_on_off(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_TEC_on_off

    End Function

    Public Function get_temperature_offset(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_temperature_offset

    End Function
    Public Function set_oversampling(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_oversampling

    End Function

    ' sets the size of pixel binning
    Public Function set_pixel_binning(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_pixel_binning

    End Function
    ''' <summary>
    ''' Sends "B" followed by the text through send_file, waits for as many bytes as the text has,
    ''' and returns True without reading a reply.
    ''' </summary>
    Public Function set_1KB_comment(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_1KB_comment
        device.hardware_interface.send_file(_cmd_list.set_1KB_comment & value)
        device.hardware_interface.wait_for_data(value.Length, device.hardware_interface.data_rate)

        Return True
    End Function

    ' sets the gain value of the spectrometer ADC module
    Public Function set_adc_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_gain
        ' Terminated with a carriage return. The code waits for 3 bytes, and a reply starting
        ' with ACK counts as success.
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_gain & value & Chr(13))
        device.hardware_interface.wait_for_data(standard_wait_length_for_set_commands, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        ' Must follow the receive_data_bytes call, because check_for_acknowledgement inspects the
        ' shared temp_by buffer filled there.
        Return check_for_acknowledgement()
    End Function

    ' sets the value of the offset voltage of adc module
    Public Function set_adc_offset_voltage(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_offset_voltage
        ' No carriage return is added here. The wait covers command plus value, for example 11 + 2
        ' = 13 bytes for "*para:offs 37", and only a first reply byte of 6 returns True.
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_offset_voltage & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_adc_offset_voltage.Length, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True Else Return False
        Else
            Return False
        End If
    End Function

    ' sets the resolution of the ADC module
    Public Function set_adc_resolution(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_resolution

    End Function

    ' sets it the ADCs voltage source is on or off
    Public Function set_adc_sleep(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_sleep

    End Function

    ' sets the voltage range of the ADC module
    Public Function set_adc_voltage_range(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_voltage_range
        ' Same pattern as set_adc_offset_voltage: wait for the command-plus-value length, then
        ' True only if the first reply byte is 6.
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_voltage_range & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_adc_voltage_range.Length, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True Else Return False
        Else
            Return False
        End If
    End Function

    ' sets the number of scans over which the spectrometer device averages before sending the measurement data
    Public Function set_average_scans(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_average_scans

    End Function

    Public Function set_D_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_D_factor

    End Function

    ' sets the scan interval of a spectrometer in milliseconds
    Public Function set_fast_scan_interval(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_fast_scan_interval

    End Function

    Public Function set_fault_pixels(ByVal value() As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_fault_pixels

    End Function

    Public Function set_I_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_I_factor

    End Function

    ' sets the image sensor gain of a spectrometer
    Public Function set_imagesensor_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_imagesensor_gain
        ' The gain is chosen from the device flags, with high_digital_gain checked first; "0"
        ' selects high and "1" low. When neither flag is set nothing is sent, but the wait and
        ' read below still run.
        If device.high_digital_gain = True Then
            '0-High and 1-low
            device.hardware_interface.send_data(_cmd_list.set_cmd_imagesensor_gain & "0" & Chr(13))
        ElseIf device.low_digital_gain = True Then
            device.hardware_interface.send_data(_cmd_list.set_cmd_imagesensor_gain & "1" & Chr(13))
        End If

        device.hardware_interface.wait_for_data(standard_wait_length_for_set_commands, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        Return check_for_acknowledgement()
    End Function

    Public Function set_integration_time(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_integration_time

    End Function

    ' only output format supported for Sdcm2 devices
    Public Function set_measurement_output_format(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_measurement_output_format

    End Function

    Public Function set_P_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_P_factor

    End Function

    ' sets the sizes of the sensor array (SDCM1 -> 32-256 with only 256 allowed, SDCM2 -> 256, UV/VIS 1024)
    Public Function set_pixel_count(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_pixel_count

    End Function

    ''' <summary>
    ''' Waits for command plus value, for example 11 + 12 = 23 bytes for "*para:fit0 " and
    ''' "3.231282e+02". A first reply byte of 6 returns True and an empty reply returns False.
    ''' </summary>
    Public Function set_polyfit_0(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_0
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_0 & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_0.Length, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same exchange as set_polyfit_0 with the "*para:fit1 " prefix.
    ''' </summary>
    Public Function set_polyfit_1(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_1
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_1 & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_1.Length, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same exchange as set_polyfit_0 with the "*para:fit2 " prefix.
    ''' </summary>
    Public Function set_polyfit_2(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_2
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_2 & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_2.Length, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same exchange as set_polyfit_0 with the "*para:fit3 " prefix.
    ''' </summary>
    Public Function set_polyfit_3(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_3
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_3 & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_3.Length, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same exchange as set_polyfit_0 with the "*para:fit4 " prefix.
    ''' </summary>
    Public Function set_polyfit_4(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_4
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_4 & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_polyfit_4.Length, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True

        Else
            Return False
        End If
    End Function

    Public Function set_reference_temperature(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_reference_temperature

    End Function

    Public Function set_SC30_column_width(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_column_width

    End Function

    Public Function set_SC30_correction_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_SC30_correction_factor

    End Function

    ' writes the SC30 dataset to the device in blocks of 1024 bytes
    Public Function set_SC30_dataset(ByVal value As String, ByVal end_count As Integer, ByRef device As spectrometer_communication, ByVal device_type As String) As Boolean Implements firmware_interface.set_SC30_dataset
        ' value must hold at least (end_count + 1) x 1024 characters, or Substring throws. For
        ' example, end_count 1 sends characters 0-1023 as block 0 and 1024-2047 as block 1.
        Dim dat() As Byte = {}
        Dim sub_str() As String = {}
        ReDim sub_str(end_count)
        For index As Integer = 0 To end_count
            sub_str(index) = value.Substring(index * 1024, 1024)
        Next

        For index As Integer = 0 To end_count
            ' estimate_check_sum replaces dat with the block's ASCII bytes plus two checksum
            ' bytes, giving 1026 bytes for a 1024-character block.
            estimate_check_sum(sub_str(index), dat)

            device.hardware_interface.send_data(_cmd_list.set_SC30_dataset & index.ToString)
            ' The header is sent before the data, and the wait covers its length, for example 8 +
            ' 1 = 9 bytes for "*wrusr2 0".
            device.hardware_interface.wait_for_data(_cmd_list.set_SC30_dataset.Length + index.ToString.Length, device.hardware_interface.data_rate)

            device.hardware_interface.send_byte(dat)
            device.hardware_interface.wait_for_data(dat.Length, device.hardware_interface.data_rate)

            ' After the data, a fixed 10 ms pause precedes the read of the block's reply.
            System.Threading.Thread.Sleep(no_of_bits_per_byte)
            temp_by = {}
            temp_by = device.hardware_interface.receive_data_bytes
            If temp_by.Length >= 1 Then
                ' Each block's outcome is reported to spectrometer_properties.inform_sc30_status,
                ' with True when the first reply byte is 6. An empty reply reports nothing, and
                ' the method returns True whatever the replies were.
                If temp_by(0) = 6 Then spectrometer_properties.inform_sc30_status(device_type, index, True, end_count) Else spectrometer_properties.inform_sc30_status(device_type, index, False, end_count)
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

    ' for scan delay set
    Public Function set_scan_delay(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_scan_delay
        ' Waits for the command-plus-value length. A first reply byte of 6 returns True and an
        ' empty reply returns False.
        device.hardware_interface.send_data(_cmd_list.set_cmd_scan_delay & value)
        device.hardware_interface.wait_for_data(value.Length + _cmd_list.set_cmd_scan_delay.Length, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True
        Else
            Return False
        End If
    End Function

    ' sets the serial number of the spectrometer device which uses this electronic device
    Public Function set_spectrometer_number(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_spectrometer_number

        ' Carriage-return terminated like set_adc_gain, with the fixed three-byte wait and an
        ' explicit check that the first byte is 6.
        device.hardware_interface.send_data(_cmd_list.set_spectrometer_serial_number & value & Chr(13))
        device.hardware_interface.wait_for_data(standard_wait_length_for_set_commands, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True Else Return False
        Else
            Return False
        End If

    End Function

    Public Function set_TEC_on_off(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_TEC_on_off

    End Function

    Public Function set_temperature_offset(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_temperature_offset

    End Function


    ' the commands temperature_measurement, light_measurement, dark_measurement are not multithreaded. this causes the entire GUI to freeze
    ' therefore these commands are not being used
    Public Function temperature_measurement(ByRef device As spectrometer_communication, ByRef value As String) As Boolean Implements firmware_interface.temperature_measurement

    End Function

    ' performs a light scan and reads the light scan results from the device
    Public Sub light_measurement(ByRef device As spectrometer_communication) Implements firmware_interface.light_measurement
        ' For integration time 10 and 5 averages the command reads "*meas:light 10 5 1".
        device.hardware_interface.send_data(_cmd_list.measure_light & device.integration_time.ToString & " " & device.average_scan.ToString & " " & 1.ToString)
        start_time = Now()
        ' Blocks the calling thread for integration time times averages in milliseconds, 50 ms in
        ' that example, before waiting for the data.
        System.Threading.Thread.Sleep(device.integration_time * device.average_scan)
        ' For 256 pixels this gives 516 expected bytes.
        calculate_expected_measurement_data(device.general_properties._pixel_per_line)
        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes

        Dim i As Integer = 0
        ' If the reply has fewer than 6 bytes, the array keeps _pixel_per_line zero entries.
        ' Otherwise ReDim Preserve below sizes it to one entry per received byte pair from offset
        ' 2 on, leaving out the last two bytes.
        ReDim device.light_output_from_spectrometer(device.general_properties._pixel_per_line - 1)
        ' recall byte 1 and 2 contain the check sum data while the last two bytes is the FC
        For index As Integer = 3 To temp_by.Length - 3 Step 2
            ReDim Preserve device.light_output_from_spectrometer(i)
            ' Bytes are little-endian, low byte first: 0x34 then 0x12 gives 0x34 + 0x12 x 256 =
            ' 4660. With 516 bytes, index runs 3, 5 ... 513, producing 256 values from bytes 2 to
            ' 513.
            device.light_output_from_spectrometer(i) = temp_by(index - 1) + temp_by(index) * 256
            ' the above operation combines the 2 bytes into one 16 bit number
            i = i + 1
        Next
    End Sub

    Public Sub light_measurement12(ByRef device As spectrometer_communication, ByVal outputno As Integer, ByVal integratTimeBlue As Single) Implements firmware_interface.light_measurement12

    End Sub

    ' performs a dark scan and reads the dark scan results from the device
    Public Sub dark_measurement(ByRef device As spectrometer_communication) Implements firmware_interface.dark_measurement
        ' Same sequence as light_measurement with the "*meas:dark " prefix, filling
        ' dark_output_from_spectrometer instead.
        device.hardware_interface.send_data(_cmd_list.measure_dark & device.integration_time.ToString & " " & device.average_scan.ToString & " " & 1.ToString)
        start_time = Now()
        System.Threading.Thread.Sleep(device.integration_time * device.average_scan)
        calculate_expected_measurement_data(device.general_properties._pixel_per_line)

        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)
        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        Dim i As Integer = 0
        ' If the reply has fewer than 6 bytes, the array keeps _pixel_per_line zero entries.
        ' Otherwise ReDim Preserve sizes it to one entry per byte pair from offset 2 on, leaving
        ' out the last two bytes.
        ReDim device.dark_output_from_spectrometer(device.general_properties._pixel_per_line - 1)
        ' recall byte 1 and 2 contain the check sum data while the last two bytes is the FC
        For index As Integer = 3 To temp_by.Length - 3 Step 2
            ReDim Preserve device.dark_output_from_spectrometer(i)
            ' Same little-endian pairing as light_measurement: the low byte at index - 1, the high
            ' byte at index.
            device.dark_output_from_spectrometer(i) = temp_by(index - 1) + temp_by(index) * 256
            ' the above operation combines the 2 bytes into one 16 bit number
            i = i + 1
        Next
    End Sub

    Public Sub dark_measurement12(ByRef device As spectrometer_communication, ByVal outputno As Integer, ByVal integratTimeBlue As Single) Implements firmware_interface.dark_measurement12

    End Sub

    ''' <summary>
    ''' Adds the ASCII codes of the block into a UInt16, then appends the two sum bytes after the
    ''' data. The sum wraps at 65536. For example 1024 '*' characters (42 each) give 43008.
    ''' </summary>
    Private Sub estimate_check_sum(ByRef value As String, ByRef data_to_send() As Byte)
        Dim data_bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(value)
        Dim checksum As UInt16 = 0
        Dim field_bytes() As Byte
        For index As Integer = 0 To data_bytes.Length - 1
            checksum = CUShort((CInt(checksum) + data_bytes(index)) And &HFFFF)
        Next

        ' BitConverter uses the machine byte order, low byte first on little-endian hardware, so
        ' 43008 (0xA800) is appended as 0x00 then 0xA8.
        field_bytes = BitConverter.GetBytes(checksum)
        ' The output array is the data length plus 2, the two checksum bytes written after the
        ' data.
        ReDim data_to_send(data_bytes.Length + field_bytes.Length - 1)
        data_bytes.CopyTo(data_to_send, 0)
        field_bytes.CopyTo(data_to_send, data_bytes.Length)
    End Sub

    Public Sub firmware_reset(ByRef device As spectrometer_communication) Implements firmware_interface.firmware_reset

    End Sub

    Public Function save_parameters(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.save_parameters
        ' "*para:save" is sent without a value or carriage return. The fixed three-byte wait
        ' follows, and a first reply byte of 6 counts as success.
        device.hardware_interface.send_data(_cmd_list.save_permament)
        device.hardware_interface.wait_for_data(standard_wait_length_for_set_commands, device.hardware_interface.data_rate)

        temp_by = {}
        temp_by = device.hardware_interface.receive_data_bytes
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then Return True Else Return False
        Else
            Return False
        End If

    End Function

    ' Calculates the amount of bytes expected to be received from the spectrometer device
    Private Sub calculate_expected_measurement_data(ByVal no_of_pixels As Integer)
        _expected_data = no_of_pixels * 2 + 2
        _expected_data += 2
    End Sub

    ' checks if the electronic device responds with an acknowledgement after the completion of the set command
    Private Function check_for_acknowledgement() As Boolean
        ' Success needs a reply whose first byte equals 6 (ASCII ACK). Any other reply gives
        ' the Boolean default, False.
        If temp_by.Length >= 1 Then If temp_by(0) = 6 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Pulls each field out of the comment text by finding its tag with IndexOf and taking a fixed
    ''' number of characters after it, or the span up to the next tag. Each tag must be present with
    ''' its expected field width, since no position is checked. Raw strings go into
    ''' comment_line_par_group; parsed numbers go into comment_line_formatted_par_group.
    ''' </summary>
    Public Sub process_comment_line(ByRef comment_data As String, _
                                    ByRef comment_line_par_group As string_struct_spectrometer_comment, _
                                    ByRef comment_line_formatted_par_group As struct_spectrometer_comment) Implements firmware_interface.process_comment_line
        If Not comment_data.Contains("SYSTEM") Then
            ' After the message, parsing restarts on default_uv_vis_comment_line. That block
            ' contains "SYSTEM", so the recursion stops after one level, and the Exit Sub skips
            ' parsing of the rejected text.
            MsgBox("Device memory is collapsed. For reliable operation please contact us at info@pelredex.example", MsgBoxStyle.MsgBoxHelp, "Memory collapsed -> Module: Firmware_commands")
            process_comment_line(default_uv_vis_comment_line, comment_line_par_group, comment_line_formatted_par_group)
            Exit Sub
        End If

        Dim Serial_number As String = ""
        If comment_data.Contains("UV/VIS") Then
            ' Takes 8 characters starting two past the "__67" marker, so the digits 67 begin the
            ' serial; in the default block this yields "67000000". Other types search for "__24"
            ' instead.
            Serial_number = comment_data.Substring(comment_data.IndexOf("__67") + 2, 8)
        Else
            Serial_number = comment_data.Substring(comment_data.IndexOf("__24") + 2, 8)
        End If

        ' Sectio: takes two characters ("00" in the default block). NumberOfSubpixels: on the next
        ' line also takes two ("10").
        Dim section_Data As String = comment_data.Substring(comment_data.IndexOf("Sectio:") + 7, 2)
        Dim no_sub_pixels As String = comment_data.Substring(comment_data.IndexOf("NumberOfSubpixels:") + 18, 2)
        Dim minimum_wavlength As String = ""
        Dim maxmum_wavelength As String = ""
        If comment_data.Contains("UV/VIS") Then
            ' In the UV/VIS branch the minimum wavelength is 3 characters. IndexOf finds the first
            ' "minWavelength:", which comes before "SC30minWavelength:", giving "350" from the
            ' default block.
            minimum_wavlength = comment_data.Substring(comment_data.IndexOf("minWavelength:") + 14, 3)
            ' The maximum runs from its tag to "SC30_Staerke", giving "1050*" in the default
            ' block. check_format later reduces that to "1050".
            maxmum_wavelength = comment_data.Substring(comment_data.IndexOf("maxWavelength:") + 14, comment_data.IndexOf("SC30_Staerke") - (comment_data.IndexOf("maxWavelength:") + 14))
        Else
            ' Other types take a 4-character minimum wavelength; check_format later removes any
            ' non-digit filler from it.
            minimum_wavlength = comment_data.Substring(comment_data.IndexOf("minWavelength:") + 14, 4)
            maxmum_wavelength = comment_data.Substring(comment_data.IndexOf("maxWavelength:") + 14, comment_data.IndexOf("SC30_Staerke") - (comment_data.IndexOf("maxWavelength:") + 14))
        End If

        Dim f_sc30_factor_old As String = "" '32-127
        Dim f_sc30_convergence As String = "" '128-159
        Dim i_sc30_fuss As String = "" '160-191
        Dim i_sc30_minimum_wavelength As String = ""
        Dim i_sc30_maximum_wavelength As String = ""
        Dim f_sc30_factor As String = ""
        Dim i_sc30_column_width As String = ""
        Dim i_sc30_row_width As String = ""

        ' SC30 params
        f_sc30_factor_old = comment_data.Substring(comment_data.IndexOf("SC30_Staerke:") + 13, 5)
        ' Five characters after "SC30_Staerke:" are taken and cut at the first "_", so "0.08_"
        ' becomes "0.08".
        f_sc30_factor_old = f_sc30_factor_old.Split("_")(0)
        ' Three characters after "SC30_Konvergenz:", giving "1.5" in the default block.
        f_sc30_convergence = comment_data.Substring(comment_data.IndexOf("SC30_Konvergenz:") + 16, 3)
        i_sc30_fuss = comment_data.Substring(comment_data.IndexOf("SC30_Fuss:") + no_of_bits_per_byte, 3)
        ' "3__" from the default block is cut at the first "_" to "3".
        i_sc30_fuss = i_sc30_fuss.Split("_")(0)

        If comment_data.Contains("UV/VIS") Then
            i_sc30_minimum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30minWavelength:") + 18, 3)
            ' The UV/VIS SC30 maximum runs to "SpectrometerType", giving "1080*" in the default
            ' block before check_format.
            i_sc30_maximum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30maxWavelength:") + 18, comment_data.IndexOf("SpectrometerType") - (comment_data.IndexOf("SC30maxWavelength:") + 18))
        Else
            i_sc30_minimum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30minWavelength:") + 18, 4)
            i_sc30_minimum_wavelength = i_sc30_minimum_wavelength.Split("_")(0)
            ' Outside UV/VIS the SC30 maximum ends at the "DEFPIXEL" tag, so that tag must be
            ' present for these types.
            i_sc30_maximum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30maxWavelength:") + 18, comment_data.IndexOf("DEFPIXEL") - (comment_data.IndexOf("SC30maxWavelength:") + 18))
        End If

        ' The first "Factor:" in the text is used, and 4 characters are taken, "0.65" in the
        ' default block. COL: and ROW: on the next lines each yield one character.
        f_sc30_factor = comment_data.Substring(comment_data.IndexOf("Factor:") + 7, 4)
        i_sc30_column_width = comment_data.Substring(comment_data.IndexOf("COL:") + 4, 1)
        i_sc30_row_width = comment_data.Substring(comment_data.IndexOf("ROW:") + 4, 1)
        Dim spectrometer_type As String = ""
        ' The type is one character after "SpectrometerType:", "T" in the default block.
        spectrometer_type = comment_data.Substring(comment_data.IndexOf("SpectrometerType:") + 17, 1)
        Dim defective_pixel(4) As Integer
        ' -1 marks an empty defective-pixel slot. All five stay -1 unless the text contains "NIR".
        defective_pixel(0) = -1
        defective_pixel(1) = -1
        defective_pixel(2) = -1
        defective_pixel(3) = -1
        defective_pixel(4) = -1
        Dim comment_line As String
        Dim comment_lines() As String

        If comment_data.Contains("NIR") Then
            ' Exactly 30 characters after "DEFPIXEL:" are split on ";". ReDim Preserve inside the
            ' loop grows the array only past five entries, so missing fields keep -1.
            comment_line = comment_data.Substring(comment_data.IndexOf("DEFPIXEL:") + 9, 30)
            comment_lines = comment_line.Split(";")
            For index As Integer = 0 To comment_lines.Length - 1
                If index > 4 Then ReDim Preserve defective_pixel(index)
                ' Fields that are not integers, including empty ones between adjacent ";", become
                ' -1. For example "12;40;;7" gives 12, 40, -1, 7, with the fifth slot still -1.
                If Not Integer.TryParse(comment_lines(index), defective_pixel(index)) Then defective_pixel(index) = -1 Else defective_pixel(index) = Convert.ToInt32(comment_lines(index))
            Next
        End If


        ' The raw group receives the wavelength strings before check_format runs, so it can hold
        ' filler such as "1050*". The formatted group below gets the filtered "1050".
        comment_line_par_group.device_serial_no = Serial_number
        comment_line_par_group.section = section_Data
        comment_line_par_group.no_sub_pixels = no_sub_pixels
        comment_line_par_group.minimum_wavlength = minimum_wavlength
        comment_line_par_group.maxmum_wavlength = maxmum_wavelength
        comment_line_par_group.f_sc30_factor_old = f_sc30_factor_old
        comment_line_par_group.f_sc30_convergence = f_sc30_convergence
        comment_line_par_group.i_sc30_fuss = i_sc30_fuss
        comment_line_par_group.i_sc30_minimum_wavelength = i_sc30_minimum_wavelength
        comment_line_par_group.i_sc30_maximum_wavelength = i_sc30_maximum_wavelength
        comment_line_par_group.f_sc30_factor = f_sc30_factor
        comment_line_par_group.i_sc30_column_width = i_sc30_column_width
        comment_line_par_group.i_sc30_row_width = i_sc30_row_width
        comment_line_par_group.spectrometer_type = spectrometer_type

        If comment_data.Contains("NIR") Then
            comment_line_par_group.defective_pixel_no1 = Convert.ToString(defective_pixel(0))
            comment_line_par_group.defective_pixel_no2 = Convert.ToString(defective_pixel(1))
            comment_line_par_group.defective_pixel_no3 = Convert.ToString(defective_pixel(2))
            comment_line_par_group.defective_pixel_no4 = Convert.ToString(defective_pixel(3))
            comment_line_par_group.defective_pixel_no5 = Convert.ToString(defective_pixel(4))
        End If


        ' check_format takes its argument ByRef and rewrites each wavelength string to digits and
        ' points only.
        check_format(minimum_wavlength)
        check_format(maxmum_wavelength)
        check_format(i_sc30_minimum_wavelength)
        check_format(i_sc30_maximum_wavelength)

        comment_line_formatted_par_group.device_serial_no = Serial_number
        ' Integer.TryParse leaves 0 in the target when the text does not parse, so a malformed
        ' field becomes 0 in the formatted group.
        Integer.TryParse(section_Data, comment_line_formatted_par_group.section)
        Integer.TryParse(no_sub_pixels, comment_line_formatted_par_group.no_sub_pixels)
        Integer.TryParse(minimum_wavlength, comment_line_formatted_par_group.minimum_wavlength)
        Integer.TryParse(maxmum_wavelength, comment_line_formatted_par_group.maxmum_wavlength)
        ' The en-US culture with AllowDecimalPoint parses "0.65" with a point regardless of the
        ' system culture. Signs are not allowed, so a negative value fails and stores 0.
        Single.TryParse(f_sc30_factor_old, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_factor_old)
        Single.TryParse(f_sc30_convergence, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_convergence)
        Single.TryParse(i_sc30_fuss, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_fuss)
        ' With AllowDecimalPoint an integer parse accepts "1080.0" as 1080, but "1080.5" fails and
        ' stores 0.
        Integer.TryParse(i_sc30_minimum_wavelength, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_minimum_wavelength)
        Integer.TryParse(i_sc30_maximum_wavelength, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_maximum_wavelength)
        Single.TryParse(f_sc30_factor, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_factor)
        Integer.TryParse(i_sc30_column_width, comment_line_formatted_par_group.i_sc30_column_width)
        Integer.TryParse(i_sc30_row_width, comment_line_formatted_par_group.i_sc30_row_width)
        comment_line_formatted_par_group.spectrometer_type = spectrometer_type


        If comment_data.Contains("NIR") Then
            comment_line_formatted_par_group.defective_pixel_no1 = defective_pixel(0)
            comment_line_formatted_par_group.defective_pixel_no2 = defective_pixel(1)
            comment_line_formatted_par_group.defective_pixel_no3 = defective_pixel(2)
            comment_line_formatted_par_group.defective_pixel_no4 = defective_pixel(3)
            comment_line_formatted_par_group.defective_pixel_no5 = defective_pixel(4)
        End If

        ' this part of the code is meant for benchmark reference setting 
        Dim md_file_path As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\SPECview\" & Serial_number.ToString & "_comment.txt"

        If Not System.IO.File.Exists(md_file_path) Then
            Dim sw As StreamWriter = New StreamWriter(md_file_path, False)
            sw.Write(comment_data)
            sw.Close()
        End If

        md_file_path = Nothing

        Serial_number = Nothing
        section_Data = Nothing
        no_sub_pixels = Nothing
        minimum_wavlength = Nothing
        maxmum_wavelength = Nothing
        f_sc30_factor_old = Nothing
        f_sc30_convergence = Nothing
        i_sc30_fuss = Nothing
        i_sc30_minimum_wavelength = Nothing
        i_sc30_maximum_wavelength = Nothing
        f_sc30_factor = Nothing
        i_sc30_column_width = Nothing
        i_sc30_row_width = Nothing
        spectrometer_type = Nothing
        defective_pixel = Nothing
    End Sub

    ''' <summary>
    ''' Keeps only ASCII digits (48-57) and the point (46), in their order. "1050*" becomes "1050",
    ''' and "_3.2a" becomes "3.2"; a string with none of these becomes empty.
    ''' </summary>
    Private Sub check_format(ByRef str As String)
        Dim str_bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(str)
        Dim data() As Byte = {}
        Dim pointer As Integer = 0
        For index = 0 To str_bytes.Length - 1
            If str_bytes(index) >= 48 And str_bytes(index) <= 57 Then
                ReDim Preserve data(pointer)
                data(pointer) = str_bytes(index)
                pointer += 1
            ElseIf str_bytes(index) = 46 Then
                ReDim Preserve data(pointer)
                data(pointer) = str_bytes(index)
                pointer += 1
            End If
        Next

        str = ""
        str = System.Text.Encoding.ASCII.GetString(data)
    End Sub

    ' strips the string returned when a GET command is applied
    Private Function Process_output_string(ByRef value As String, ByRef module_name As String)
        ' The reply is accepted only if splitting on ":" gives exactly two parts; the second part
        ' is returned trimmed. Any other shape shows a message box titled with module_name, and
        ' the untyped function returns Nothing.
        temp_arr = value.Split(":")
        If temp_arr.Length > 1 And temp_arr.Length = 2 Then
            Dim return_value As String
            return_value = temp_arr(1).Trim
            Return return_value
        Else
            MsgBox("Incorrect format", MsgBoxStyle.Information, module_name)
        End If
    End Function
    ''' <summary>
    ''' Needs at least three colon-separated parts and returns the third, trimmed, so "a:b:  4"
    ''' gives "4". Fewer parts show the message box and return Nothing.
    ''' </summary>
    Private Function Process_output_string2(ByRef value As String, ByRef module_name As String)
        temp_arr = value.Split(":")
        If temp_arr.Length > 2 Then
            Dim return_value As String
            return_value = temp_arr(2).Trim
            Return return_value
        Else
            If temp_arr.Length <= 2 Then MsgBox("Incorrect format", MsgBoxStyle.Information, module_name)

        End If
    End Function

End Class
