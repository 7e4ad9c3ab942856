''' <summary>
''' Two plain value-type records group spectrometer settings and device data. The first is marked
''' serializable, so the whole set can be saved or passed on through .NET serialization. The second
''' has Friend fields, which only code in the same assembly can reach. Neither type has methods, so
''' callers set and read the fields directly. Because they are structures, each assignment copies
''' the whole record.
''' </summary>
<Serializable()>
Public Structure struct_general_parameters

    Public _pixel_per_line As Integer
    Public _i_time As Integer
    Public _average_scans As Integer

    ''' <summary>
    ''' _fit_0 to _fit_4 are five separate Single fields rather than an array, so any code that
    ''' handles all of them must name each one.
    ''' </summary>
    Public _fit_0 As Single
    Public _fit_1 As Single
    Public _fit_2 As Single
    Public _fit_3 As Single
    Public _fit_4 As Single

    Public _adc_offset As Integer
    ''' <summary>
    ''' The voltage range and power-down feature are held as text, not numbers, so callers must
    ''' parse them before doing any arithmetic.
    ''' </summary>
    Public _adc_voltage_range As String
    Public _adc_resolution As Integer
    Public _adc_power_down_feature As String
    Public _adc_gain As Single

    Public _image_sensor_pda_gain As String
    Public _scan_delay As Integer
    Public _fast_scan_interval As Integer
    Public tec_control_status As String
    Public tec_p_factor As Single
    Public tec_i_factor As Single
    Public tec_nominal_temperature As Single
    Public present_detector_temperature As Single
    Public tec_temperature_offset As Single

    Public _electronic_type_and_version As String
    Public _electronic_serial_number As String
    Public _max_bytes_measurement As Integer
    Public _spectrometer_serial_number As String
End Structure

''' <summary>
''' This structure has no Serializable attribute, unlike the one above, so .NET serializers that
''' require that attribute will reject it.
''' </summary>
Public Structure struct_spectrometer_comment
    Friend device_serial_no As String
    Friend section As Integer
    Friend no_sub_pixels As Integer
    Friend minimum_wavlength As Integer
    Friend maxmum_wavlength As Integer
    Friend f_sc30_factor_old As Single
    Friend f_sc30_convergence As Single
    Friend i_sc30_fuss As Single
    Friend i_sc30_minimum_wavelength As Integer
    Friend i_sc30_maximum_wavelength As Integer
    Friend f_sc30_factor As Single
    Friend i_sc30_column_width As Integer
    Friend i_sc30_row_width As Integer
    Friend spectrometer_type As String
    ''' <summary>
    ''' There are five fixed defective-pixel slots, and holding more would need a new field.
    ''' </summary>
    Friend defective_pixel_no1 As Integer
    Friend defective_pixel_no2 As Integer
    Friend defective_pixel_no3 As Integer
    Friend defective_pixel_no4 As Integer
    Friend defective_pixel_no5 As Integer
End Structure
