''' <summary>
''' Implements the firmware interface for one spectrometer family by exchanging text commands and
''' replies through device.hardware_interface. The constructor fills _cmd_list with query and setter
''' texts. Each getter sends a query, sleeps for the command's transfer time (characters × 10 bits ÷
''' data_rate), asks wait_for_data for a byte count taken from a sample reply, then reads the text.
''' Setters append a value and accept the reply when its first byte is 6. The comment line comes
''' from a cached file, the device or a built-in default, is cut at fixed tag offsets into a string
''' group and a parsed group, and is cached under My Documents. Replies pass between steps through
''' the shared scratch fields temp, temp_arr and temp_by, so calls on one instance must run one at a
''' time.
''' </summary>
Public Class SDCM3
    Implements firmware_interface
    ''' <summary>
    ''' Set to the current time when a light or dark measurement command is sent.
    ''' </summary>
    Dim start_time As DateTime
    Private Const output_format As Integer = 1
    Private Const const_max_i_time As Integer = 40000 'in micro seconds i.e 40ms
    Private Const const_min_i_time As Integer = 1 'in micro seconds i.e 1 micro second
    Private Const const_max_average_scans As Integer = 500
    Private Const const_min_average_scans As Integer = 1

    ''' <summary>
    ''' Bits counted per transmitted character in every transfer-time formula below. For example, a
    ''' 20-character command at a data_rate of 115200 takes 20 × 10 / 115200 s, about 1.7 ms.
    ''' Thread.Sleep receives that Double converted to whole milliseconds, so very short commands at
    ''' high rates sleep 0 or 1 ms.
    ''' </summary>
    Private Const no_of_bits_per_byte As Integer = 10
    Private FC_baudrate_for_calc As Integer

#Region "Default comment lines"

    ''' <summary>
    ''' Built-in comment line used when the device gives no comment, when the received line lacks
    ''' "SYSTEM", or when the serial number does not start with "24". process_comment_line reads it
    ''' at the same fixed tag offsets as a device line, so any edit must keep each field at the
    ''' width those offsets expect.
    ''' </summary>
    Private default_uv_vis_comment_line As String = "UV/VIS-SYSTEM*Factor:0.65*COL:1__ROW:0__67000000;4_***_***Pelredex_GmbH********SDCM_VIS16*Sectio:00*NumberOfSubpixels:10_*minWavelength:350_*maxWavelength:1050*SC30_Staerke:0.08_SC30_Konvergenz:1.5_*SC30_Fuss:3__SC30minWavelength:330_*SC30maxWavelength:1080*SpectrometerType:T****************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************?F"
    ''' <summary>
    ''' Used in place of a device comment line when the first two characters of the spectrometer
    ''' serial number are "24". Unlike the UV/VIS default it carries a DEFPIXEL field, which
    ''' process_comment_line reads only from lines that contain "NIR".
    ''' </summary>
    Private default_nir_comment_line As String = "224NIR-SYSTEM*Factor:1.00*COL:5__ROW:0__24000000*Syvalix_Gallabex_microParts_NIR_P**Sectio:00*NumberOfSubpixels:10_*minWavelength:1100*maxWavelength:1700*SC30_Staerke:0.5__SC30_Konvergenz:1.5_*SC30_Fuss:3__SC30minWavelength:909_*SC30maxWavelength:1860*SpectrometerType:T*DEFPIXEL:00;00;00;0;0;*******************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************************"


#End Region

#Region "Comment String formatting parameters"

    'Constant parameters
    Private Const delimiter = " " 'Used to split the comments line

#End Region

    ''' <summary>
    ''' Byte count passed to wait_for_data after every set command and after each upload header. The
    ''' reply checks below look at the first byte only, except check_for_acknowledgement, which
    ''' requires exactly one byte.
    ''' </summary>
    Private Const receive_data_length As Integer = 3
    Private Const standard_wait_length_for_set_commands As Integer = 3

#Region "Operational parameters string length"

    ''' <summary>
    ''' Sample replies whose only role is their length: each len_ field below is taken from one of
    ''' them and used as the byte count a getter passes to wait_for_data. Editing one of these
    ''' strings changes how long the matching query waits, e.g. "2.0 " has length 4, so get_adc_gain
    ''' waits for 4 bytes.
    ''' </summary>
    Private op_spectrometer_serial_number As String = "12345678 "
    Private op_baud_rate As String = "3000000 "
    Private op_electronic_type As String = "JETI_SDCM3 12345678 "
    Private op_adc_offset As String = "30 mV "
    Private op_adc_voltage_range As String = "4 V "
    Private op_lamp_on_or_off As String = "0 (lamp is off) "
    Private op_adc_resolution As String = "16 "
    Private op_adc_gain As String = "2.0 "
    Private op_image_sensor_fast_scan_interval As String = "10 ms "
    Private op_scan_delay As String = "1 ms "
    Private op_image_sensor_gain As String = "0 (low) "
    Private op_image_sensor_type As String = "*PARAmeter:SENSor 8 256 (S8377)"
    Private op_electronic_type_and_version As String = "SDCM3_TEST VERSION 0.26.0 080714 "
    Private op_electronic_serial_number As String = "9999 "
    Private op_pixel_count As String = "256 "
    Private op_poly_fit As String = "2.800000e+02 "
    Private op_pixel_binning As String = "16"
    Private op_oversampling As String = "32"

    ''' <summary>
    ''' Computed once per instance from the op_ samples above, which are initialised first because
    ''' field initialisers run in declaration order. For example "2.800000e+02 " has 13 characters,
    ''' so all five polyfit getters wait for 13 bytes.
    ''' </summary>
    Private len_spectrometer_serial_number As Integer = op_spectrometer_serial_number.Length
    Private len_baud_rate As Integer = op_baud_rate.Length
    Private len_electronic_type As Integer = op_electronic_type.Length
    Private len_image_sensor_type As Integer = op_image_sensor_type.Length
    Private len_adc_offset As Integer = op_adc_offset.Length
    Private len_adc_voltage_range As Integer = op_adc_voltage_range.Length
    Private len_lamp_on_or_off As Integer = op_lamp_on_or_off.Length
    Private len_adc_resolution As Integer = op_adc_resolution.Length
    Private len_adc_gain As Integer = op_adc_gain.Length
    Private len_image_sensor_fast_scan_interval As Integer = op_image_sensor_fast_scan_interval.Length
    Private len_scan_delay As Integer = op_scan_delay.Length
    Private len_image_sensor_gain As Integer = op_image_sensor_gain.Length
    Private len_electronic_type_and_version As Integer = op_electronic_type_and_version.Length
    Private len_electronic_serial_number As Integer = op_electronic_serial_number.Length
    Private len_pixel_count As Integer = op_pixel_count.Length
    Private len_poly_fit As Integer = op_poly_fit.Length
    Private len_pixel_binning As Integer = op_pixel_binning.Length
    Private len_oversampling As Integer = op_oversampling.Length

#End Region

    ''' <summary>
    ''' Reply size in bytes for a measurement. calculate_expected_measurement_data sets it right
    ''' before each light or dark read, and only those reads use it.
    ''' </summary>
    Private _expected_data As Integer
    ''' <summary>
    ''' Command table filled in New; its entries are used below as _cmd_list.&lt;entry&gt;.command
    ''' for queries and as plain prefixes for setters.
    ''' </summary>
    Private _cmd_list As command_list_group

    ''' <summary>
    ''' Returns the table built in the constructor.
    ''' </summary>
    Public ReadOnly Property commands_list() As command_list_group Implements firmware_interface.commands_list
        Get
            Return _cmd_list
        End Get
    End Property

    ''' <summary>
    ''' Fixed at 256, independent of what the device reports through get_pixel_count.
    ''' </summary>
    Public ReadOnly Property default_pixel_count() As Integer Implements firmware_interface.default_pixel_count
        Get
            Return 256
        End Get
    End Property

    ''' <summary>
    ''' Returns 500, the value held in const_max_average_scans.
    ''' </summary>
    Public ReadOnly Property default_scan_delay() As Integer Implements firmware_interface.default_scan_delay
        Get
            Return const_max_average_scans
        End Get
    End Property

    ''' <summary>
    ''' Two bytes per pixel plus two, then two more. For 256 pixels this gives 256 × 2 + 2 + 2 = 516
    ''' bytes. The measurement readers skip the first two received bytes and decode the remaining
    ''' bytes in pairs.
    ''' </summary>
    Private Sub calculate_expected_measurement_data(ByVal no_of_pixels As Integer)
        'Every pixel takes 2 bytes + 2 extra bytes for checksum and status or whatever it is
        _expected_data = no_of_pixels * 2 + 2
        _expected_data += 2
    End Sub

#Region "Constructor"
    'Constructor
    Sub New()
        ' Each query entry gets its command text and a length of that text minus one, e.g.
        ' "*para:gain?" has 11 characters, so its length is 10. The methods in this class time
        ' their transfers from command.Length and do not read these length fields. An entry set to
        ' an empty string has no command in this firmware.
        With _cmd_list
            .get_1KB_comment.command = "*mmem:data? comment"
            .get_1KB_comment.length = .get_1KB_comment.command.Length - 1
            .get_cmd_adc_gain.command = "*para:gain?"
            .get_cmd_adc_gain.length = .get_cmd_adc_gain.command.Length - 1
            .get_cmd_adc_offset_voltage.command = "*para:offs?"
            .get_cmd_adc_offset_voltage.length = .get_cmd_adc_offset_voltage.command.Length - 1
            .get_cmd_adc_resolution.command = "*para:adcr?"
            .get_cmd_adc_resolution.length = .get_cmd_adc_resolution.command.Length - 1
            .get_cmd_adc_sleep.command = "*para:adpw?"
            .get_cmd_adc_sleep.length = .get_cmd_adc_sleep.command.Length - 1
            .get_cmd_adc_voltage_range.command = "*para:adcv?"
            .get_cmd_adc_voltage_range.length = .get_cmd_adc_voltage_range.command.Length - 1
            .get_cmd_average_scans.command = "*conf:aver?"
            .get_cmd_average_scans.length = .get_cmd_average_scans.command.Length - 1
            .get_cmd_fast_scan.command = "*para:fast?"
            .get_cmd_fast_scan.length = .get_cmd_fast_scan.command.Length - 1
            .get_cmd_imagesensor_gain.command = "*para:pdag?"
            .get_cmd_imagesensor_gain.length = .get_cmd_imagesensor_gain.command.Length - 1
            .get_cmd_imagesensor_type.command = "*para:sens?"
            .get_cmd_imagesensor_type.length = .get_cmd_imagesensor_gain.command.Length - 1
            .get_cmd_integration_time.command = "*conf:tint?"
            .get_cmd_integration_time.length = .get_cmd_integration_time.command.Length - 1
            .get_cmd_pixel_count.command = "*para:pixel?"
            .get_cmd_pixel_count.length = .get_cmd_pixel_count.command.Length - 1
            .get_cmd_polyfit_0.command = "*para:fit0?"
            .get_cmd_polyfit_0.length = .get_cmd_polyfit_0.command.Length - 1
            .get_cmd_polyfit_1.command = "*para:fit1?"
            .get_cmd_polyfit_1.length = .get_cmd_polyfit_1.command.Length - 1
            .get_cmd_polyfit_2.command = "*para:fit2?"
            .get_cmd_polyfit_2.length = .get_cmd_polyfit_2.command.Length - 1
            .get_cmd_polyfit_3.command = "*para:fit3?"
            .get_cmd_polyfit_3.length = .get_cmd_polyfit_3.command.Length - 1
            .get_cmd_polyfit_4.command = "*para:fit4?"
            .get_cmd_polyfit_4.length = .get_cmd_polyfit_4.command.Length - 1
            .get_cmd_scan_delay.command = "*para:sdel?"
            .get_cmd_scan_delay.length = .get_cmd_scan_delay.command.Length - 1
            .get_D_factor.command = ""
            .get_fault_pixels.command = ""
            .get_I_factor.command = ""
            .get_measurement_output_format.command = "*conf:form?"
            .get_measurement_output_format.length = .get_measurement_output_format.command.Length - 1
            .get_P_factor.command = ""
            .get_reference_temperature.command = ""
            .get_SC30_column_width.command = "*para:sc30widt?"
            .get_SC30_column_width.length = .get_SC30_column_width.command.Length - 1
            .get_SC30_correction_factor.command = "*para:sc30corr?"
            .get_SC30_correction_factor.length = .get_SC30_correction_factor.command.Length - 1
            ' The page number is appended at send time ("*mmem:data? sc30_" & i). Its length is
            ' the text length plus 5, here 17 + 5 = 22, rather than minus one like the other
            ' entries.
            .get_SC30_dataset.command = "*mmem:data? sc30_"
            .get_SC30_dataset.length = .get_SC30_dataset.command.Length + 5
            .get_SC30_end_wavelength.command = "*para:sc30end?"
            .get_SC30_end_wavelength.length = .get_SC30_end_wavelength.command.Length - 1
            .get_SC30_iteration_count.command = "*para:sc30iter?"
            .get_SC30_iteration_count.length = .get_SC30_iteration_count.command.Length - 1
            .get_SC30_power_function.command = "*para:sc30pow?"
            .get_SC30_power_function.length = .get_SC30_power_function.command.Length - 1
            .get_SC30_sampling_width.command = "*para:sc30samp?"
            .get_SC30_sampling_width.length = .get_SC30_sampling_width.command.Length - 1
            .get_SC30_start_wavelength.command = "*para:sc30beg?"
            .get_SC30_start_wavelength.length = .get_SC30_start_wavelength.command.Length - 1
            .get_spectrometer_serial_number.command = "*para:spnum?"
            .get_spectrometer_serial_number.length = .get_spectrometer_serial_number.command.Length - 1
            .get_TEC_on_off.command = ""
            .get_temperature_offset.command = ""

            ' Version and electronics serial queries; get_electronic_type and
            ' get_electronic_serial_number send these.
            .electronic_type_version.command = "*vers?"
            .electronic_type_version.length = .electronic_type_version.command.Length - 1
            .electronic_serial_no.command = "*para:sern?"
            .electronic_serial_no.length = .electronic_serial_no.command.Length - 1
            .get_pixel_binning.command = "*para:pixbin?"
            .get_pixel_binning.length = .get_pixel_binning.command.Length - 1
            .get_oversampling.command = "*para:ovsamp?"
            .get_oversampling.length = .get_oversampling.command.Length - 1

            ' Setter prefixes end with a space so a value can be appended directly, as in
            ' "*para:gain " & "2.0". The two upload commands, for the comment and for the SC30
            ' pages, have no trailing space because a CR and a length header or a page number
            ' follow them.
            .set_1KB_comment = "*mmem:data comment"
            .set_cmd_adc_gain = "*para:gain "
            .set_cmd_adc_offset_voltage = "*para:offs "
            .set_cmd_adc_resolution = "*para:adcr "
            .set_cmd_adc_sleep = "*para:adpw "
            .set_cmd_adc_voltage_range = "*para:adcv "
            .set_cmd_average_scans = "*conf:aver "
            .set_cmd_fast_scan = "*para:fast "
            .set_cmd_imagesensor_gain = "*para:pdag "
            .set_cmd_integration_time = "*conf:tint "
            .set_cmd_pixel_count = "*para:pix "
            .set_cmd_polyfit_0 = "*para:fit0 "
            .set_cmd_polyfit_1 = "*para:fit1 "
            .set_cmd_polyfit_2 = "*para:fit2 "
            .set_cmd_polyfit_3 = "*para:fit3 "
            .set_cmd_polyfit_4 = "*para:fit4 "
            .set_cmd_scan_delay = "*para:sdel "
            .set_D_factor = ""
            .set_fault_pixels = ""
            .set_I_factor = ""
            .set_measurement_output_format = "*conf:form "
            .set_P_factor = ""
            .set_reference_temperature = ""
            .set_SC30_column_width = "*para:sc30widt "
            .set_SC30_correction_factor = "*para:sc30corr "
            ' The page index is appended directly, giving "*mmem:data sc30_0", "*mmem:data sc30_1"
            ' and so on in set_SC30_dataset.
            .set_SC30_dataset = "*mmem:data sc30_"
            .set_SC30_end_wavelength = "*para:sc30end "
            .set_SC30_iteration_count = "*para:sc30iter "

            .set_SC30_power_function = "*para:sc30pow "
            .set_SC30_sampling_width = "*para:sc30samp "
            .set_SC30_start_wavelength = "*para:sc30beg "
            .set_spectrometer_serial_number = "*para:spnum "
            .set_TEC_on_off = ""
            .set_temperature_offset = ""
            .set_pixel_binning = "*para:pixbin "
            .set_oversampling = "*para:ovsamp "

            ' Sent alone, without a value or CR, by save_parameters, which treats a first reply
            ' byte of 6 as success.
            .save_permament = "*para:save"

            ' Measurement prefixes. light_measurement and dark_measurement append the integration
            ' time, the averaging count and a fixed "1", separated by spaces.
            .measure_dark = "*meas:dark "
            .measure_light = "*meas:light "

            ' Sent without a value; temperature_measurement reads the reply as text and trims its
            ' last three characters.
            .meas_temperature.command = "*meas:tempe"
            .meas_temperature.length = .meas_temperature.command.Length - 1
        End With

    End Sub
#End Region

    ''' <summary>
    ''' Scratch fields shared by every method. Each exchange overwrites temp with a text reply or
    ''' temp_by with a byte reply, and check_for_acknowledgement reads temp_by as the calling setter
    ''' left it, so two calls must never overlap on one instance.
    ''' </summary>
    Dim temp As String = ""
    Dim temp_arr() As String = {}
    Dim temp_by() As Byte = {}

    Public Function BASkitrecognized(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.BASkitrecognized
        'Not used. because of new comment line structure!!!!
    End Function

    Public Function toggleLamp(ByRef device As spectrometer_communication, ByVal setHigh As Boolean) As Boolean Implements firmware_interface.toggleLamp

    End Function

    Public Function initReset(ByRef device As spectrometer_communication, ByVal setHigh As Boolean) As Boolean Implements firmware_interface.initReset

    End Function

    Public Function doReset(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.doReset

    End Function

    ''' <summary>
    ''' Reads the stored comment straight from the device, without the catalogue check, file cache
    ''' or default fallback of get_1KB_comment. It waits for 1024 bytes and strips the '#' length
    ''' header before returning the text.
    ''' </summary>
    Public Function get_1KB_comment_without_formatting(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_1KB_comment_without_formatting
        device.hardware_interface.send_data(_cmd_list.get_1KB_comment.command)
        ' Transfer time of the command: characters × 10 bits ÷ data_rate gives seconds, and × 1000
        ' gives milliseconds. For example, "*mmem:data? comment" has 19 characters, which at
        ' 115200 is 190 / 115200 s, about 1.6 ms.
        Threading.Thread.Sleep(((_cmd_list.get_1KB_comment.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        remove_file_header(temp)
        Return temp
    End Function

    ''' <summary>
    ''' Sources are tried in this order: a local file at file_location if it exists, then the device
    ''' if its file catalogue lists a comment, then an empty text that selects a built-in default.
    ''' Both out groups are always filled by process_comment_line, which also caches the line under
    ''' My Documents. That cache path is what a caller can pass back as file_location.
    ''' </summary>
    Public Sub get_1KB_comment(ByRef device As spectrometer_communication, ByRef comment_line_par_group As string_struct_spectrometer_comment, ByRef comment_line_formatted_par_group As struct_spectrometer_comment, ByRef file_location As String) Implements firmware_interface.get_1KB_comment
        If Not IO.File.Exists(file_location) Then
            ' check_comment_file_exits overwrites temp with the catalogue reply, and both branches
            ' below replace it before it is parsed.
            If check_comment_file_exits(device) Then
                'Write the command to get comment line via serial port
                device.hardware_interface.send_data(_cmd_list.get_1KB_comment.command)
                'Now wait for the transmission of the command
                Threading.Thread.Sleep(((_cmd_list.get_1KB_comment.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
                ' no_of_bits_per_byte serves here as a plain 10 ms pause, the same at every
                ' data_rate.
                Threading.Thread.Sleep(no_of_bits_per_byte) 'Wait for 1 Byte length
                'now receive the data
                device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
                temp = device.hardware_interface.receive_data()
                'remove the file header infomration from the comment line received
                remove_file_header(temp)
            Else
                ' No comment file: the catalogue reply is dropped so the default line below is used.
                temp = ""
            End If

        Else
            ' A cached file is read whole and no header is removed, so it must hold the bare
            ' comment line in the form process_comment_line writes.
            temp = IO.File.ReadAllText(file_location)
        End If
        ' A text of 0 or 1 characters counts as no comment and selects a default line.
        If temp.Length > 1 Then
            process_comment_line(temp, comment_line_par_group, comment_line_formatted_par_group)
        Else
            ' The default is chosen from the first two characters of the device serial number:
            ' "24" selects the NIR line and anything else selects the UV/VIS line. A serial
            ' shorter than two characters makes Substring throw.
            If device.general_properties._spectrometer_serial_number.Substring(0, 2).Contains("24") Then
                process_comment_line(default_nir_comment_line, comment_line_par_group, comment_line_formatted_par_group)
            Else
                process_comment_line(default_uv_vis_comment_line, comment_line_par_group, comment_line_formatted_par_group)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Strips a '#', one digit n and then n length digits from the front. For "#41024..." the digit
    ''' is 4, header_length becomes 6, and the text from index 6 on is kept. A non-digit second
    ''' character makes Convert.ToInt32 throw, and a text shorter than two characters makes
    ''' Substring throw. This is the same header that set_1KB_comment and set_SC30_dataset build
    ''' when uploading.
    ''' </summary>
    Private Sub remove_file_header(ByRef comment_data As String)
        'File header containing a hash and length of following data is contained as String in serial data from SDCM
        Dim header_length = Convert.ToInt32(comment_data.Substring(1, 1))
        header_length += 2 '# + [Lenght of Header] character are fix
        comment_data = comment_data.Substring(header_length, comment_data.Length - header_length)
    End Sub

    ''' <summary>
    ''' Cuts each field at a fixed offset after its text tag, with a hard-coded width per tag that
    ''' can depend on whether the line contains "UV/VIS". Values go to comment_line_par_group
    ''' exactly as cut. The wavelengths are then filtered to digits and dots, and every value is
    ''' parsed into comment_line_formatted_par_group. Finally the line is cached as
    ''' &lt;serial&gt;_comment.txt under My Documents.
    ''' </summary>
    Public Sub process_comment_line(ByRef comment_data As String, ByRef comment_line_par_group As string_struct_spectrometer_comment, ByRef comment_line_formatted_par_group As struct_spectrometer_comment) Implements firmware_interface.process_comment_line

        ' A line without "SYSTEM" is replaced by the UV/VIS default. That default contains
        ' "SYSTEM", so the recursion ends after one level. The message box blocks the calling
        ' thread until it is closed.
        If Not comment_data.Contains("SYSTEM") Then
            MsgBox("Device memory is collapsed. For reliable operation please contact us at support@spectro-vendor.example", MsgBoxStyle.MsgBoxHelp, "Memory collapsed -> Module: Firmware_commands")
            process_comment_line(default_uv_vis_comment_line, comment_line_par_group, comment_line_formatted_par_group)
            Exit Sub
        End If
        'Spectrometer_device serial number
        Dim str_spectrometer_serial_no As String = ""
        Dim str_section As String = ""
        Dim str_no_sub_pixels As String = ""

        Dim str_minimum_wavlength As String = ""
        Dim str_maxmum_wavlength As String = ""
        Dim str_f_sc30_factor_old As String = ""
        Dim str_f_sc30_convergence As String = ""
        Dim str_i_sc30_fuss As String = ""
        Dim str_i_sc30_minimum_wavelength As String = ""
        Dim str_i_sc30_maximum_wavelength As String = ""
        Dim str_f_sc30_factor As String = ""
        Dim str_i_sc30_column_width As String = ""
        Dim str_i_sc30_row_width As String = ""
        Dim str_spectrometer_type As String = ""
        ' Starts as five -1 entries. -1 is also the value stored for any DEFPIXEL piece that does
        ' not parse as an integer.
        Dim defective_pixel_no_arr() As Integer = {-1, -1, -1, -1, -1}
        If comment_data.Contains("UV/VIS") Then
            ' The serial is the 8 characters that start right after a double underscore followed
            ' by "67" (UV/VIS lines) or "24" (all others). The marker digits therefore belong to
            ' the serial: "__24000000" yields "24000000".
            str_spectrometer_serial_no = comment_data.Substring(comment_data.IndexOf("__67") + 2, 8)
        Else
            str_spectrometer_serial_no = comment_data.Substring(comment_data.IndexOf("__24") + 2, 8)
        End If
        ' Each offset equals its tag's length: "Sectio:" has 7 characters, so +7 lands on the
        ' first value character, and 2 characters are taken, e.g. "00" is later parsed as 0.
        str_section = comment_data.Substring(comment_data.IndexOf("Sectio:") + 7, 2)
        str_no_sub_pixels = comment_data.Substring(comment_data.IndexOf("NumberOfSubpixels:") + 18, 2)
        ' UV/VIS minima take 3 characters (e.g. 350), while other lines take 4 (e.g. 1100); maxima
        ' take 4 in both cases. A number shorter than its width drags the following '_' or '*'
        ' into the string, which check_format later removes for the parsed copy only.
        If comment_data.Contains("UV/VIS") Then
            str_minimum_wavlength = comment_data.Substring(comment_data.IndexOf("minWavelength:") + 14, 3)
            str_maxmum_wavlength = comment_data.Substring(comment_data.IndexOf("maxWavelength:") + 14, 4)
        Else
            str_minimum_wavlength = comment_data.Substring(comment_data.IndexOf("minWavelength:") + 14, 4)
            str_maxmum_wavlength = comment_data.Substring(comment_data.IndexOf("maxWavelength:") + 14, 4)
        End If
        ' Five characters are taken and cut at the first '_', so "0.08_" becomes "0.08" and
        ' "0.5__" becomes "0.5".
        str_f_sc30_factor_old = comment_data.Substring(comment_data.IndexOf("SC30_Staerke:") + 13, 5)
        str_f_sc30_factor_old = str_f_sc30_factor_old.Split("_")(0)
        ' Three characters after the tag, e.g. "1.5", with no '_' cut.
        str_f_sc30_convergence = comment_data.Substring(comment_data.IndexOf("SC30_Konvergenz:") + 16, 3)
        ' Three characters cut at '_', so "3__" becomes "3".
        str_i_sc30_fuss = comment_data.Substring(comment_data.IndexOf("SC30_Fuss:") + 10, 3)
        str_i_sc30_fuss = str_i_sc30_fuss.Split("_")(0)
        If comment_data.Contains("UV/VIS") Then
            str_i_sc30_minimum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30minWavelength:") + 18, 3)
            str_i_sc30_maximum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30maxWavelength:") + 18, 4)
        Else
            ' NIR minima take 4 characters cut at '_', so "909_" becomes "909".
            str_i_sc30_minimum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30minWavelength:") + 18, 4)
            str_i_sc30_minimum_wavelength = str_i_sc30_minimum_wavelength.Split("_")(0)
            str_i_sc30_maximum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30maxWavelength:") + 18, 4)
        End If

        ' IndexOf finds the first "Factor:" in the line, and 4 characters are taken, e.g. "0.65".
        str_f_sc30_factor = comment_data.Substring(comment_data.IndexOf("Factor:") + 7, 4)
        ' COL and ROW keep a single character each, so only one-digit widths survive.
        str_i_sc30_column_width = comment_data.Substring(comment_data.IndexOf("COL:") + 4, 1)
        str_i_sc30_row_width = comment_data.Substring(comment_data.IndexOf("ROW:") + 4, 1)
        ' One character, stored unparsed in both groups.
        str_spectrometer_type = comment_data.Substring(comment_data.IndexOf("SpectrometerType:") + 17, 1)
        ' Takes the 30 characters after "DEFPIXEL:" and splits them on ';'. With "00;00;00;0;0;"
        ' followed by filler this gives six pieces, the last being filler, which becomes -1. The
        ' array is resized to the number of pieces, so at least five pieces are needed for the
        ' five index reads below.
        If comment_data.Contains("NIR") Then
            Dim temp_arr_def_pixels() As String = {}
            temp_arr_def_pixels = comment_data.Substring(comment_data.IndexOf("DEFPIXEL:") + 9, 5 * 6).Split(";")
            For i = 0 To temp_arr_def_pixels.Length - 1
                ReDim Preserve defective_pixel_no_arr(i)
                If Not Int32.TryParse(temp_arr_def_pixels(i), defective_pixel_no_arr(i)) Then
                    defective_pixel_no_arr(i) = -1
                Else
                    defective_pixel_no_arr(i) = Convert.ToInt32(temp_arr_def_pixels(i))
                End If
            Next
        End If

        'comment_line_par_group
        comment_line_par_group.device_serial_no = str_spectrometer_serial_no
        comment_line_par_group.section = str_section
        comment_line_par_group.no_sub_pixels = str_no_sub_pixels
        comment_line_par_group.minimum_wavlength = str_minimum_wavlength
        comment_line_par_group.maxmum_wavlength = str_maxmum_wavlength
        comment_line_par_group.f_sc30_factor_old = str_f_sc30_factor_old
        comment_line_par_group.f_sc30_convergence = str_f_sc30_convergence
        comment_line_par_group.i_sc30_fuss = str_i_sc30_fuss
        comment_line_par_group.i_sc30_minimum_wavelength = str_i_sc30_minimum_wavelength
        comment_line_par_group.i_sc30_maximum_wavelength = str_i_sc30_maximum_wavelength
        comment_line_par_group.f_sc30_factor = str_f_sc30_factor
        comment_line_par_group.i_sc30_column_width = str_i_sc30_column_width
        comment_line_par_group.i_sc30_row_width = str_i_sc30_row_width
        comment_line_par_group.spectrometer_type = str_spectrometer_type
        ' Lines without "NIR" leave the five defective-pixel fields untouched in both groups.
        If comment_data.Contains("NIR") Then
            comment_line_par_group.defective_pixel_no1 = Convert.ToString(defective_pixel_no_arr(0))
            comment_line_par_group.defective_pixel_no2 = Convert.ToString(defective_pixel_no_arr(1))
            comment_line_par_group.defective_pixel_no3 = Convert.ToString(defective_pixel_no_arr(2))
            comment_line_par_group.defective_pixel_no4 = Convert.ToString(defective_pixel_no_arr(3))
            comment_line_par_group.defective_pixel_no5 = Convert.ToString(defective_pixel_no_arr(4))
        End If

        ' These calls run after the string group was filled, so comment_line_par_group keeps the
        ' raw wavelength text while only the parsed values use the filtered text (e.g. "909_"
        ' becomes "909").
        check_format(str_minimum_wavlength)
        check_format(str_maxmum_wavlength)
        check_format(str_i_sc30_minimum_wavelength)
        check_format(str_i_sc30_maximum_wavelength)
        comment_line_formatted_par_group.device_serial_no = str_spectrometer_serial_no
        ' TryParse results are not checked: a field whose text does not parse is set to 0.
        ' Int32.TryParse uses the current culture.
        Int32.TryParse(str_section, comment_line_formatted_par_group.section)
        Int32.TryParse(str_no_sub_pixels, comment_line_formatted_par_group.no_sub_pixels)
        Int32.TryParse(str_minimum_wavlength, comment_line_formatted_par_group.minimum_wavlength)
        Int32.TryParse(str_maxmum_wavlength, comment_line_formatted_par_group.maxmum_wavlength)
        ' Singles accept only digits and one decimal point under en-US rules. A sign, a space or a
        ' comma decimal therefore leaves the field at 0, whatever the machine's own culture is.
        Single.TryParse(str_f_sc30_factor_old, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_factor_old)
        Single.TryParse(str_f_sc30_convergence, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_convergence)
        Single.TryParse(str_i_sc30_fuss, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_fuss)

        Single.TryParse(str_i_sc30_minimum_wavelength, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_minimum_wavelength)
        Single.TryParse(str_i_sc30_maximum_wavelength, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_maximum_wavelength)
        Single.TryParse(str_f_sc30_factor, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_factor)
        Int32.TryParse(str_i_sc30_column_width, comment_line_formatted_par_group.i_sc30_column_width)
        Int32.TryParse(str_i_sc30_row_width, comment_line_formatted_par_group.i_sc30_row_width)
        comment_line_formatted_par_group.spectrometer_type = str_spectrometer_type
        If comment_data.Contains("NIR") Then
            comment_line_formatted_par_group.defective_pixel_no1 = defective_pixel_no_arr(0)
            comment_line_formatted_par_group.defective_pixel_no2 = defective_pixel_no_arr(1)
            comment_line_formatted_par_group.defective_pixel_no3 = defective_pixel_no_arr(2)
            comment_line_formatted_par_group.defective_pixel_no4 = defective_pixel_no_arr(3)
            comment_line_formatted_par_group.defective_pixel_no5 = defective_pixel_no_arr(4)
        End If
        ' The cache path is My Documents, then a fixed subfolder, then <serial>_comment.txt. An
        ' existing file is never overwritten, so once a file exists, later lines for the same
        ' serial are not written. The subfolder must already exist or StreamWriter throws.
        Dim comment_file_location As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\SPECview\" & str_spectrometer_serial_no.ToString & "_comment.txt"
        If Not IO.File.Exists(comment_file_location) Then
            Dim writer As IO.StreamWriter = New IO.StreamWriter(comment_file_location, False)
            writer.Write(comment_data)
            writer.Close()
        End If
        comment_file_location = Nothing
        str_spectrometer_serial_no = Nothing
        str_section = Nothing
        str_no_sub_pixels = Nothing
        str_minimum_wavlength = Nothing
        str_maxmum_wavlength = Nothing
        str_f_sc30_factor_old = Nothing
        str_f_sc30_convergence = Nothing
        str_i_sc30_fuss = Nothing
        str_i_sc30_minimum_wavelength = Nothing
        str_i_sc30_maximum_wavelength = Nothing
        str_f_sc30_factor = Nothing
        str_i_sc30_column_width = Nothing
        str_i_sc30_row_width = Nothing
        str_spectrometer_type = Nothing
        defective_pixel_no_arr = Nothing
    End Sub

    ''' <summary>
    ''' Keeps only ASCII digits (bytes 48 to 57) and '.' (46), in their original order, so "1100*"
    ''' becomes "1100" and "0.5_" becomes "0.5". ASCII GetBytes turns non-ASCII characters into '?',
    ''' which is then dropped. An input with no digits or dots becomes an empty string, which then
    ''' parses to 0.
    ''' </summary>
    Private Sub check_format(ByRef str As String)
        '-----------------------------------------------------
        ' Change that those string value only store numbers
        ' and dots
        '-----------------------------------------------------
        Dim ba As Byte()
        Dim ba_new() As Byte = {}
        ba = System.Text.Encoding.ASCII.GetBytes(str)
        Dim i4 As Int32 = 0
        For i = 0 To ba.Length - 1
            If ba(i) >= 48 And ba(i) <= 57 Then
                ReDim Preserve ba_new(i4)
                ba_new(i4) = ba(i)
                i4 += 1
            ElseIf ba(i) = 46 Then
                ReDim Preserve ba_new(i4)
                ba_new(i4) = ba(i)
                i4 += 1
            End If
        Next
        str = ""
        str = System.Text.Encoding.ASCII.GetString(ba_new)
    End Sub

    ''' <summary>
    ''' Requests the device's file catalogue and returns True when the reply contains "comment".
    ''' Instead of wait_for_data it sleeps for the command, then for a 74-character reply at
    ''' data_rate, then a flat 50 ms, and reads whatever has arrived by then. The reply is left in
    ''' temp.
    ''' </summary>
    Private Function check_comment_file_exits(ByRef device As spectrometer_communication) As Boolean
        Dim comment_commmand As String = "*mmem:cat?"
        Dim comment_length As Integer = 74
        device.hardware_interface.send_data(comment_commmand)
        Threading.Thread.Sleep(((comment_commmand.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        Threading.Thread.Sleep(((comment_length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        'now receive the data
        Threading.Thread.Sleep(50)
        temp = device.hardware_interface.receive_data()
        If temp.Contains("comment") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the first word of a reply made of exactly two space-separated parts, e.g. "10 ms"
    ''' gives "10". Any other part count, including a trailing space that adds an empty third part,
    ''' shows a message box and the function returns Nothing. temp_arr is shared scratch.
    ''' </summary>
    Private Function Process_output_string(ByRef value As String, ByRef module_name As String)
        temp_arr = value.Split(" ")
        If temp_arr.Length > 1 And temp_arr.Length = 2 Then
            Return temp_arr(0).Trim
        Else
            MsgBox("Incorrect format", MsgBoxStyle.Information, module_name)
        End If

    End Function

    ''' <summary>
    ''' Returns the third space-separated part, trimmed, e.g. "name 8 256 rest" gives "256". Two or
    ''' fewer parts show a message box and the function returns Nothing.
    ''' </summary>
    Private Function Process_output_string2(ByRef value As String, ByRef module_name As String)
        temp_arr = value.Split(" ")
        If temp_arr.Length > 2 Then
            Return temp_arr(2).Trim
        ElseIf temp_arr.Length <= 2 Then
            MsgBox("Incorrect format", MsgBoxStyle.Information, module_name)
        End If

    End Function
#Region "Get the properties"
    ''' <summary>
    ''' Waits for len_adc_gain (4) bytes and returns the reply exactly as received, with no
    ''' splitting.
    ''' </summary>
    Public Function get_adc_gain(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_gain
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_gain.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_adc_gain.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_adc_gain, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    ''' <summary>
    ''' Waits for 6 bytes, the length of "30 mV ", and returns the first word of a two-part reply.
    ''' </summary>
    Public Function get_adc_offset_voltage(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_offset_voltage
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_offset_voltage.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_adc_offset_voltage.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_adc_offset, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return CStr(Process_output_string(temp, "Get ADC offset"))
    End Function

    ''' <summary>
    ''' Waits for 3 bytes and returns the raw reply.
    ''' </summary>
    Public Function get_adc_resolution(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_resolution
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_resolution.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_adc_resolution.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_adc_resolution, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    Public Function get_adc_sleep(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_sleep

    End Function

    Public Function get_adc_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_type

    End Function

    ''' <summary>
    ''' Waits for 4 bytes, then maps the first word to "2V" or "4V". '2' is tested first, so a reply
    ''' containing both digits gives "2V", and a reply containing neither also gives "2V".
    ''' </summary>
    Public Function get_adc_voltage_range(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_voltage_range
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_voltage_range.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_adc_voltage_range.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_adc_voltage_range, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        temp = CStr(Process_output_string(temp, "Get ADC voltage range"))
        If temp.Contains("2") Then
            Return "2V"
        ElseIf temp.Contains("4") Then
            Return "4V"
        Else
            Return "2V"
        End If
    End Function

    Public Function get_average_scans(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_average_scans

    End Function

    Public Function get_D_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_D_factor

    End Function

    ''' <summary>
    ''' Waits for 5 bytes, the length of "9999 ", and returns the raw reply.
    ''' </summary>
    Public Function get_electronic_serial_number(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_electronic_serial_number
        device.hardware_interface.send_data(_cmd_list.electronic_serial_no.command)
        Threading.Thread.Sleep(((_cmd_list.electronic_serial_no.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_electronic_serial_number, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    ''' <summary>
    ''' Waits for the 33 characters of the version sample and returns the reply unchanged, without
    ''' using temp.
    ''' </summary>
    Public Function get_electronic_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_electronic_type
        device.hardware_interface.send_data(_cmd_list.electronic_type_version.command)
        Threading.Thread.Sleep(((_cmd_list.electronic_type_version.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_electronic_type_and_version, device.hardware_interface.data_rate)
        Return device.hardware_interface.receive_data()
    End Function

    ''' <summary>
    ''' Waits for 6 bytes ("10 ms ") and returns the first word of the reply.
    ''' </summary>
    Public Function get_fast_scan_interval(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_fast_scan_interval
        device.hardware_interface.send_data(_cmd_list.get_cmd_fast_scan.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_fast_scan.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_image_sensor_fast_scan_interval, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return CStr(Process_output_string(temp, "Get fast scan interval"))
    End Function

    Public Function get_fault_pixels(ByRef device As spectrometer_communication) As String() Implements firmware_interface.get_fault_pixels

    End Function

    Public Function get_firmware_version(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_firmware_version

    End Function

    Public Function get_I_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_I_factor

    End Function

    ''' <summary>
    ''' Waits for 8 bytes ("0 (low) "), takes the first word and maps it: '0' is tested first and
    ''' gives "Low", '1' gives "High", and anything else falls back to "Low".
    ''' </summary>
    Public Function get_imagesensor_gain(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_imagesensor_gain
        device.hardware_interface.send_data(_cmd_list.get_cmd_imagesensor_gain.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_imagesensor_gain.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_image_sensor_gain, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        temp = CStr(Process_output_string(temp, "Get image sensor gain"))
        If temp.Contains("0") Then
            Return "Low"
        ElseIf temp.Contains("1") Then
            Return "High"
        Else
            Return "Low"
        End If
    End Function

    ''' <summary>
    ''' Waits for len_image_sensor_type, which is 31 bytes, and returns the third space-separated
    ''' field of the reply.
    ''' </summary>
    Public Function get_image_sensor_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_image_sensor_type
        device.hardware_interface.send_data(_cmd_list.get_cmd_imagesensor_type.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_imagesensor_type.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(len_image_sensor_type, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return CStr(Process_output_string2(temp, "Get Image sensor type"))
    End Function

    Public Function get_integration_time(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_integration_time

    End Function

    Public Function get_measurement_output_format(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_measurement_output_format

    End Function

    Public Function get_P_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_P_factor

    End Function

    ''' <summary>
    ''' Waits for 4 bytes ("256 ") and returns the raw text; default_pixel_count does not use this
    ''' result.
    ''' </summary>
    Public Function get_pixel_count(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_pixel_count

        device.hardware_interface.send_data(_cmd_list.get_cmd_pixel_count.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_pixel_count.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_pixel_count, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    ''' <summary>
    ''' Waits for 13 bytes, the length of the exponent-form sample, and returns the coefficient text
    ''' unparsed.
    ''' </summary>
    Public Function get_polyfit_0(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_0
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_0.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_polyfit_0.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    ''' <summary>
    ''' Same exchange as get_polyfit_0, using the fit1 query.
    ''' </summary>
    Public Function get_polyfit_1(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_1
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_1.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_polyfit_1.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    ''' <summary>
    ''' Same exchange as get_polyfit_0, using the fit2 query.
    ''' </summary>
    Public Function get_polyfit_2(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_2
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_2.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_polyfit_2.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    ''' <summary>
    ''' Same exchange as get_polyfit_0, using the fit3 query.
    ''' </summary>
    Public Function get_polyfit_3(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_3
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_3.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_polyfit_3.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    ''' <summary>
    ''' Same exchange as get_polyfit_0, using the fit4 query.
    ''' </summary>
    Public Function get_polyfit_4(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_4
        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_4.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_polyfit_4.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    Public Function get_reference_temperature(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_reference_temperature

    End Function

    Public Function get_SC30_column_width(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_column_width

    End Function

    Public Function get_SC30_correction_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_SC30_correction_factor

    End Function

    ''' <summary>
    ''' Reads end_count + 1 pages numbered 0 to end_count, one query per page, strips each page's
    ''' length header and joins the pages in page order. This mirrors the 4096-character pages that
    ''' set_SC30_dataset writes. For example, end_count 2 sends three queries ending in sc30_0,
    ''' sc30_1 and sc30_2.
    ''' </summary>
    Public Function get_SC30_dataset(ByRef device As spectrometer_communication, ByRef end_count As Integer) As String Implements firmware_interface.get_SC30_dataset
        Dim SC30_data_devided_in_pages(-1) As String
        Dim SC30_data_devided_in_pages_len As Byte(,)
        ReDim SC30_data_devided_in_pages(end_count)
        ReDim SC30_data_devided_in_pages_len(end_count, 4095)
        For i As Integer = 0 To end_count ' There are as many parts as end_count
            temp = ""
            device.hardware_interface.send_data(_cmd_list.get_SC30_dataset.command & i.ToString)
            ' Fixed wait per page: 41020 divided by data_rate, times 1000 ms, which at a data_rate
            ' of 115200 is about 356 ms. No wait_for_data follows, so receive_data gets whatever
            ' has arrived after this sleep and the 10 ms below.
            Threading.Thread.Sleep(41020 / device.hardware_interface.data_rate * 1000)
            Threading.Thread.Sleep(no_of_bits_per_byte) 'Wait for 1 Byte length: ":"
            temp = device.hardware_interface.receive_data()
            remove_file_header(temp)
            SC30_data_devided_in_pages(i) = temp
        Next
        ' Concatenation happens only after every page is read, so the result is in page order
        ' whatever the reply sizes were.
        Dim comb_str As String = ""
        For i As Integer = 0 To end_count
            comb_str += SC30_data_devided_in_pages(i)
        Next
        Return comb_str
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
    ''' Waits for 5 bytes ("1 ms ") and returns the first word of the reply.
    ''' </summary>
    Public Function get_scan_delay(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_scan_delay
        device.hardware_interface.send_data(_cmd_list.get_cmd_scan_delay.command)
        Threading.Thread.Sleep(((_cmd_list.get_cmd_scan_delay.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_scan_delay, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return CStr(Process_output_string(temp, "Get scan delay"))
    End Function

    ''' <summary>
    ''' Waits for 9 bytes, the length of the sample serial with its trailing space. The shared temp
    ''' field is passed to Load_gui_defaults.six_digits_serial_no, and what is returned is temp as
    ''' it stands after that call.
    ''' </summary>
    Public Function get_spectrometer_number(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_spectrometer_number
        device.hardware_interface.send_data(_cmd_list.get_spectrometer_serial_number.command)
        Threading.Thread.Sleep(((_cmd_list.get_spectrometer_serial_number.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_spectrometer_serial_number, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Load_gui_defaults.six_digits_serial_no(temp)
        Return temp
    End Function

    Public Function get_TEC_on_off(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_TEC_on_off

    End Function

    Public Function get_temperature_offset(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_temperature_offset

    End Function
#End Region
    ''' <summary>
    ''' Waits for 2 bytes, the length of "32", and returns the raw reply.
    ''' </summary>
    Public Function get_oversampling(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_oversampling
        device.hardware_interface.send_data(_cmd_list.get_oversampling.command)
        Threading.Thread.Sleep(((_cmd_list.get_oversampling.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_oversampling, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

    ''' <summary>
    ''' Waits for 2 bytes, the length of "16", and returns the raw reply.
    ''' </summary>
    Public Function get_pixel_binning(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_pixel_binning
        device.hardware_interface.send_data(_cmd_list.get_pixel_binning.command)
        Threading.Thread.Sleep(((_cmd_list.get_pixel_binning.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(len_pixel_binning, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        Return temp
    End Function

#Region "Set one by one the properties of lamp and detector of SDCM"
    ''' <summary>
    ''' Uploads in two steps. First it sends the command, a CR and a header made of '#', the digit
    ''' count of the length and the length itself: a 1024-character comment gives "#41024". Then it
    ''' sends the text. remove_file_header strips the same header form on reading. The result is
    ''' True whenever at least one reply byte arrives, whatever its value.
    ''' </summary>
    Public Function set_1KB_comment(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_1KB_comment
        Dim len_str As String = value.Length.ToString
        Dim len_str_str As String = len_str.Length
        'the comment line is long.
        '1. set comment lenght
        device.hardware_interface.send_file(_cmd_list.set_1KB_comment & vbCr & "#" & len_str_str & len_str)
        Threading.Thread.Sleep((((_cmd_list.set_1KB_comment & vbCr & "#" & len_str_str & len_str).ToString.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        ' This wait only paces the exchange; nothing is read until after the body has been sent.
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        'now send the command
        device.hardware_interface.send_file(value)
        Threading.Thread.Sleep(((value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        ' A fixed 50 ms pause (10 × 5) before the reply is read.
        Threading.Thread.Sleep(no_of_bits_per_byte * 5)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            Dim temp_vr As Byte = temp_by(0)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends prefix, value and CR, e.g. "*para:gain 2.0" followed by CR. The sleep counts the
    ''' prefix and value but not the CR. Success requires exactly one reply byte equal to 6, and
    ''' check_for_acknowledgement reads that from temp_by as filled just above.
    ''' </summary>
    Public Function set_adc_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_gain
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_gain & value & vbCr)
        Threading.Thread.Sleep((((_cmd_list.set_cmd_adc_gain.Length + value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        Return check_for_acknowledgement()
    End Function

    ''' <summary>
    ''' True only when the first reply byte is 6. An empty reply or any other first byte gives
    ''' False.
    ''' </summary>
    Public Function set_adc_offset_voltage(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_offset_voltage
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_offset_voltage & value)
        Threading.Thread.Sleep((((value.Length + _cmd_list.set_cmd_adc_offset_voltage.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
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
    ''' Same exchange and first-byte check as set_adc_offset_voltage, using the voltage-range
    ''' prefix.
    ''' </summary>
    Public Function set_adc_voltage_range(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_voltage_range
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_voltage_range & value)
        Threading.Thread.Sleep((((value.Length + _cmd_list.set_cmd_adc_voltage_range.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()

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

    Public Function set_I_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_I_factor

    End Function

    ''' <summary>
    ''' The level sent comes from the device flags: high_digital_gain sends "1" and low_digital_gain
    ''' sends "0", with high winning if both are set. If neither is set nothing is sent, but the
    ''' method still sleeps, waits, reads and checks for an acknowledgement.
    ''' </summary>
    Public Function set_imagesensor_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_imagesensor_gain
        If device.high_digital_gain Then
            device.hardware_interface.send_data(_cmd_list.set_cmd_imagesensor_gain & "1" & vbCr)
        ElseIf device.low_digital_gain Then
            device.hardware_interface.send_data(_cmd_list.set_cmd_imagesensor_gain & "0" & vbCr)
        End If

        ' Adding 1 counts the single digit that is sent; the CR is not counted.
        Threading.Thread.Sleep((((_cmd_list.set_cmd_imagesensor_gain.Length + 1) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        Return check_for_acknowledgement()
    End Function


    Public Function set_integration_time(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_integration_time

    End Function

    Public Function set_measurement_output_format(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_measurement_output_format

    End Function

    Public Function set_P_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_P_factor

    End Function

    Public Function set_pixel_count(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_pixel_count

    End Function

    ''' <summary>
    ''' True when the first reply byte is 6. An empty reply takes the Else branch and returns False.
    ''' Any other first byte reaches End Function, which returns the Boolean default False.
    ''' </summary>
    Public Function set_polyfit_0(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_0
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_0 & value)
        Threading.Thread.Sleep((((value.Length + _cmd_list.set_cmd_polyfit_0.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same exchange as set_polyfit_0, using the fit1 prefix.
    ''' </summary>
    Public Function set_polyfit_1(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_1
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_1 & value)
        Threading.Thread.Sleep((((value.Length + _cmd_list.set_cmd_polyfit_1.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same exchange as set_polyfit_0, using the fit2 prefix.
    ''' </summary>
    Public Function set_polyfit_2(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_2
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_2 & value)
        Threading.Thread.Sleep((((value.Length + _cmd_list.set_cmd_polyfit_2.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same exchange as set_polyfit_0, using the fit3 prefix.
    ''' </summary>
    Public Function set_polyfit_3(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_3

        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_3 & value)
        Threading.Thread.Sleep((((value.Length + _cmd_list.set_cmd_polyfit_3.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same exchange as set_polyfit_0, using the fit4 prefix.
    ''' </summary>
    Public Function set_polyfit_4(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_4
        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_4 & value)
        Threading.Thread.Sleep((((value.Length + _cmd_list.set_cmd_polyfit_4.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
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

    ''' <summary>
    ''' Cuts value into end_count + 1 pages of exactly 4096 characters each, page i being characters
    ''' i × 4096 to i × 4096 + 4095. value must have at least (end_count + 1) × 4096 characters or
    ''' Substring throws, and characters after the last page are not sent.
    ''' </summary>
    Public Function set_SC30_dataset(ByVal value As String, ByVal end_count As Integer, ByRef device As spectrometer_communication, ByVal device_type As String) As Boolean Implements firmware_interface.set_SC30_dataset
        Dim data_devided_in_pages_len() As Byte = {}
        Dim data_devided_in_pages() As String = {}
        ReDim data_devided_in_pages(end_count)
        For i = 0 To (end_count)
            data_devided_in_pages(i) = value.Substring(i * 4096, 4096)
        Next

        Dim len_str As String = ""
        Dim len_str_str As String = ""
        'the comment line is long.
        '1. set comment lenght
        For i = 0 To data_devided_in_pages.Length - 1
            len_str = data_devided_in_pages(i).Length.ToString
            len_str_str = len_str.Length
            device.hardware_interface.send_file(_cmd_list.set_SC30_dataset & i.ToString & vbCr & "#" & len_str_str & len_str)
            Threading.Thread.Sleep((((_cmd_list.set_SC30_dataset & i.ToString & vbCr & "#" & len_str_str & len_str).ToString.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
            device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
            'now send the command
            device.hardware_interface.send_file(data_devided_in_pages(i))
            Threading.Thread.Sleep(((data_devided_in_pages(i).Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
            device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
            ReDim temp_by(-1)
            ' A flat 10 ms pause before the page reply is read.
            Threading.Thread.Sleep(no_of_bits_per_byte)
            temp_by = device.hardware_interface.receive_data_bytes()
            If temp_by.Length >= 1 Then
                Dim temp_vr As Byte = temp_by(0)
                If temp_vr = 6 Then
                    My.Forms.spectrometer_properties.inform_sc30_status(device_type, i, True, end_count)
                Else
                    My.Forms.spectrometer_properties.inform_sc30_status(device_type, i, False, end_count)
                End If
            End If
        Next
        ' The result is True whatever the page replies were; the outcome of each page is visible
        ' only through inform_sc30_status.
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
    ''' Same first-byte check as set_polyfit_0: 6 gives True, an empty reply gives False, and any
    ''' other byte reaches the default False.
    ''' </summary>
    Public Function set_scan_delay(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_scan_delay
        device.hardware_interface.send_data(_cmd_list.set_cmd_scan_delay & value)
        Threading.Thread.Sleep((((value.Length + _cmd_list.set_cmd_scan_delay.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Appends a CR after the value; True only when the first reply byte is 6, otherwise False.
    ''' </summary>
    Public Function set_spectrometer_number(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_spectrometer_number
        device.hardware_interface.send_data(_cmd_list.set_spectrometer_serial_number & value & vbCr)
        Threading.Thread.Sleep((((_cmd_list.set_spectrometer_serial_number.Length + value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        End If
        Return False
    End Function

    Public Function set_TEC_on_off(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_TEC_on_off

    End Function

    Public Function set_temperature_offset(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_temperature_offset

    End Function


    ''' <summary>
    ''' Sends e.g. "*para:ovsamp 32" followed by CR; True only when the first reply byte is 6.
    ''' </summary>
    Public Function set_oversampling(value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_oversampling
        device.hardware_interface.send_data(_cmd_list.set_oversampling & value & vbCr)
        Threading.Thread.Sleep((((_cmd_list.set_oversampling.Length + value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Sends e.g. "*para:pixbin 16" followed by CR; True only when the first reply byte is 6.
    ''' </summary>
    Public Function set_pixel_binning(value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_pixel_binning
        device.hardware_interface.send_data(_cmd_list.set_pixel_binning & value & vbCr)
        Threading.Thread.Sleep((((_cmd_list.set_pixel_binning.Length + value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        End If
        Return False
    End Function
#End Region

#Region "Measuring temperature"
    ''' <summary>
    ''' Sleeps for the command time plus a flat 20 ms instead of waiting for a byte count. It then
    ''' drops the last three characters of the reply and returns the rest through value, e.g.
    ''' "23.4abc" gives "23.4". A reply of exactly 2 characters makes Substring throw, and a reply
    ''' of 0 or 1 characters returns False with value unchanged.
    ''' </summary>
    Public Function temperature_measurement(ByRef device As spectrometer_communication, ByRef value As String) As Boolean Implements firmware_interface.temperature_measurement
        device.hardware_interface.send_data(_cmd_list.meas_temperature.command)
        Threading.Thread.Sleep(((_cmd_list.meas_temperature.command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        Threading.Thread.Sleep(20)
        temp = device.hardware_interface.receive_data()
        If temp.Length > 1 Then
            value = temp.Substring(0, temp.Length - 3)
            Return True
        End If
        Return False
    End Function
#End Region
    ''' <summary>
    ''' Builds "*meas:light &lt;integration_time&gt; &lt;average_scan&gt; 1", e.g. "*meas:light 10 5
    ''' 1", and sends it. It then sleeps integration_time × average_scan, which Sleep treats as
    ''' milliseconds (10 × 5 = 50 ms), before the transfer-time sleep and the wait for
    ''' _expected_data bytes.
    ''' </summary>
    Public Sub light_measurement(ByRef device As spectrometer_communication) Implements firmware_interface.light_measurement
        Dim temp_command As String = _cmd_list.measure_light & device.integration_time.ToString & " " & _
            device.average_scan.ToString & " " & _
            "1"

        device.hardware_interface.send_data(temp_command)
        start_time = Now
        Threading.Thread.Sleep(device.integration_time * device.average_scan)
        ' Must run before wait_for_data, which takes the byte count this call stores; 256 pixels
        ' give 516 bytes.
        calculate_expected_measurement_data(device.general_properties._pixel_per_line)
        Threading.Thread.Sleep(((temp_command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()

        ' The first two bytes are skipped, and each following pair is read low byte first: bytes
        ' 0x10 and 0x02 give 16 + 2 × 256 = 528. The array is resized once per pair, so its final
        ' length follows the number of bytes received. If 3 or fewer bytes arrive, it keeps the
        ' zero-filled _pixel_per_line size set here.
        ReDim device.light_output_from_spectrometer(device.general_properties._pixel_per_line - 1)
        Dim improved_counter As Integer = 0
        For i = 3 To temp_by.Length - 1 Step 2
            ReDim Preserve device.light_output_from_spectrometer(improved_counter)
            device.light_output_from_spectrometer(improved_counter) = temp_by(i - 1) + (temp_by(i) * 256)
            improved_counter += 1
        Next

    End Sub

    Public Sub light_measurement12(ByRef device As spectrometer_communication, outputno As Integer, integratTimeBlue As Single) Implements firmware_interface.light_measurement12

    End Sub
    Public Sub dark_measurement12(ByRef device As spectrometer_communication, outputno As Integer, integratTimeBlue As Single) Implements firmware_interface.dark_measurement12

    End Sub

    ''' <summary>
    ''' Same exchange and decoding as light_measurement, with the "*meas:dark " prefix; the values
    ''' go to device.dark_output_from_spectrometer.
    ''' </summary>
    Public Sub dark_measurement(ByRef device As spectrometer_communication) Implements firmware_interface.dark_measurement
        Dim temp_command As String = _cmd_list.measure_dark & device.integration_time.ToString & " " & _
            device.average_scan.ToString & " " & _
            "1"
        device.hardware_interface.send_data(temp_command)
        start_time = Now
        Threading.Thread.Sleep(device.integration_time * device.average_scan)
        calculate_expected_measurement_data(device.general_properties._pixel_per_line)
        Threading.Thread.Sleep(((temp_command.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)
        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()

        ' As in light_measurement: low byte first after the first two bytes, and the array is
        ' resized per decoded pair.
        ReDim device.dark_output_from_spectrometer(device.general_properties._pixel_per_line - 1)
        Dim improved_counter As Integer = 0
        For i = 3 To temp_by.Length - 1 Step 2
            ReDim Preserve device.dark_output_from_spectrometer(improved_counter)
            device.dark_output_from_spectrometer(improved_counter) = temp_by(i - 1) + (temp_by(i) * 256)
            improved_counter += 1
        Next
    End Sub

    Public Sub firmware_reset(ByRef device As spectrometer_communication) Implements firmware_interface.firmware_reset

    End Sub

    ''' <summary>
    ''' Sends the save command with no value or CR. The result is True only when the first reply
    ''' byte is 6; an empty reply or any other byte gives False.
    ''' </summary>
    Public Function save_parameters(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.save_parameters
        device.hardware_interface.send_data(_cmd_list.save_permament)
        Threading.Thread.Sleep((((_cmd_list.save_permament.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))
        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)
        ReDim temp_by(-1)
        temp_by = device.hardware_interface.receive_data_bytes()
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If
        End If
        Return False
    End Function

#Region "Some help function. These functions are not necessary to understand for getting familier of this module"
    ''' <summary>
    ''' Reads temp_by as the calling setter just filled it and returns True only for a single-byte
    ''' reply equal to 6. A longer reply, even one starting with 6, or an empty reply reaches End
    ''' Function and returns the default False.
    ''' </summary>
    Private Function check_for_acknowledgement() As Boolean
        'If both devices identify the data sent it returns a 6 as acknowlegement.
        If temp_by.Length = 1 Then
            If temp_by(0) = 6 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
#End Region


End Class
