''' <summary>
''' One command of an electronics: the text sent and the reply length waited for.
''' </summary>
Public Structure command_list_element
    ''' <summary>
    ''' Sent as it stands; in command_list_group only the read entries (get_… and meas_temperature)
    ''' use this structure, so only reads come with a reply length.
    ''' </summary>
    Public command As String
    ''' <summary>
    ''' Lets a read know how long a reply to wait for; the set_ and action entries of
    ''' command_list_group are plain strings and carry no such value.
    ''' </summary>
    Public length As Integer
End Structure

''' <summary>
''' The command table each electronics class (BIM, SDCM2, SDCM3, SDCM4) fills in its constructor.
''' </summary>
Public Structure command_list_group
    ''' <summary>
    ''' Every entry from here to meas_temperature pairs the command text with its reply length;
    ''' because each electronics class fills the same table, callers use the same field name
    ''' whatever electronics is connected.
    ''' </summary>
    Public electronic_serial_no As command_list_element
    Public electronic_type_version As command_list_element
    Public get_1KB_comment As command_list_element
    Public get_D_factor As command_list_element
    Public get_I_factor As command_list_element
    Public get_P_factor As command_list_element
    Public get_SC30_column_width As command_list_element
    Public get_SC30_correction_factor As command_list_element
    Public get_SC30_dataset As command_list_element
    Public get_SC30_end_wavelength As command_list_element
    Public get_SC30_iteration_count As command_list_element
    Public get_SC30_power_function As command_list_element
    Public get_SC30_sampling_width As command_list_element
    Public get_SC30_start_wavelength As command_list_element
    Public get_TEC_on_off As command_list_element
    Public get_cmd_adc_gain As command_list_element
    Public get_cmd_adc_offset_voltage As command_list_element
    Public get_cmd_adc_resolution As command_list_element
    Public get_cmd_adc_sleep As command_list_element
    Public get_cmd_adc_voltage_range As command_list_element
    Public get_cmd_average_scans As command_list_element
    Public get_cmd_fast_scan As command_list_element
    Public get_cmd_imagesensor_gain As command_list_element
    ''' <summary>
    ''' Has no set_ counterpart in this structure, and neither do get_spectrometer_device_number and
    ''' meas_temperature.
    ''' </summary>
    Public get_cmd_imagesensor_type As command_list_element
    Public get_cmd_integration_time As command_list_element
    Public get_cmd_pixel_count As command_list_element
    Public get_cmd_polyfit_0 As command_list_element
    Public get_cmd_polyfit_1 As command_list_element
    Public get_cmd_polyfit_2 As command_list_element
    Public get_cmd_polyfit_3 As command_list_element
    Public get_cmd_polyfit_4 As command_list_element
    Public get_cmd_scan_delay As command_list_element
    Public get_fault_pixels As command_list_element
    Public get_measurement_output_format As command_list_element
    Public get_oversampling As command_list_element
    Public get_pixel_binning As command_list_element
    Public get_reference_temperature As command_list_element
    Public get_spectrometer_device_number As command_list_element
    Public get_spectrometer_serial_number As command_list_element
    Public get_temperature_offset As command_list_element
    Public meas_temperature As command_list_element
    ''' <summary>
    ''' From here on every entry is plain text with no reply length: the writes (set_…) and the
    ''' actions lamppol, measure_dark, measure_light and save_permament.
    ''' </summary>
    Public lamppol As String
    Public measure_dark As String
    Public measure_light As String
    Public save_permament As String
    Public set_1KB_comment As String
    Public set_D_factor As String
    Public set_I_factor As String
    Public set_P_factor As String
    Public set_SC30_column_width As String
    Public set_SC30_correction_factor As String
    Public set_SC30_dataset As String
    Public set_SC30_end_wavelength As String
    Public set_SC30_iteration_count As String
    Public set_SC30_power_function As String
    Public set_SC30_sampling_width As String
    Public set_SC30_start_wavelength As String
    Public set_TEC_on_off As String
    Public set_cmd_adc_gain As String
    Public set_cmd_adc_offset_voltage As String
    Public set_cmd_adc_resolution As String
    Public set_cmd_adc_sleep As String
    Public set_cmd_adc_voltage_range As String
    Public set_cmd_average_scans As String
    Public set_cmd_fast_scan As String
    Public set_cmd_imagesensor_gain As String
    Public set_cmd_integration_time As String
    Public set_cmd_pixel_count As String
    Public set_cmd_polyfit_0 As String
    Public set_cmd_polyfit_1 As String
    Public set_cmd_polyfit_2 As String
    Public set_cmd_polyfit_3 As String
    Public set_cmd_polyfit_4 As String
    Public set_cmd_scan_delay As String
    Public set_fault_pixels As String
    Public set_measurement_output_format As String
    Public set_oversampling As String
    Public set_pixel_binning As String
    Public set_reference_temperature As String
    Public set_spectrometer_serial_number As String
    Public set_temperature_offset As String
End Structure

''' <summary>
''' The comment block's values as read, all text: the twin of struct_spectrometer_comment.
''' </summary>
Public Structure string_struct_spectrometer_comment
    ''' <summary>
    ''' Each field holds the text of one comment-block value before conversion; the fields are
    ''' Friend, so only code in this assembly can fill or read them.
    ''' </summary>
    Friend device_serial_no As String
    Friend section As String
    Friend no_sub_pixels As String
    Friend minimum_wavlength As String
    Friend maxmum_wavlength As String
    Friend f_sc30_factor_old As String
    Friend f_sc30_convergence As String
    Friend i_sc30_fuss As String
    Friend i_sc30_minimum_wavelength As String
    Friend i_sc30_maximum_wavelength As String
    Friend f_sc30_factor As String
    Friend i_sc30_column_width As String
    Friend i_sc30_row_width As String
    Friend spectrometer_type As String
    ''' <summary>
    ''' There are five slots, defective_pixel_no1 to defective_pixel_no5, so at most five defective
    ''' pixels fit in this structure.
    ''' </summary>
    Friend defective_pixel_no1 As String
    Friend defective_pixel_no2 As String
    Friend defective_pixel_no3 As String
    Friend defective_pixel_no4 As String
    Friend defective_pixel_no5 As String
End Structure

''' <summary>
''' Which post-processing of the curve-fitting list is checked (GUI.data_processing_tools_status).
''' </summary>
Public Structure data_processing_tools_status
    ''' <summary>
    ''' There is one flag per post-processing entry; SC30T and SC30 have separate flags, so each
    ''' correction is tracked independently.
    ''' </summary>
    Public bool_Lagrange As Boolean
    Public bool_MOA As Boolean
    Public bool_SavitzkyGolay As Boolean
    Public bool_SC30T As Boolean
    Public bool_SC30 As Boolean
    Public bool_Spline As Boolean
End Structure

''' <summary>
''' None is 0, the default of any Enum field, so a field that was never assigned reads as None;
''' UV_VIS and NIR follow as 1 and 2.
''' </summary>
Public Enum enum_master_spectrometer
    None = 0
    UV_VIS
    NIR
End Enum

''' <summary>
''' The measurement that continuous mode repeats.
''' </summary>
Public Enum Continuous_trigger
    ''' <summary>
    ''' Off takes 0, so a new field of this type means no repeated measurement; the other members
    ''' follow in order as 1 to 6.
    ''' </summary>
    Off
    Dark
    Reference
    RawSample
    Transmission
    Irradiance
    Absorbance
End Enum

''' <summary>
''' The index of Window_list_spectrometers.cmb_connection_mode.
''' </summary>
Public Enum enum_connection_mode
    ''' <summary>
    ''' The values are the combo box indices themselves, so the selected index casts straight to
    ''' this enum; reordering the box's items would change which mode each index means.
    ''' </summary>
    uv_vis_mode = 0
    both_mode = 1
End Enum
