''' <summary>
''' Drives one spectrometer controller over a text command protocol, implementing firmware_interface
''' by turning each implemented call into a command string, a timed wait and a reply parse. The
''' constructor fills _cmd_list with query strings and setter prefixes. Most queries then send one
''' command, sleep for the time their own bytes take on the line, call wait_for_data with a length
''' taken from a sample reply, and read into the shared temp or temp_by fields. Most setters append
''' the value to a prefix and count a first reply byte of 6, the ASCII acknowledge, as success.
''' Measurements decode little-endian 16-bit pixel values, and the calibration comment block is
''' fetched, parsed into two structures and cached as a text file.
''' </summary>
Public Class SDCM4
    Implements firmware_interface
    Dim start_time As DateTime ''used to calculate the start time of the measurement ... just to identify slow responding spectrometers.

    ''' <summary>
    ''' Sent as the third space-separated argument of every dark and light measurement command,
    ''' after the integration time and the average count.
    ''' </summary>
    Const output_format As Integer = 1

    Const const_max_i_time As Integer = 40000

    Const const_min_i_time As Integer = 1

    ''' <summary>
    ''' Also returned by default_scan_delay, so changing this constant changes that property's value
    ''' as well.
    ''' </summary>
    Const const_max_average_scans As Integer = 500

    Const const_min_average_scans As Integer = 1

    ''' <summary>
    ''' Ten bits are counted per byte in every transmit delay here: bytes × 10 / data_rate × 1000
    ''' milliseconds. For example, an 11-character query at a data_rate of 115200 gives 0.95, which
    ''' reaches Sleep rounded to 1 ms. The same constant is also passed straight to Sleep as a 10 ms
    ''' pause after comment and SC30 transfers.
    ''' </summary>
    Const no_of_bits_per_byte As Integer = 10
    Dim FC_baudrate_for_calc As Integer
    ''' <summary>
    ''' Fallback comment block used by get_1KB_comment when the device gives none and the serial
    ''' does not start with 24, and by process_comment_line when a block lacks SYSTEM. Its key:value
    ''' fields sit at the positions that parser slices by fixed offsets, so editing a value's width
    ''' shifts what gets read.
    ''' </summary>
    Dim default_uv_vis_comment_line As String = "UV/VIS-SYSTEM*Factor:0.65*COL:1__ROW:0__67000000;4_*" & _
                                    "**_***Pelredex_GmbH********SDCM_VIS16*Sectio:00*NumberOfSubpixels:10_*minWavelength:350_*max" & _
   "Wavelength:1050*SC30_Staerke:0.08_SC30_Konvergenz:1.5_*SC30_Fuss:3__SC30minWavelength:330_*SC30maxWavelength:1080*Spec" & _
   "trometerType:T**************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "*************************************************************************************************************************?F"

    ''' <summary>
    ''' Fallback block for serial numbers whose first two characters are 24. Unlike the UV/VIS
    ''' default it carries a DEFPIXEL list, which process_comment_line reads only from blocks
    ''' containing NIR.
    ''' </summary>
    Dim default_nir_comment_line As String = "224NIR-SYSTEM*Factor:1.00*COL:5__ROW:0__240000001************_Pelredex_GmbH****" & _
                                    "****_NIR_P**Sectio:00*NumberOfSubpixels:10_*minWavelength:1100*maxWavelength:1700*SC30_S" & _
   "taerke:0.5__SC30_Konvergenz:1.5_*SC30_Fuss:3__SC30minWavelength:909_*SC30maxWavelength:1860*SpectrometerType:T*DEFPIXEL:" & _
   "0;0;0;0;0;*****************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "**************************************************************************************************************************" & _
   "********************************************************************************************************************"


    ''' <summary>
    ''' Single space used by Process_output_string and Process_output_string2 to split text replies
    ''' into fields.
    ''' </summary>
    Const delimiter As String = " "
    ''' <summary>
    ''' Length passed to wait_for_data after each setter and after save_parameters, where the first
    ''' reply byte is what gets checked.
    ''' </summary>
    Const receive_data_length As Integer = 3
    Const standard_wait_length_for_set_commands As Integer = 3

    ''' <summary>
    ''' The op_ strings are sample replies. Their lengths, taken once below when the object is
    ''' created, become the byte counts each query passes to wait_for_data; this one gives 9.
    ''' </summary>
    Dim op_spectrometer_serial_number As String = "12345678 "

    Dim op_baud_rate As String = "115200 "

    Dim op_electronic_type As String = "JETI_SDCM4"

    Dim op_adc_offset As String = "75 mV "

    Dim op_adc_voltage_range As String = "4 V "

    Dim op_lamp_on_or_off As String = "0 (lamp is off) "

    Dim op_adc_resolution As String = "16 "

    Dim op_adc_gain As String = "2.0 "

    Dim op_image_sensor_fast_scan_interval As String = "10 ms "

    Dim op_scan_delay As String = "1 ms "

    Dim op_image_sensor_gain As String = "0 (low) "

    Dim op_detector_temperature As String = "TEC temperature:" & vbTab & " 21.76"

    ''' <summary>
    ''' Sample with four space-separated fields; Process_output_string2 returns the third of them,
    ''' here "256", which is the shape get_image_sensor_type expects.
    ''' </summary>
    Dim op_image_sensor_type As String = "*PARAmeter:SENSor 8 256 (S8377)"

    Dim op_electronic_type_and_version As String = "SDCM4_TEST VERSION 0.26.0 080714 "

    Dim op_electronic_serial_number As String = "204i0040 "

    Dim op_pixel_count As String = "512 "

    ''' <summary>
    ''' One sample length, 13 characters, serves all five polyfit queries.
    ''' </summary>
    Dim op_poly_fit As String = "2.800000e+02 "


    Dim op_pixel_binning As String = "16"

    Dim op_oversampling As String = "32"

    ''' <summary>
    ''' Initialised from the op_ fields above. VB runs field initialisers in declaration order, so
    ''' each op_ string must be declared before its len_ partner or the length would be taken from
    ''' an unset string.
    ''' </summary>
    Dim len_spectrometer_serial_number As Integer = op_spectrometer_serial_number.Length


    Dim len_baud_rate As Integer = op_baud_rate.Length

    Dim len_electronic_type As Integer = op_electronic_type.Length

    Dim len_image_sensor_type As Integer = op_image_sensor_type.Length

    Dim len_adc_offset As Integer = op_adc_offset.Length

    Dim len_adc_voltage_range As Integer = op_adc_voltage_range.Length

    Dim len_lamp_on_or_off As Integer = op_lamp_on_or_off.Length

    Dim len_adc_resolution As Integer = op_adc_resolution.Length

    Dim len_adc_gain As Integer = op_adc_gain.Length

    Dim len_image_sensor_fast_scan_interval As Integer = op_image_sensor_fast_scan_interval.Length

    Dim len_scan_delay As Integer = op_scan_delay.Length

    Dim len_image_sensor_gain As Integer = op_image_sensor_gain.Length

    Dim len_electronic_type_and_version As Integer = op_electronic_type_and_version.Length

    Dim len_electronic_serial_number As Integer = op_electronic_serial_number.Length

    Dim len_pixel_count As Integer = op_pixel_count.Length

    Dim len_poly_fit As Integer = op_poly_fit.Length

    Dim len_pixel_binning As Integer = op_pixel_binning.Length

    Dim len_oversampling As Integer = op_oversampling.Length

    ''' <summary>
    ''' Byte count of one measurement reply. calculate_expected_measurement_data writes it just
    ''' before each measurement method calls wait_for_data.
    ''' </summary>
    Dim _expected_data As Integer


    ''' <summary>
    ''' Command table exposed through commands_list; only the constructor fills it.
    ''' </summary>
    Dim _cmd_list As New command_list_group


    ''' <summary>
    ''' Fills every entry of _cmd_list. Query entries get their command text and a length of that
    ''' text minus one, e.g. "*para:gain?" has 11 characters so its length is 10. Setter entries are
    ''' bare prefixes ending in a space, so the methods can append the value directly.
    ''' </summary>
    Sub New()
        ' The comment query carries an argument after a space but follows the same rule:
        ' "*mmem:data? comment" has 19 characters, giving 18.
        _cmd_list.get_1KB_comment.command = "*mmem:data? comment"
        _cmd_list.get_1KB_comment.length = _cmd_list.get_1KB_comment.command.Length - 1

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

        ' "*para:pixel?" has 12 characters, giving 11; the matching setter prefix further down
        ' uses the keyword "pix", not "pixel".
        _cmd_list.get_cmd_pixel_count.command = "*para:pixel?"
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

        ' These entries get an empty command, and their length keeps its default value.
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

        ' Ends in an underscore so get_SC30_dataset can append a chunk index. Its stored length is
        ' 17 + 5 = 22 instead of the minus-one rule used by the other queries.
        _cmd_list.get_SC30_dataset.command = "*mmem:data? sc30_"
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

        ' spnum and devnum are separate queries: get_spectrometer_number sends the first,
        ' BASkitrecognized the second.
        _cmd_list.get_spectrometer_serial_number.command = "*para:spnum?"
        _cmd_list.get_spectrometer_serial_number.length = _cmd_list.get_spectrometer_serial_number.command.Length - 1

        _cmd_list.get_spectrometer_device_number.command = "*para:devnum?"
        _cmd_list.get_spectrometer_serial_number.length = _cmd_list.get_spectrometer_device_number.command.Length - 1

        _cmd_list.get_TEC_on_off.command = ""

        _cmd_list.get_temperature_offset.command = ""

        ' The version query has no "para:" group; get_electronic_type sends it.
        _cmd_list.electronic_type_version.command = "*vers?"
        _cmd_list.electronic_type_version.length = _cmd_list.electronic_type_version.command.Length - 1

        _cmd_list.electronic_serial_no.command = "*para:sern?"
        _cmd_list.electronic_serial_no.length = _cmd_list.electronic_serial_no.command.Length - 1

        _cmd_list.get_pixel_binning.command = "*para:pixbin?"
        _cmd_list.get_pixel_binning.length = _cmd_list.get_pixel_binning.command.Length - 1

        _cmd_list.get_oversampling.command = "*para:ovsamp?"
        _cmd_list.get_oversampling.length = _cmd_list.get_oversampling.command.Length - 1


        ' Setter prefixes. Methods send prefix & value, some followed by a carriage return, and
        ' size their delay from the prefix length plus the value length.
        _cmd_list.set_1KB_comment = "*mmem:data comment"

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

        ' Chunk upload prefix. set_SC30_dataset appends the chunk index, a carriage return and a
        ' "#" length header.
        _cmd_list.set_SC30_dataset = "*mmem:data sc30_"


        _cmd_list.set_SC30_end_wavelength = "*para:sc30end "

        _cmd_list.set_SC30_iteration_count = "*para:sc30iter "

        _cmd_list.set_SC30_power_function = "*para:sc30pow "

        _cmd_list.set_SC30_sampling_width = "*para:sc30samp "

        _cmd_list.set_SC30_start_wavelength = "*para:sc30beg "

        _cmd_list.set_spectrometer_serial_number = "*para:spnum "

        _cmd_list.set_TEC_on_off = ""

        _cmd_list.set_temperature_offset = ""

        _cmd_list.set_pixel_binning = "*para:pixbin "
        _cmd_list.set_oversampling = "*para:ovsamp "

        ' Stored without a trailing space because save_parameters sends it with no argument.
        _cmd_list.save_permament = "*para:save"
        ' Measurement prefixes end in a space. The measurement methods append integration time,
        ' average count and output_format, separated by spaces.
        _cmd_list.measure_dark = "*meas:dark "

        _cmd_list.measure_light = "*meas:light "

        ' Has no trailing question mark. temperature_measurement sends it unchanged, and its
        ' length is 11 - 1 = 10.
        _cmd_list.meas_temperature.command = "*meas:tempe"
        _cmd_list.meas_temperature.length = _cmd_list.meas_temperature.command.Length - 1

        ' toggleLamp appends ":1" or ":0" to this prefix.
        _cmd_list.lamppol = "*para:LAMPP"

    End Sub


    ''' <summary>
    ''' Scratch fields shared by all methods: temp holds text replies, temp_arr the split fields and
    ''' temp_by raw reply bytes. Because they belong to the instance, overlapping calls on one
    ''' object overwrite each other's replies. check_for_acknowledgement reads whatever temp_by was
    ''' last set to.
    ''' </summary>
    Dim temp As String = ""
    Dim temp_arr(-1) As String
    Dim temp_by(-1) As Byte


    ''' <summary>
    '''  recognize BAS kit only tested with old 1.1a firmware
    ''' </summary>
    ''' <param name="device">spectrometer_communication class</param>
    ''' <returns> True if BAS kit with right device number found, false otherwise</returns>
    Public Function BASkitrecognized(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.BASkitrecognized
        ' Sends the device-number query, then sleeps for its transmit time before waiting for a
        ' reply.
        device.hardware_interface.send_data(_cmd_list.get_spectrometer_device_number.command)
        ' At a data_rate of 115200 the 13-character "*para:devnum?" takes 13 × 10 / 115200 × 1000
        ' ≈ 1.1 ms, which Sleep receives as 1.
        Threading.Thread.Sleep(_cmd_list.get_spectrometer_device_number.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)

        ' The length hint here is a fixed 1024 rather than a sample length.
        device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        BASkitrecognized = False
        ' Recognition is a substring test, so a reply containing 317 anywhere counts; an empty
        ' reply gives False.
        If temp.Contains("317") Then
            BASkitrecognized = True
        End If
        Return BASkitrecognized

    End Function

    ''' <summary>
    ''' toogle Lamp on high or low: especially for BAS kit without USB controlled spectrometer
    ''' </summary>
    ''' <param name="device">reference</param>
    ''' <param name="setHigh">setHigh:=true sets high</param>
    ''' <returns>return true all the time!</returns>
    Function toggleLamp(ByRef device As spectrometer_communication, ByVal setHigh As Boolean) As Boolean Implements firmware_interface.toggleLamp
        ' Only the command is sent. No reply is read, so the True result says nothing about
        ' whether the device accepted it.
        If (setHigh) Then
            device.hardware_interface.send_data(_cmd_list.lamppol + ":1")
        Else
            device.hardware_interface.send_data(_cmd_list.lamppol + ":0")
        End If

        Return True
    End Function

    ''' <summary>
    ''' initializes gpio7 for reset: "register the reset pin"
    ''' </summary>
    ''' <param name="device">reference communication device</param>
    ''' <param name="setHigh">initializes the output level for the high/low transition</param>
    ''' <returns>true all the time</returns>
    Function initReset(ByRef device As spectrometer_communication, ByVal setHigh As Boolean) As Boolean Implements firmware_interface.initReset
        ' The GPIO 7 configuration is sent before the level command, and neither reply is read.
        ' setHigh False drives level 0 and True drives level 1; the result is True in both cases.
        device.hardware_interface.send_data("*para:GPIO 7 0 0")
        If (setHigh = False) Then
            device.hardware_interface.send_data("*contr:GPIO 7 0")
        Else
            device.hardware_interface.send_data("*contr:GPIO 7 1")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Pulses GPIO 7 high for 100 ms and leaves it low, whichever level initReset chose. No reply
    ''' is checked, and the result is always True.
    ''' </summary>
    Function doReset(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.doReset
        device.hardware_interface.send_data("*contr:GPIO 7 1")
        Threading.Thread.Sleep(100)
        device.hardware_interface.send_data("*contr:GPIO 7 0")
        Return True
    End Function


    ''' <summary>
    ''' Returns the stored comment block unparsed. It sends the query, sleeps for its transmit time,
    ''' waits with a hint of 1024 bytes and strips the length header.
    ''' </summary>
    Public Function get_1KB_comment_without_formatting(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_1KB_comment_without_formatting
        device.hardware_interface.send_data(_cmd_list.get_1KB_comment.command)
        Threading.Thread.Sleep(_cmd_list.get_1KB_comment.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
        temp = device.hardware_interface.receive_data()
        ' remove_file_header throws when the reply is empty or its second character is not a
        ' digit, so a missing reply shows up here as an exception rather than an empty string.
        remove_file_header(temp)
        get_1KB_comment_without_formatting = temp
    End Function

    ''' <summary>
    ''' Takes the comment from a file first, then from the device, then from a built-in default, and
    ''' hands the text to process_comment_line. That method fills both output structures and writes
    ''' the cache file under My Documents\SPECview when it does not exist yet.
    ''' </summary>
    Public Sub get_1KB_comment(ByRef device As spectrometer_communication, ByRef comment_line_par_group As string_struct_spectrometer_comment, ByRef comment_line_formatted_par_group As struct_spectrometer_comment, ByRef file_location As String) Implements firmware_interface.get_1KB_comment

        ' A file at file_location takes precedence over the device, so an existing file is used
        ' without any device traffic, even if the device's comment has changed.
        If Not System.IO.File.Exists(file_location) Then
            ' The catalogue query guards the read, so the comment is requested only when the
            ' catalogue reply mentions it.
            If check_comment_file_exits(device) Then
                device.hardware_interface.send_data(_cmd_list.get_1KB_comment.command)
                Threading.Thread.Sleep(_cmd_list.get_1KB_comment.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)
                ' Extra fixed 10 ms pause on top of the transmit delay; no_of_bits_per_byte is
                ' reused here as milliseconds.
                Threading.Thread.Sleep(no_of_bits_per_byte)

                device.hardware_interface.wait_for_data(1024, device.hardware_interface.data_rate)
                temp = device.hardware_interface.receive_data()
                remove_file_header(temp)
            Else
                ' No comment file: the catalogue reply is dropped so the default line below is used.
                temp = ""
            End If

        Else
            ' The text read back needs no header removal: process_comment_line saves the block it
            ' was given, which is either a header-stripped device reply or one of the defaults.
            temp = System.IO.File.ReadAllText(file_location)
        End If

        ' Text of length 0 or 1 counts as no comment, and a default is chosen by serial number
        ' instead.
        If temp.Length > 1 Then
            process_comment_line(temp, comment_line_par_group, comment_line_formatted_par_group)

        Else
            ' Substring(0, 2) throws when _spectrometer_serial_number has fewer than two
            ' characters. Because the test runs on a two-character slice, only a serial starting
            ' with exactly "24" selects the NIR default; any other serial gets the UV/VIS one.
            If device.general_properties._spectrometer_serial_number.Substring(0, 2).Contains("24") Then
                process_comment_line(default_nir_comment_line, comment_line_par_group, comment_line_formatted_par_group)
            Else
                process_comment_line(default_uv_vis_comment_line, comment_line_par_group, comment_line_formatted_par_group)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns the raw reply unsplit, unlike get_adc_offset_voltage. The wait length comes from the
    ''' 4-character sample "2.0 ".
    ''' </summary>
    Public Function get_adc_gain(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_gain
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_gain.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_adc_gain.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_adc_gain, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp
    End Function

    Public Function get_adc_offset_voltage(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_offset_voltage


        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_offset_voltage.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_adc_offset_voltage.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_adc_offset, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        ' The reply must split on spaces into exactly two fields, and the first is returned, e.g.
        ' "75 mV" gives "75". A trailing space creates a third, empty field, so "75 mV " is
        ' rejected with a message box.
        Return Process_output_string(temp, "Get ADC offset")

    End Function

    ''' <summary>
    ''' Raw reply returned; the wait length is 3, from the sample "16 ".
    ''' </summary>
    Public Function get_adc_resolution(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_resolution
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_resolution.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_adc_resolution.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_adc_resolution, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp
    End Function

    Public Function get_adc_sleep(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_sleep

    End Function

    Public Function get_adc_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_type

    End Function

    Public Function get_adc_voltage_range(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_adc_voltage_range
        device.hardware_interface.send_data(_cmd_list.get_cmd_adc_voltage_range.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_adc_voltage_range.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        ' Wait length 4 comes from the sample "4 V ".
        device.hardware_interface.wait_for_data(len_adc_voltage_range, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()
        temp = Process_output_string(temp, "Get ADC voltage range")

        ' The "2" test runs first, so a reply containing both digits maps to "2V". A reply with
        ' neither digit also falls back to "2V".
        If temp.Contains("2") Then
            get_adc_voltage_range = "2V"
        ElseIf temp.Contains("4") Then
            get_adc_voltage_range = "4V"
        Else
            get_adc_voltage_range = "2V"
        End If

    End Function

    Public Function get_average_scans(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_average_scans

    End Function

    Public Function get_D_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_D_factor

    End Function

    ''' <summary>
    ''' Returns the raw reply. The wait length is 9, the length of the op_electronic_serial_number
    ''' sample.
    ''' </summary>
    Public Function get_electronic_serial_number(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_electronic_serial_number
        device.hardware_interface.send_data(_cmd_list.electronic_serial_no.command)
        Threading.Thread.Sleep(_cmd_list.electronic_serial_no.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_electronic_serial_number, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp

    End Function

    Public Function get_electronic_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_electronic_type
        ' Returns the version reply unparsed. The wait length is the 33 characters of the
        ' op_electronic_type_and_version sample.
        device.hardware_interface.send_data(_cmd_list.electronic_type_version.command)
        Threading.Thread.Sleep(_cmd_list.electronic_type_version.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_electronic_type_and_version, device.hardware_interface.data_rate)

        Return device.hardware_interface.receive_data()
    End Function

    Public Function get_fast_scan_interval(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_fast_scan_interval

        device.hardware_interface.send_data(_cmd_list.get_cmd_fast_scan.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_fast_scan.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_image_sensor_fast_scan_interval, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        ' Reduced to its first field, e.g. "10 ms" becomes "10"; any other number of fields shows
        ' a message box instead.
        Return Process_output_string(temp, "Get fast scan interval")

    End Function

    Public Function get_fault_pixels(ByRef device As spectrometer_communication) As String() Implements firmware_interface.get_fault_pixels
        Return Nothing
    End Function

    Public Function get_firmware_version(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_firmware_version

    End Function

    Public Function get_I_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_I_factor

    End Function

    Public Function get_imagesensor_gain(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_imagesensor_gain


        device.hardware_interface.send_data(_cmd_list.get_cmd_imagesensor_gain.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_imagesensor_gain.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_image_sensor_gain, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()
        temp = Process_output_string(temp, "Get image sensor gain")

        ' Because "0" is checked before "1", a reply containing both reports Low; replies with
        ' neither digit also report Low.
        If temp.Contains("0") Then
            get_imagesensor_gain = "Low"
        ElseIf temp.Contains("1") Then
            get_imagesensor_gain = "High"
        Else
            get_imagesensor_gain = "Low"
        End If

    End Function

    Public Function get_image_sensor_type(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_image_sensor_type

        device.hardware_interface.send_data(_cmd_list.get_cmd_imagesensor_type.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_imagesensor_type.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)



        ' Wait length is the 31 characters of the op_image_sensor_type sample.
        device.hardware_interface.wait_for_data(len_image_sensor_type, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        ' Returns the third space-separated field. A reply with four fields, like the sample,
        ' yields "256". Two fields or fewer show a message box, and the result is then Nothing.
        Return Process_output_string2(temp, "Get Image sensor type")

    End Function

    Public Function get_integration_time(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_integration_time

    End Function

    Public Function get_measurement_output_format(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_measurement_output_format

    End Function

    Public Function get_P_factor(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_P_factor

    End Function

    ''' <summary>
    ''' Raw reply returned; the wait length is 4, from the sample "512 ".
    ''' </summary>
    Public Function get_pixel_count(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_pixel_count


        device.hardware_interface.send_data(_cmd_list.get_cmd_pixel_count.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_pixel_count.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)

        device.hardware_interface.wait_for_data(len_pixel_count, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp

    End Function
    ''' <summary>
    ''' The five polyfit getters differ only in their query. Each returns the raw reply after
    ''' waiting with the 13-character sample length, leaving any trailing space or terminator in
    ''' place.
    ''' </summary>
    Public Function get_polyfit_0(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_0

        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_0.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_polyfit_0.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp
    End Function

    Public Function get_polyfit_1(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_1

        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_1.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_polyfit_1.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp
    End Function

    Public Function get_polyfit_2(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_2

        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_2.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_polyfit_2.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp
    End Function

    Public Function get_polyfit_3(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_3

        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_3.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_polyfit_3.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_poly_fit, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp
    End Function

    Public Function get_polyfit_4(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_polyfit_4

        device.hardware_interface.send_data(_cmd_list.get_cmd_polyfit_4.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_polyfit_4.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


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
    ''' Downloads chunks 0 to end_count inclusive, so end_count 2 fetches three chunks. Each is
    ''' requested as "*mmem:data? sc30_&lt;i&gt;", and the chunks are returned concatenated in index
    ''' order.
    ''' </summary>
    Public Function get_SC30_dataset(ByRef device As spectrometer_communication, ByRef end_count As Integer) As String Implements firmware_interface.get_SC30_dataset

        Dim input_str(-1) As String
        ' One slot per chunk, end_count + 1 in all; an end_count of -1 leaves the array empty and
        ' the method returns an empty string.
        ReDim input_str(0 To end_count)

        Dim start_count As Integer = 0
        Dim data_chunk_length As Integer = 4096

        Dim dataset_arr(0 To end_count, data_chunk_length - 1) As Byte

        For i As Integer = start_count To end_count
            temp = ""
            device.hardware_interface.send_data(_cmd_list.get_SC30_dataset.command & i.ToString)
            ' No wait_for_data here: each reply is given a fixed 41020 bit times, about 356 ms at
            ' a data_rate of 115200, plus 10 ms more before reading.
            Threading.Thread.Sleep(41020 / device.hardware_interface.data_rate * 1000)
            Threading.Thread.Sleep(no_of_bits_per_byte)
            temp = device.hardware_interface.receive_data()
            ' Each chunk carries its own "#" length header, which is stripped before storing, so
            ' the joined result holds payload only; a chunk with no reply throws here.
            remove_file_header(temp)
            input_str(i) = temp
        Next

        Dim str As String = ""
        For i As Integer = start_count To end_count
            str &= input_str(i)

        Next


        Return str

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
    ''' Sends the scan delay query and reduces the reply to its first field.
    ''' </summary>
    Public Function get_scan_delay(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_scan_delay


        device.hardware_interface.send_data(_cmd_list.get_cmd_scan_delay.command)
        Threading.Thread.Sleep(_cmd_list.get_cmd_scan_delay.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_scan_delay, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        ' e.g. "1 ms" gives "1"; replies with a trailing space split into three fields and are
        ' rejected with a message box.
        Return Process_output_string(temp, "Get scan delay")

    End Function

    Public Function get_spectrometer_number(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_spectrometer_number

        device.hardware_interface.send_data(_cmd_list.get_spectrometer_serial_number.command)
        Threading.Thread.Sleep(_cmd_list.get_spectrometer_serial_number.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_spectrometer_serial_number, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        ' The reply is passed to six_digits_serial_no before it is returned. The wait length is 9,
        ' from the sample "12345678 ".
        six_digits_serial_no(temp)

        Return temp

    End Function

    Public Function get_TEC_on_off(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_TEC_on_off

    End Function

    Public Function get_temperature_offset(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_temperature_offset

    End Function

    ''' <summary>
    ''' Raw reply returned; the wait length is 2, from the sample "32".
    ''' </summary>
    Public Function get_oversampling(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_oversampling


        device.hardware_interface.send_data(_cmd_list.get_oversampling.command)
        Threading.Thread.Sleep(_cmd_list.get_oversampling.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_oversampling, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp
    End Function

    ''' <summary>
    ''' Raw reply returned; the wait length is 2, from the sample "16".
    ''' </summary>
    Public Function get_pixel_binning(ByRef device As spectrometer_communication) As String Implements firmware_interface.get_pixel_binning


        device.hardware_interface.send_data(_cmd_list.get_pixel_binning.command)
        Threading.Thread.Sleep(_cmd_list.get_pixel_binning.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(len_pixel_binning, device.hardware_interface.data_rate)

        temp = device.hardware_interface.receive_data()

        Return temp
    End Function
    ''' <summary>
    ''' Uploads a comment in two transmissions: a header line with the byte count, then the payload.
    ''' The header is "*mmem:data comment", a carriage return, "#", the number of digits in the
    ''' count, and the count itself. A 1024-character value gives "#41024", the same shape
    ''' remove_file_header strips.
    ''' </summary>
    Public Function set_1KB_comment(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_1KB_comment

        Dim no_of_bytes As String = value.Length.ToString


        ' Assigning the Integer digit count to a String turns it into text, e.g. "1024" gives "4".
        Dim no_of_digits As String = no_of_bytes.Length


        device.hardware_interface.send_file(_cmd_list.set_1KB_comment & vbCr & "#" & no_of_digits & no_of_bytes)
        ' The delay is sized from the full header string including the carriage return, e.g. 18 +
        ' 1 + 6 = 25 characters for a 1024-character value, about 2 ms at 115200.
        Threading.Thread.Sleep((_cmd_list.set_1KB_comment & vbCr & "#" & no_of_digits & no_of_bytes).ToString.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ' The payload is sent only after the header's transmit delay and wait have passed. A
        ' 1024-character payload adds about 89 ms at a data_rate of 115200.
        device.hardware_interface.send_file(value)
        Threading.Thread.Sleep((value.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000))

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)
        ' Fixed 50 ms pause before the reply bytes are read.
        Threading.Thread.Sleep(50)

        temp_by = device.hardware_interface.receive_data_bytes

        ' Any reply byte at all counts as success; unlike the other setters, its value is not
        ' compared with 6.
        If temp_by.Length >= 1 Then
            Dim b As Byte = temp_by(0)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Appends a carriage return after the value. The delay counts the 11-character prefix and the
    ''' value but not the carriage return.
    ''' </summary>
    Public Function set_adc_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_gain


        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_gain & value & vbCr)
        Threading.Thread.Sleep(((_cmd_list.set_cmd_adc_gain.Length + value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        ' check_for_acknowledgement gives True only when exactly one byte, 6, was received. Two or
        ' more bytes give False even when the first one is 6.
        Return check_for_acknowledgement()

    End Function

    Public Function set_adc_offset_voltage(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_offset_voltage


        ' Sent without a carriage return; the delay covers the 11-character prefix plus the value.
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_offset_voltage & value)
        Threading.Thread.Sleep(((value.Length + _cmd_list.set_cmd_adc_offset_voltage.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        ' True only when the first reply byte is 6. Any other first byte falls through to the
        ' final False, and so does an empty reply.
        If temp_by.Length >= 1 Then
            If Not temp_by(0) = 6 Then

            Else
                Return True
            End If

        Else
            Return False
        End If
        Return False

    End Function

    Public Function set_adc_resolution(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_resolution

    End Function

    Public Function set_adc_sleep(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_sleep

    End Function

    Public Function set_adc_voltage_range(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_adc_voltage_range
        ' Same exchange as set_adc_offset_voltage with the "*para:adcv " prefix. The value goes
        ' out without a carriage return.
        device.hardware_interface.send_data(_cmd_list.set_cmd_adc_voltage_range & value)
        Threading.Thread.Sleep(((value.Length + _cmd_list.set_cmd_adc_voltage_range.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)


        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        ' First reply byte 6 gives True; any other byte or no reply gives False.
        If temp_by.Length >= 1 Then
            If Not temp_by(0) = 6 Then

            Else
                Return True
            End If
        Else
            Return False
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
    ''' The value argument is ignored; the level comes from device.high_digital_gain, then
    ''' device.low_digital_gain, so high wins when both are set. When neither is set nothing is
    ''' sent, yet the method still sleeps, waits and reads, and the result depends on whatever bytes
    ''' are pending.
    ''' </summary>
    Public Function set_imagesensor_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_imagesensor_gain

        If device.high_digital_gain Then
            device.hardware_interface.send_data(_cmd_list.set_cmd_imagesensor_gain & "1" & vbCr)
        ElseIf device.low_digital_gain Then
            device.hardware_interface.send_data(_cmd_list.set_cmd_imagesensor_gain & "0" & vbCr)
        End If
        ' The delay assumes the prefix plus one digit; the carriage return is not counted.
        Threading.Thread.Sleep(((_cmd_list.set_cmd_imagesensor_gain.Length + 1) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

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
    ''' Value appended with no carriage return; the polyfit setters for 1 to 4 follow the same
    ''' exchange with their own prefix.
    ''' </summary>
    Public Function set_polyfit_0(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_0


        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_0 & value)
        ' e.g. "*para:fit0 " (11) plus "2.800000e+02" (12) gives 23 characters, about 2 ms at a
        ' data_rate of 115200.
        Threading.Thread.Sleep(((value.Length + _cmd_list.set_cmd_polyfit_0.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            ' A first reply byte of 6 returns True. Another first byte reaches End Function and
            ' returns the Boolean default False; an empty reply returns False explicitly.
            If temp_by(0) = 6 Then
                Return True
            End If

        Else
            Return False
        End If

    End Function

    Public Function set_polyfit_1(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_1


        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_1 & value)
        Threading.Thread.Sleep(((value.Length + _cmd_list.set_cmd_polyfit_1.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If

        Else
            Return False
        End If

    End Function

    Public Function set_polyfit_2(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_polyfit_2


        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_2 & value)
        Threading.Thread.Sleep(((value.Length + _cmd_list.set_cmd_polyfit_2.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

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


        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_3 & value)
        Threading.Thread.Sleep(((value.Length + _cmd_list.set_cmd_polyfit_3.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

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


        device.hardware_interface.send_data(_cmd_list.set_cmd_polyfit_4 & value)
        Threading.Thread.Sleep(((value.Length + _cmd_list.set_cmd_polyfit_4.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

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
    ''' Uploads value as end_count + 1 chunks of 4096 characters, each with its own header in the
    ''' same "#"-digits-count form as set_1KB_comment. Each chunk's acknowledgement is reported
    ''' through spectrometer_properties.inform_sc30_status.
    ''' </summary>
    Public Function set_SC30_dataset(ByVal value As String, ByVal end_count As Integer, ByRef device As spectrometer_communication, ByVal device_type As String) As Boolean Implements firmware_interface.set_SC30_dataset

        Dim data_chunk_length As Integer = 4096

        Dim dataset_arr(-1) As Byte

        Dim input_str(-1) As String
        ReDim input_str(0 To end_count)

        For i As Integer = 0 To end_count
            ' Chunk i covers characters i × 4096 through i × 4096 + 4095. value must hold at least
            ' (end_count + 1) × 4096 characters or Substring throws, e.g. 8192 for end_count 1;
            ' characters beyond that are not sent.
            input_str(i) = value.Substring(i * data_chunk_length, data_chunk_length)


        Next

        Dim no_of_bytes As String = "", no_of_digits As String = ""

        For i As Integer = 0 To input_str.Length - 1

            ' Every chunk is 4096 characters long, so no_of_bytes is "4096", no_of_digits is "4"
            ' and the header is always "#44096".
            no_of_bytes = input_str(i).Length.ToString


            no_of_digits = no_of_bytes.Length


            ' Header line: prefix, chunk index, carriage return, then the length header. Chunk 3,
            ' for example, sends "*mmem:data sc30_3", a carriage return and "#44096".
            device.hardware_interface.send_file(_cmd_list.set_SC30_dataset & i.ToString & vbCr & "#" & no_of_digits & no_of_bytes)
            Threading.Thread.Sleep(((_cmd_list.set_SC30_dataset & i.ToString & vbCr & "#" & no_of_digits & no_of_bytes).ToString.Length * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)

            device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


            device.hardware_interface.send_file(input_str(i))
            ' A 4096-character chunk takes 4096 × 10 / 115200 × 1000 ≈ 356 ms at a data_rate of
            ' 115200.
            Threading.Thread.Sleep(((input_str(i).Length * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000))

            device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


            ReDim temp_by(-1)
            ' 10 ms pause before the chunk's reply bytes are read.
            Threading.Thread.Sleep(no_of_bits_per_byte)

            temp_by = device.hardware_interface.receive_data_bytes

            ' A first byte of 6 is reported as True and any other first byte as False. With no
            ' reply bytes nothing is reported for that chunk. The loop goes on either way, and the
            ' method returns True whatever was reported.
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

    Public Function set_scan_delay(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_scan_delay


        ' Sent without a carriage return; the delay covers the 11-character prefix plus the value.
        device.hardware_interface.send_data(_cmd_list.set_cmd_scan_delay & value)
        Threading.Thread.Sleep(((value.Length + _cmd_list.set_cmd_scan_delay.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)


        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)

        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        ' First reply byte 6 returns True; another byte reaches End Function and returns False, as
        ' does an empty reply.
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If

        Else
            Return False
        End If


    End Function

    Public Function set_spectrometer_number(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_spectrometer_number


        ' Appends a carriage return. For a value of "12345678" the delay counts the 12-character
        ' prefix plus 8, that is 20 characters, without the carriage return.
        device.hardware_interface.send_data(_cmd_list.set_spectrometer_serial_number & value & vbCr)
        Threading.Thread.Sleep(((_cmd_list.set_spectrometer_serial_number.Length + value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)


        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        ' First byte 6 gives True; any other first byte or no reply gives False.
        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If

        Else
            Return False
        End If

    End Function

    Public Function set_TEC_on_off(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_TEC_on_off

    End Function

    Public Function set_temperature_offset(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_temperature_offset

    End Function
    Public Function set_oversampling(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_oversampling

        ' Value followed by a carriage return. The acknowledge rule is the same as for the polyfit
        ' setters: True only for a first byte of 6.
        device.hardware_interface.send_data(_cmd_list.set_oversampling & value & vbCr)
        Threading.Thread.Sleep(((_cmd_list.set_oversampling.Length + value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)


        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        If temp_by.Length >= 1 Then
            If temp_by(0) = 6 Then
                Return True
            End If

        Else
            Return False
        End If

    End Function
    Public Function set_pixel_binning(ByVal value As String, ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.set_pixel_binning


        ' Value followed by a carriage return; True only when the first reply byte is 6.
        device.hardware_interface.send_data(_cmd_list.set_pixel_binning & value & vbCr)
        Threading.Thread.Sleep(((_cmd_list.set_pixel_binning.Length + value.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate) * 1000)


        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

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
    ''' Reads one temperature reply into value and returns whether anything usable arrived. It does
    ''' not call wait_for_data.
    ''' </summary>
    Public Function temperature_measurement(ByRef device As spectrometer_communication, ByRef value As String) As Boolean Implements firmware_interface.temperature_measurement


        device.hardware_interface.send_data(_cmd_list.meas_temperature.command)
        Threading.Thread.Sleep(_cmd_list.meas_temperature.command.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        ' Apart from the transmit delay, a fixed 20 ms is all the time the reply gets before it is
        ' read.
        Threading.Thread.Sleep(20)

        temp = device.hardware_interface.receive_data()

        ' The last three characters are dropped, e.g. an 8-character reply keeps its first 5. A
        ' 3-character reply yields an empty string with True. A 2-character reply makes the
        ' Substring length -1, which throws.
        If (temp.Length > 1) Then
            value = temp.Substring(0, temp.Length - 3)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sends "*meas:light &lt;integration_time&gt; &lt;average_scan&gt; 1", then reads and decodes
    ''' the pixel values into device.light_output_from_spectrometer.
    ''' </summary>
    Public Sub light_measurement(ByRef device As spectrometer_communication) Implements firmware_interface.light_measurement

        Dim temp_cmd As String = _cmd_list.measure_light & device.integration_time.ToString & " " & device.average_scan.ToString & " " & output_format

        device.hardware_interface.send_data(temp_cmd)
        start_time = Now()
        ' Blocks for integration_time × average_scan milliseconds, e.g. 100 and 10 block one
        ' second, before the command's transmit time is added.
        Threading.Thread.Sleep(device.integration_time * device.average_scan)

        ' Must run before wait_for_data, because it sets _expected_data to pixels × 2 + 4, e.g.
        ' 516 bytes for 256 pixels.
        calculate_expected_measurement_data((device.general_properties._pixel_per_line))
        Threading.Thread.Sleep(temp_cmd.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)

        ' The wait hint here is that computed byte count, not a sample length.
        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes


        ' This sizes the array to _pixel_per_line, but the ReDim Preserve in the loop resizes it
        ' to exactly the number of pairs decoded. If fewer than 6 bytes arrive, the loop never
        ' runs and the array keeps _pixel_per_line zeros.
        ReDim device.light_output_from_spectrometer(device.general_properties._pixel_per_line - 1)

        Dim index As Integer = 0
        ' The first four bytes are skipped, and each pair (i - 1, i) is read low byte first, so
        ' bytes 4 and 5 give pixel 0 as byte4 + byte5 × 256. A 516-byte reply runs i from 5 to 515
        ' and yields 256 values; a trailing odd byte is ignored. Multiplying a Byte by the Integer
        ' 256 widens to Integer, so the product cannot overflow a byte.
        For i As Integer = 5 To temp_by.Length - 1 Step 2
            ReDim Preserve device.light_output_from_spectrometer(index)
            device.light_output_from_spectrometer(index) = temp_by(i - 1) + (temp_by(i)) * 256

            index += 1
        Next

    End Sub

    ''' <summary>
    ''' Variant for two outputs. outputno 1 sends integratTimeBlue as the integration time and fills
    ''' light_output_from_spectrometer; any other outputno sends device.integration_time and fills
    ''' light_output_from_spectrometer2. The pre-read sleep uses device.integration_time ×
    ''' average_scan in both cases.
    ''' </summary>
    Public Sub light_measurement12(ByRef device As spectrometer_communication, ByVal outputno As Integer, ByVal integratTimeBlue As Single) Implements firmware_interface.light_measurement12

        Dim temp_cmd As String = ""
        If (outputno = 1) Then
            temp_cmd = _cmd_list.measure_light & integratTimeBlue.ToString & " " & device.average_scan.ToString & " " & output_format
        Else
            temp_cmd = _cmd_list.measure_light & device.integration_time.ToString & " " & device.average_scan.ToString & " " & output_format
        End If


        device.hardware_interface.send_data(temp_cmd)
        start_time = Now()
        Threading.Thread.Sleep(device.integration_time * device.average_scan)

        calculate_expected_measurement_data((device.general_properties._pixel_per_line))
        Threading.Thread.Sleep(temp_cmd.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)

        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)


        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes

        ' The target array is chosen here, before decoding. The loop tests outputno again on every
        ' pair and grows and fills that same array.
        If (outputno = 1) Then
            ReDim device.light_output_from_spectrometer(device.general_properties._pixel_per_line - 1)
        Else
            ReDim device.light_output_from_spectrometer2(device.general_properties._pixel_per_line - 1)
        End If


        Dim index As Integer = 0
        For i As Integer = 5 To temp_by.Length - 1 Step 2

            If (outputno = 1) Then
                ReDim Preserve device.light_output_from_spectrometer(index)
                device.light_output_from_spectrometer(index) = temp_by(i - 1) + (temp_by(i)) * 256
            Else
                ReDim Preserve device.light_output_from_spectrometer2(index)
                device.light_output_from_spectrometer2(index) = temp_by(i - 1) + (temp_by(i)) * 256
            End If

            index += 1
        Next

    End Sub

    ''' <summary>
    ''' Same exchange and decoding as light_measurement, using the "*meas:dark " prefix and writing
    ''' device.dark_output_from_spectrometer.
    ''' </summary>
    Public Sub dark_measurement(ByRef device As spectrometer_communication) Implements firmware_interface.dark_measurement

        Dim temp_cmd As String = _cmd_list.measure_dark & device.integration_time.ToString & " " & device.average_scan.ToString & " " & output_format

        device.hardware_interface.send_data(temp_cmd)
        start_time = Now()
        Threading.Thread.Sleep(device.integration_time * device.average_scan)


        calculate_expected_measurement_data((device.general_properties._pixel_per_line))
        Threading.Thread.Sleep(temp_cmd.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)

        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)

        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes


        ReDim device.dark_output_from_spectrometer(device.general_properties._pixel_per_line - 1)

        Dim index As Integer = 0
        ' Decoding as in light_measurement: bytes 4 and 5 form the first value, low byte first,
        ' and the array ends up one entry per decoded pair.
        For i As Integer = 5 To temp_by.Length - 1 Step 2
            ReDim Preserve device.dark_output_from_spectrometer(index)
            device.dark_output_from_spectrometer(index) = temp_by(i - 1) + (temp_by(i)) * 256

            index += 1
        Next
    End Sub

    ''' <summary>
    ''' Dark counterpart of light_measurement12. outputno 1 sends integratTimeBlue and fills
    ''' dark_output_from_spectrometer; any other value sends device.integration_time and fills
    ''' dark_output_from_spectrometer2.
    ''' </summary>
    Public Sub dark_measurement12(ByRef device As spectrometer_communication, ByVal outputno As Integer, ByVal integratTimeBlue As Single) Implements firmware_interface.dark_measurement12

        Dim temp_cmd As String = ""
        If (outputno = 1) Then
            temp_cmd = _cmd_list.measure_dark & integratTimeBlue.ToString & " " & device.average_scan.ToString & " " & output_format
        Else
            temp_cmd = _cmd_list.measure_dark & device.integration_time.ToString & " " & device.average_scan.ToString & " " & output_format
        End If

        device.hardware_interface.send_data(temp_cmd)
        start_time = Now()
        Threading.Thread.Sleep(device.integration_time * device.average_scan)


        calculate_expected_measurement_data((device.general_properties._pixel_per_line))
        Threading.Thread.Sleep(temp_cmd.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)

        device.hardware_interface.wait_for_data(_expected_data, device.hardware_interface.data_rate)

        ReDim temp_by(-1)

        temp_by = device.hardware_interface.receive_data_bytes


        If (outputno = 1) Then
            ReDim device.dark_output_from_spectrometer(device.general_properties._pixel_per_line - 1)
        Else
            ReDim device.dark_output_from_spectrometer2(device.general_properties._pixel_per_line - 1)
        End If

        Dim index As Integer = 0
        For i As Integer = 5 To temp_by.Length - 1 Step 2
            If (outputno = 1) Then
                ReDim Preserve device.dark_output_from_spectrometer(index)
                device.dark_output_from_spectrometer(index) = temp_by(i - 1) + (temp_by(i)) * 256
            Else
                ReDim Preserve device.dark_output_from_spectrometer2(index)
                device.dark_output_from_spectrometer2(index) = temp_by(i - 1) + (temp_by(i)) * 256
            End If

            index += 1
        Next
    End Sub

    Public Sub firmware_reset(ByRef device As spectrometer_communication) Implements firmware_interface.firmware_reset



    End Sub

    ''' <summary>
    ''' Sends "*para:save" with no argument. True only for a first reply byte of 6; any other first
    ''' byte returns the default False, and no reply returns False.
    ''' </summary>
    Public Function save_parameters(ByRef device As spectrometer_communication) As Boolean Implements firmware_interface.save_parameters


        device.hardware_interface.send_data(_cmd_list.save_permament)
        Threading.Thread.Sleep((_cmd_list.save_permament.Length) * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)


        device.hardware_interface.wait_for_data(receive_data_length, device.hardware_interface.data_rate)


        ReDim temp_by(-1)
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
    ''' Two bytes per pixel plus 2 plus 2: 256 pixels give 512 + 4 = 516 bytes, and zero pixels
    ''' still expect 4.
    ''' </summary>
    Private Sub calculate_expected_measurement_data(ByVal no_of_pixels As Integer)

        _expected_data = no_of_pixels * 2 + 2 ''end + and begin =

        _expected_data += 2 ''read the end number

    End Sub

    ''' <summary>
    ''' Reads the shared temp_by, so it has to be called right after the setter's
    ''' receive_data_bytes. Exactly one byte equal to 6 gives True; a different single byte, an
    ''' empty reply or a longer reply leave the Boolean default False.
    ''' </summary>
    Private Function check_for_acknowledgement() As Boolean
        If temp_by.Length = 1 Then
            If temp_by(0) = 6 Then
                check_for_acknowledgement = True
            Else
                check_for_acknowledgement = False

            End If
        End If

    End Function

    ''' <summary>
    ''' Strips a "#&lt;n&gt;&lt;count&gt;" header, where the second character n is the number of
    ''' count digits. For "#41024..." n is 4, so the cut point is 4 + 2 = 6 and the text from index
    ''' 6 on is kept. Empty input, a non-digit second character or a string shorter than the cut
    ''' point throw.
    ''' </summary>
    Private Sub remove_file_header(ByRef comment_data As String)


        Dim a As Integer = Convert.ToInt32(comment_data.Substring(1, 1))
        a += 2
        comment_data = comment_data.Substring(a, comment_data.Length - a)
    End Sub

    ''' <summary>
    ''' Parses a comment block by finding each key with IndexOf and copying a fixed number of
    ''' characters after it. It fills the string group with the raw slices and the typed group with
    ''' filtered, parsed values. It then saves the block as &lt;serial&gt;_comment.txt in My
    ''' Documents\SPECview when that file does not exist.
    ''' </summary>
    Sub process_comment_line(ByRef comment_data As String, ByRef comment_line_par_group As string_struct_spectrometer_comment, ByRef comment_line_formatted_par_group As struct_spectrometer_comment) Implements firmware_interface.process_comment_line

        ' A block without SYSTEM is replaced by the UV/VIS default after a modal message box. The
        ' default contains SYSTEM, so the recursion stops after one level.
        If Not comment_data.Contains("SYSTEM") Then
            MsgBox("Device memory is collapsed. For reliable operation please contact us at info@vendor.example", MsgBoxStyle.SystemModal Or MsgBoxStyle.MsgBoxHelp, "Memory collapsed -> Module: Firmware_commands")
            process_comment_line(default_uv_vis_comment_line, comment_line_par_group, comment_line_formatted_par_group)
            Exit Sub
        End If

        Dim device_serial_no As String = ""
        If comment_data.Contains("UV/VIS") Then
            ' IndexOf finds the two underscores before the serial; +2 skips them and 8 characters
            ' are taken, so "ROW:0__67000000;" yields "67000000". Blocks without UV/VIS are
            ' searched for "__24" instead. A missing marker makes IndexOf return -1, and the slice
            ' then starts at index 1.
            device_serial_no = comment_data.Substring(comment_data.IndexOf("__67") + 2, 8)
        Else
            device_serial_no = comment_data.Substring(comment_data.IndexOf("__24") + 2, 8)
        End If

        ' Each offset equals its key length ("Sectio:" is 7, "NumberOfSubpixels:" is 18), and the
        ' slice lengths assume two-character values, so a value of another width is cut short or
        ' picks up padding.
        Dim section As String = comment_data.Substring(comment_data.IndexOf("Sectio:") + 7, 2)
        Dim no_sub_pixels As String = comment_data.Substring(comment_data.IndexOf("NumberOfSubpixels:") + 18, 2)
        Dim minimum_wavlength As String = ""
        Dim maxmum_wavlength As String = ""
        If comment_data.Contains("UV/VIS") Then
            ' UV/VIS wavelengths take 3 and 4 characters ("350" and "1050"); other blocks take 4
            ' and 4 ("1100" and "1700"). IndexOf returns the first "minWavelength:", so the plain
            ' key must come before "SC30minWavelength:", which contains it.
            minimum_wavlength = comment_data.Substring(comment_data.IndexOf("minWavelength:") + 14, 3)
            maxmum_wavlength = comment_data.Substring(comment_data.IndexOf("maxWavelength:") + 14, 4)
        Else
            minimum_wavlength = comment_data.Substring(comment_data.IndexOf("minWavelength:") + 14, 4)
            maxmum_wavlength = comment_data.Substring(comment_data.IndexOf("maxWavelength:") + 14, 4)
        End If

        Dim f_sc30_factor_old As String = ""
        Dim f_sc30_convergence As String = ""
        Dim i_sc30_fuss As String = ""
        Dim i_sc30_minimum_wavelength As String = ""
        Dim i_sc30_maximum_wavelength As String = ""
        Dim f_sc30_factor As String = ""
        Dim i_sc30_column_width As String = ""
        Dim i_sc30_row_width As String = ""


        ' Five characters are taken and cut at the first underscore: "0.08_" becomes "0.08" and
        ' "0.5__" becomes "0.5".
        f_sc30_factor_old = comment_data.Substring(comment_data.IndexOf("SC30_Staerke:") + 13, 5)
        f_sc30_factor_old = f_sc30_factor_old.Split("_")(0)
        f_sc30_convergence = comment_data.Substring(comment_data.IndexOf("SC30_Konvergenz:") + 16, 3)
        ' Three characters cut at an underscore, so "3__" becomes "3".
        i_sc30_fuss = comment_data.Substring(comment_data.IndexOf("SC30_Fuss:") + 10, 3)
        i_sc30_fuss = i_sc30_fuss.Split("_")(0)
        If comment_data.Contains("UV/VIS") Then
            i_sc30_minimum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30minWavelength:") + 18, 3)
            i_sc30_maximum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30maxWavelength:") + 18, 4)
        Else
            i_sc30_minimum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30minWavelength:") + 18, 4)
            ' The non-UV/VIS minimum is taken as 4 characters and cut at an underscore, so "909_"
            ' becomes "909".
            i_sc30_minimum_wavelength = i_sc30_minimum_wavelength.Split("_")(0)
            i_sc30_maximum_wavelength = comment_data.Substring(comment_data.IndexOf("SC30maxWavelength:") + 18, 4)
        End If


        ' "Factor:" first occurs near the start of the block, so "Factor:0.65" gives "0.65". COL
        ' and ROW take one character each, e.g. "COL:5" gives "5".
        f_sc30_factor = comment_data.Substring(comment_data.IndexOf("Factor:") + 7, 4)
        i_sc30_column_width = comment_data.Substring(comment_data.IndexOf("COL:") + 4, 1)
        i_sc30_row_width = comment_data.Substring(comment_data.IndexOf("ROW:") + 4, 1)
        Dim spectrometer_type As String = ""
        spectrometer_type = comment_data.Substring(comment_data.IndexOf("SpectrometerType:") + 17, 1)

        ' -1 marks a defective-pixel slot that is not set; only blocks containing NIR overwrite
        ' these slots.
        Dim defective_pixel(4) As Integer
        defective_pixel(0) = -1
        defective_pixel(1) = -1
        defective_pixel(2) = -1
        defective_pixel(3) = -1
        defective_pixel(4) = -1
        If comment_data.Contains("NIR") Then
            ' Takes 30 characters after "DEFPIXEL:" and splits them on semicolons.
            ' "0;0;0;0;0;****..." gives five zeros and a trailing run of asterisks, which fails
            ' TryParse and becomes -1. Substring throws when fewer than 30 characters follow the
            ' key.
            Dim defective_pixel_substring As String = comment_data.Substring(comment_data.IndexOf("DEFPIXEL:") + 9, 30)
            Dim defective_pixel_array() As String = defective_pixel_substring.Split(";")

            For i As Integer = 0 To defective_pixel_array.Length - 1
                ReDim Preserve defective_pixel(i)
                ' TryParse already writes the parsed value; the Else branch assigns the same
                ' number again from the string.
                If Not Integer.TryParse(defective_pixel_array(i), defective_pixel(i)) Then
                    defective_pixel(i) = -1
                Else
                    defective_pixel(i) = defective_pixel_array(i)
                End If

            Next
        End If


        ' The string group receives the raw slices before check_format runs, so it keeps
        ' characters such as underscores that the typed group never sees.
        comment_line_par_group.device_serial_no = device_serial_no
        comment_line_par_group.section = section
        comment_line_par_group.no_sub_pixels = no_sub_pixels
        comment_line_par_group.minimum_wavlength = minimum_wavlength
        comment_line_par_group.maxmum_wavlength = maxmum_wavlength
        comment_line_par_group.f_sc30_factor_old = f_sc30_factor_old
        comment_line_par_group.f_sc30_convergence = f_sc30_convergence
        comment_line_par_group.i_sc30_fuss = i_sc30_fuss
        comment_line_par_group.i_sc30_minimum_wavelength = i_sc30_minimum_wavelength
        comment_line_par_group.i_sc30_maximum_wavelength = i_sc30_maximum_wavelength
        comment_line_par_group.f_sc30_factor = f_sc30_factor
        comment_line_par_group.i_sc30_column_width = i_sc30_column_width
        comment_line_par_group.i_sc30_row_width = i_sc30_row_width
        comment_line_par_group.spectrometer_type = spectrometer_type


        ' Defective-pixel fields are assigned only for NIR blocks; otherwise both groups keep
        ' whatever values the caller passed in.
        If comment_data.Contains("NIR") Then

            comment_line_par_group.defective_pixel_no1 = defective_pixel(0)
            comment_line_par_group.defective_pixel_no2 = defective_pixel(1)
            comment_line_par_group.defective_pixel_no3 = defective_pixel(2)
            comment_line_par_group.defective_pixel_no4 = defective_pixel(3)
            comment_line_par_group.defective_pixel_no5 = defective_pixel(4)

        End If

        ' check_format filters its argument in place through ByRef, so only the parsed group below
        ' receives the digit-and-period versions of the wavelengths.
        check_format(minimum_wavlength)
        check_format(maxmum_wavlength)
        check_format(i_sc30_minimum_wavelength)
        check_format(i_sc30_maximum_wavelength)

        comment_line_formatted_par_group.device_serial_no = device_serial_no
        ' Integer.TryParse uses the current culture and leaves 0 in the target when parsing fails,
        ' e.g. for an empty section slice.
        Integer.TryParse(section, comment_line_formatted_par_group.section)
        Integer.TryParse(no_sub_pixels, comment_line_formatted_par_group.no_sub_pixels)
        Integer.TryParse(minimum_wavlength, comment_line_formatted_par_group.minimum_wavlength)
        Integer.TryParse(maxmum_wavlength, comment_line_formatted_par_group.maxmum_wavlength)
        ' Single values are parsed with en-US rules and only AllowDecimalPoint, so "0.65" reads as
        ' 0.65 whatever the machine's culture. Signs, exponents and surrounding spaces make the
        ' parse fail, which stores 0.
        Single.TryParse(f_sc30_factor_old, System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_factor_old)
        Single.TryParse(f_sc30_convergence, System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_convergence)
        Single.TryParse(i_sc30_fuss, System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_fuss)
        Single.TryParse(i_sc30_minimum_wavelength, System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_minimum_wavelength)
        Single.TryParse(i_sc30_maximum_wavelength, System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.i_sc30_maximum_wavelength)
        Single.TryParse(f_sc30_factor, System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CreateSpecificCulture("en-US"), comment_line_formatted_par_group.f_sc30_factor)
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
        ' Cache path My Documents\SPECview\<serial>_comment.txt. An existing file is never
        ' overwritten, and StreamWriter throws if the SPECview folder does not exist.
        Dim filename As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\SPECview\" & device_serial_no.ToString & "_comment.txt"
        If Not System.IO.File.Exists(filename) Then
            Dim outputStreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(filename, False)
            outputStreamWriter.Write(comment_data)
            outputStreamWriter.Close()
        End If
        filename = Nothing
        device_serial_no = Nothing
        section = Nothing
        no_sub_pixels = Nothing
        minimum_wavlength = Nothing
        maxmum_wavlength = Nothing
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
    ''' Keeps only ASCII digits (48 to 57) and the period (46), in their original order. "350_"
    ''' becomes "350" and "1.5x" becomes "1.5"; a string with none of them becomes empty. Non-ASCII
    ''' characters are encoded as "?" (63) and are therefore dropped too.
    ''' </summary>
    Private Sub check_format(ByRef str As String)
        Dim str_char() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(str)
        Dim str_joint(-1) As Byte
        Dim index As Integer = 0
        For i As Integer = 0 To str_char.Length - 1
            If str_char(i) >= 48 And str_char(i) <= 57 Then
                ReDim Preserve str_joint(index)
                str_joint(index) = str_char(i)
                index += 1
            ElseIf str_char(i) = 46 Then                '' "." add another point
                ReDim Preserve str_joint(index)
                str_joint(index) = str_char(i)
                index += 1
            End If
        Next

        str = ""
        str = System.Text.ASCIIEncoding.ASCII.GetString(str_joint)
    End Sub

    ''' <summary>
    ''' Asks the device for its file catalogue and reports whether the reply mentions a comment. It
    ''' does not call wait_for_data: it sleeps for the command's transmit time, for 74 reply bytes
    ''' (about 6 ms at 115200) and for another 50 ms, then reads whatever has arrived.
    ''' </summary>
    Private Function check_comment_file_exits(ByRef device As spectrometer_communication) As Boolean

        Dim temp_cmd As String = "*mmem:cat?"
        Dim expected_data As Integer = 74

        device.hardware_interface.send_data(temp_cmd)
        Threading.Thread.Sleep(temp_cmd.Length * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)

        Threading.Thread.Sleep(expected_data * no_of_bits_per_byte / device.hardware_interface.data_rate * 1000)
        Threading.Thread.Sleep(50)
        temp = device.hardware_interface.receive_data

        ' String.Contains is ordinal and case-sensitive, so only a lowercase "comment" in the
        ' catalogue reply counts.
        If temp.Contains("comment") Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' No As clause, so the result is Object. The first field, trimmed, is returned only when
    ''' splitting on a space gives exactly two parts. Otherwise a message box titled with
    ''' module_name appears and the result is Nothing.
    ''' </summary>
    Private Function Process_output_string(ByRef value As String, ByRef module_name As String)

        temp_arr = value.Split(delimiter)

        ' The two tests together mean exactly two parts: "4 V" passes and gives "4", while "4 V "
        ' splits into "4", "V" and an empty string and is rejected.
        If temp_arr.Length > 1 And temp_arr.Length = 2 Then
            Process_output_string = temp_arr(0).Trim
        Else
            MsgBox("Incorrect format", MsgBoxStyle.Information, module_name)
        End If

    End Function

    ''' <summary>
    ''' Returns the third field, trimmed, when splitting on a space gives three or more parts. With
    ''' two or fewer it shows the message box and returns Nothing.
    ''' </summary>
    Private Function Process_output_string2(ByRef value As String, ByRef module_name As String)

        temp_arr = value.Split(delimiter)

        If temp_arr.Length > 2 Then
            Process_output_string2 = temp_arr(2).Trim
        ElseIf temp_arr.Length <= 2 Then
            MsgBox("Incorrect format", MsgBoxStyle.Information, module_name)
        End If

    End Function

    ''' <summary>
    ''' Fixed at 256 pixels, independent of the op_pixel_count sample.
    ''' </summary>
    Public ReadOnly Property default_pixel_count() As Integer Implements firmware_interface.default_pixel_count
        Get
            Return 256
        End Get
    End Property

    ''' <summary>
    ''' Returns const_max_average_scans, which is 500.
    ''' </summary>
    Public ReadOnly Property default_scan_delay() As Integer Implements firmware_interface.default_scan_delay
        Get
            Return const_max_average_scans
        End Get
    End Property

    ''' <summary>
    ''' Exposes the command table the constructor filled.
    ''' </summary>
    Public ReadOnly Property commands_list() As command_list_group Implements firmware_interface.commands_list
        Get
            Return _cmd_list
        End Get
    End Property
End Class
