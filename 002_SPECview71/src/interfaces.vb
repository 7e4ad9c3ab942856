''' <summary>
''' What spectrometer_communication calls on every electronics class (BIM, SDCM2, SDCM3, SDCM4):
''' the command table, the parameter getters and setters, the measurements and the comment handling.
''' </summary>
Public Interface firmware_interface
    ''' <summary>
    ''' Read-only, so callers take the command table from the implementing electronics class and
    ''' cannot replace it.
    ''' </summary>
    ReadOnly Property commands_list() As command_list_group
    ''' <summary>
    ''' Read-only, so each implementation fixes these defaults.
    ''' </summary>
    ReadOnly Property default_pixel_count() As Integer
    ReadOnly Property default_scan_delay() As Integer
    ''' <summary>
    ''' Every device parameter is ByRef. For a class type this lets an implementation replace the
    ''' caller's reference, not only change the object.
    ''' </summary>
    Function BASkitrecognized(ByRef device As spectrometer_communication) As Boolean
    Function toggleLamp(ByRef device As spectrometer_communication, setHigh As Boolean) As Boolean
    Function initReset(ByRef device As spectrometer_communication, setHigh As Boolean) As Boolean
    Function doReset(ByRef device As spectrometer_communication) As Boolean
    ''' <summary>
    ''' The getters return text just as the device answers it. backup_poly_fit, for example, writes
    ''' the get_polyfit strings to file unchanged, so any parsing falls to the caller.
    ''' </summary>
    Function get_oversampling(ByRef device As spectrometer_communication) As String
    Function get_pixel_binning(ByRef device As spectrometer_communication) As String
    Function get_1KB_comment_without_formatting(ByRef device As spectrometer_communication) As String
    ''' <summary>
    ''' Returns nothing. The raw and the formatted comment structures come back through ByRef, and
    ''' so does file_location.
    ''' </summary>
    Sub get_1KB_comment(ByRef device As spectrometer_communication, ByRef comment_line_par_group As string_struct_spectrometer_comment, ByRef comment_line_formatted_par_group As struct_spectrometer_comment, ByRef file_location As String)
    Function get_adc_gain(ByRef device As spectrometer_communication) As String
    Function get_adc_offset_voltage(ByRef device As spectrometer_communication) As String
    Function get_adc_resolution(ByRef device As spectrometer_communication) As String
    Function get_adc_sleep(ByRef device As spectrometer_communication) As String
    Function get_adc_type(ByRef device As spectrometer_communication) As String
    Function get_adc_voltage_range(ByRef device As spectrometer_communication) As String
    Function get_average_scans(ByRef device As spectrometer_communication) As String
    Function get_D_factor(ByRef device As spectrometer_communication) As String
    Function get_electronic_serial_number(ByRef device As spectrometer_communication) As String
    Function get_electronic_type(ByRef device As spectrometer_communication) As String
    Function get_fast_scan_interval(ByRef device As spectrometer_communication) As String
    ''' <summary>
    ''' Returns an array, and set_fault_pixels takes a String array back.
    ''' </summary>
    Function get_fault_pixels(ByRef device As spectrometer_communication) As String()
    Function get_firmware_version(ByRef device As spectrometer_communication) As String
    Function get_I_factor(ByRef device As spectrometer_communication) As String
    Function get_imagesensor_gain(ByRef device As spectrometer_communication) As String
    Function get_image_sensor_type(ByRef device As spectrometer_communication) As String
    Function get_integration_time(ByRef device As spectrometer_communication) As String
    Function get_measurement_output_format(ByRef device As spectrometer_communication) As String
    Function get_P_factor(ByRef device As spectrometer_communication) As String
    Function get_pixel_count(ByRef device As spectrometer_communication) As String
    ''' <summary>
    ''' The flash handlers read all five coefficients through these getters for the backup before
    ''' any set_polyfit call changes them.
    ''' </summary>
    Function get_polyfit_0(ByRef device As spectrometer_communication) As String
    Function get_polyfit_1(ByRef device As spectrometer_communication) As String
    Function get_polyfit_2(ByRef device As spectrometer_communication) As String
    Function get_polyfit_3(ByRef device As spectrometer_communication) As String
    Function get_polyfit_4(ByRef device As spectrometer_communication) As String
    Function get_reference_temperature(ByRef device As spectrometer_communication) As String
    Function get_SC30_column_width(ByRef device As spectrometer_communication) As String
    Function get_SC30_correction_factor(ByRef device As spectrometer_communication) As String
    ''' <summary>
    ''' end_count is ByRef, so the call hands back a count besides the returned text.
    ''' </summary>
    Function get_SC30_dataset(ByRef device As spectrometer_communication, ByRef end_count As Integer) As String
    Function get_SC30_end_wavelength(ByRef device As spectrometer_communication) As String
    Function get_SC30_iteration_count(ByRef device As spectrometer_communication) As String
    Function get_SC30_output_length(ByRef device As spectrometer_communication) As String
    Function get_SC30_power_function(ByRef device As spectrometer_communication) As String
    Function get_SC30_sampling_width(ByRef device As spectrometer_communication) As String
    Function get_SC30_start_wavelength(ByRef device As spectrometer_communication) As String
    Function get_scan_delay(ByRef device As spectrometer_communication) As String
    Function get_spectrometer_number(ByRef device As spectrometer_communication) As String
    Function get_TEC_on_off(ByRef device As spectrometer_communication) As String
    Function get_temperature_offset(ByRef device As spectrometer_communication) As String
    ''' <summary>
    ''' Every setter takes its value as text and returns a Boolean. Numbers are formatted by the
    ''' caller; the gain handler uses InvariantCulture so the decimal separator is '.' in any
    ''' locale.
    ''' </summary>
    Function set_oversampling(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_pixel_binning(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_1KB_comment(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    ''' <summary>
    ''' handle_change_of_measurement_parameters calls this right after set_imagesensor_gain, for
    ''' each device whose data_rate is above 0.
    ''' </summary>
    Function set_adc_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_adc_offset_voltage(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_adc_resolution(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_adc_sleep(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    ''' <summary>
    ''' The value is a device code, not a voltage. On SDCM2 and BIM, select_ADC_value_to_write maps
    ''' "2V" to "1" and "4V" to "0"; on SDCM3 and SDCM4 it maps them to "2" and "4". Any other
    ''' combination sends "".
    ''' </summary>
    Function set_adc_voltage_range(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_average_scans(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_D_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_fast_scan_interval(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_fault_pixels(ByVal value() As String, ByRef device As spectrometer_communication) As Boolean
    Function set_I_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    ''' <summary>
    ''' handle_change_of_measurement_parameters passes an empty string as the value.
    ''' </summary>
    Function set_imagesensor_gain(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_integration_time(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_measurement_output_format(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_P_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_pixel_count(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    ''' <summary>
    ''' The flash handlers send coefficients 0 to 4 in that order and call save_parameters only
    ''' after all five.
    ''' </summary>
    Function set_polyfit_0(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_polyfit_1(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_polyfit_2(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_polyfit_3(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_polyfit_4(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_reference_temperature(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_SC30_column_width(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_SC30_correction_factor(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    ''' <summary>
    ''' Takes the whole dataset in one string: fields end with ';', each source line ends with "C;",
    ''' and the text is padded with '*' to (section + 1) blocks. For section 8 on SDCM3 that is 9 *
    ''' 4096 = 36864 characters. The handlers pass the section value as end_count and "uv" or "nir"
    ''' as device_type, the label key inform_sc30_status uses.
    ''' </summary>
    Function set_SC30_dataset(ByVal value As String, ByVal end_count As Integer, ByRef device As spectrometer_communication, ByVal device_type As String) As Boolean
    Function set_SC30_end_wavelength(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_SC30_iteration_count(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_SC30_power_function(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_SC30_sampling_width(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_SC30_start_wavelength(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_scan_delay(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_spectrometer_number(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_TEC_on_off(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    Function set_temperature_offset(ByVal value As String, ByRef device As spectrometer_communication) As Boolean
    ''' <summary>
    ''' The Boolean reports success; the reading itself comes back through value.
    ''' </summary>
    Function temperature_measurement(ByRef device As spectrometer_communication, ByRef value As String) As Boolean
    ''' <summary>
    ''' These measurement calls return nothing, unlike the getters and setters.
    ''' </summary>
    Sub light_measurement(ByRef device As spectrometer_communication)
    Sub light_measurement12(ByRef device As spectrometer_communication, ByVal outputno As Integer, integratTimeBlue As Single)
    Sub dark_measurement(ByRef device As spectrometer_communication)
    Sub dark_measurement12(ByRef device As spectrometer_communication, ByVal outputno As Integer, integratTimeBlue As Single)
    Sub firmware_reset(ByRef device As spectrometer_communication)
    ''' <summary>
    ''' Called once after a group of settings, such as all five polyfit coefficients, not after each
    ''' one.
    ''' </summary>
    Function save_parameters(ByRef device As spectrometer_communication) As Boolean
    ''' <summary>
    ''' Splits comment_data into the raw and formatted comment structures. Because comment_data is
    ''' ByRef, the implementation can also change the caller's string.
    ''' </summary>
    Sub process_comment_line(ByRef comment_data As String, ByRef comment_line_par_group As string_struct_spectrometer_comment, ByRef comment_line_formatted_par_group As struct_spectrometer_comment)
End Interface

''' <summary>
''' The transport a spectrometer is reached through; COM_port is the serial port kind.
''' </summary>
Public Interface hardware_interface
    Property supported_data_rates As Integer()
    Property total_bytes_received As Integer
    ReadOnly Property current_output As String
    ReadOnly Property current_output_byte As Byte()
    ReadOnly Property list_of_devices_found As String()
    ''' <summary>
    ''' handle_change_of_measurement_parameters treats a data_rate above 0 as a connected device and
    ''' sends no gain otherwise.
    ''' </summary>
    Property data_rate As Integer
    Property device_id As String
    Property COM_Pooling_delay As Integer
    Sub find_available_devices()
    ''' <summary>
    ''' Both take the device id explicitly and report success as a Boolean.
    ''' </summary>
    Function open_connection(ByVal device_id As String) As Boolean
    Function close_connection(ByVal device_id As String) As Boolean
    ''' <summary>
    ''' Receives the expected output length together with the data rate.
    ''' </summary>
    Sub wait_for_data(ByVal output_length As Integer, ByVal data_rate As Integer)
    Function receive_data() As String
    Function receive_data_bytes() As Byte()
    ''' <summary>
    ''' send_file takes a String, while send_byte takes a Byte array even though its parameter is
    ''' named file.
    ''' </summary>
    Sub send_data(ByVal command As String)
    Sub send_file(ByVal file As String)
    Sub send_byte(ByVal file As Byte())
    ''' <summary>
    ''' Each of these queries a device by its id and returns what it reads: the rate as an Integer,
    ''' the electronics type and the serial number as text.
    ''' </summary>
    Function sync_data_rate(ByVal device_id As String) As Integer
    Function sync_electronic_type(ByVal device_id As String) As String
    Function get_spectrometer_serial_no(ByVal device_id As String) As String
End Interface
