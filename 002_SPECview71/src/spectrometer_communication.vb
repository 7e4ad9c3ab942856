' Holds the state of one spectrometer session: the hardware and firmware interface objects, the
' comment-line and general-parameter records, and many Double arrays. Each array stores one
' spectrum (light, dark, reference, raw sample, transmission, absorbance, irradiance) or an x-axis
' at one stage, such as restructured, spline, SG, SC30 or SC30T. Nearly every member is a plain
' property over a private field, so other code fills and reads the buffers and the class does no
' processing on them. The one piece of logic runs when general_properties is assigned: the record
' is stored, then sync_measurement_parameters derives the digital-gain flags and analog gain from
' it and resets average_scan to 1. An average_scan value a caller wants must therefore be set
' after general_properties, or it will be overwritten.
#Region "Imports"

Imports System
Imports System.IO.Ports
Imports System.IO.File
Imports System.Math
Imports Microsoft.VisualBasic


#End Region

''' <summary>
''' Apart from LEDs_switched_ct, no field here has an initialiser. Until a caller assigns them,
''' array and object fields are Nothing and numeric and Boolean fields are 0 and False, so a reader
''' of any buffer property should expect Nothing before that stage has been stored.
''' </summary>
Public Class spectrometer_communication
    ''' <summary>
    ''' Both interface references are only stored and handed back through the hardware_interface and
    ''' firmware_interface properties. No member shown here calls anything on them, so whichever
    ''' object a caller assigns is the one every other reader of this instance sees.
    ''' </summary>
    Private _hardware_interface As hardware_interface
    Private _firmware_interface As firmware_interface
    ''' <summary>
    ''' The string form of the comment line is kept in a separate field from the
    ''' struct_spectrometer_comment form below. Nothing in this class converts one into the other,
    ''' so the two match only if the caller assigns both.
    ''' </summary>
    Private _string_comment_line_properties As string_struct_spectrometer_comment

    ''' <summary>
    ''' Starts at 0 and is changed only through SwitchLEDcounter; no method in this class increments
    ''' it.
    ''' </summary>
    Private LEDs_switched_ct As Int32 = 0

    Private _format_converted_comment_line_properties As struct_spectrometer_comment
    ''' <summary>
    ''' Unlike every other field, assigning this one through its property also rewrites analog_gain
    ''' and average_scan, and possibly the digital-gain flags, via sync_measurement_parameters.
    ''' </summary>
    Private _general_properties As struct_general_parameters

    ''' <summary>
    ''' Each buffer field holds an array reference, and the properties store and return that same
    ''' reference. A caller that changes elements of an array it got or set here changes the buffer
    ''' this instance holds, and arrays of different stages are never checked for equal length.
    ''' </summary>
    Private _x_axis_pixel_buffer() As Double
    Private _x_axis_pixel_buffer_restructured() As Double
    Private _x_axis_pixel_buffer_filtered() As Double
    Private _x_axis_pixel_buffer_with_spline() As Double
    Private _x_axis_pixel_buffer_with_SG() As Double
    Private _x_axis_wavelength_SC30Tbuffer() As Double
    Private _x_axis_wavelength_buffer() As Double
    Private _x_axis_wavelength_buffer_with_SG() As Double
    Private _x_axis_wavelength_buffer_with_SG_SC30T() As Double
    Private _x_axis_wavelength_buffer_filtered() As Double
    Private _x_axis_wavelength_buffer_with_spline() As Double
    ''' <summary>
    ''' Like the x-axis buffers, these two arrays are stored and returned untouched; no code here
    ''' relates their lengths or values to the x-axis arrays.
    ''' </summary>
    Private _irradiance_wavelength_buffer() As Double
    Private _irradiance_calibration_buffer() As Double

    ''' <summary>
    ''' The numbered 2 variants (light, dark, reference, transmission, absorbance) are independent
    ''' fields with their own properties, not views of the unnumbered ones, so filling one leaves
    ''' the other unchanged.
    ''' </summary>
    Private _light_output_from_spectrometer() As Double
    Private _light_output_from_spectrometer2() As Double
    Private _dark_output_from_spectrometer() As Double
    Private _dark_output_from_spectrometer2() As Double
    Private _dark_output_from_spectrometer_restructured() As Double
    Private _dark_output_from_spectrometer_restructured2() As Double
    Private _dark_output_with_spline() As Double
    Private _dark_output_with_SC30() As Double
    Private _dark_output_with_SC30T() As Double
    Private _dark_output_with_SG() As Double
    Private _reference_output_from_spectrometer() As Double
    Private _reference_output_from_spectrometer2() As Double
    Private _reference_output_from_spectrometer_restructured() As Double
    Private _reference_output_from_spectrometer_restructured2() As Double
    Private _reference_output_with_spline() As Double
    Private _reference_output_with_SC30() As Double
    Private _reference_output_with_SC30T() As Double
    Private _reference_output_with_SG() As Double
    Private _reference_output_with_SG_SC30T() As Double
    Private _irradiance_output_from_spectrometer() As Double
    Private _irradiance_output_from_spectrometer_restructured() As Double
    Private _irradiance_output_with_spline() As Double
    Private _irradiance_output_with_SC30() As Double
    Private _irradiance_output_with_SC30T() As Double
    Private _irradiance_output_with_SG() As Double
    Private _irradiance_output_with_SG_SC30T() As Double
    Private _rawsample_output_from_spectrometer() As Double 'acq_3
    Private _rawsample_output_from_spectrometer_restructured() As Double
    Private _rawsample_output_with_spline() As Double
    Private _rawsample_output_with_SG() As Double
    Private _rawsample_output_with_SC30() As Double
    Private _rawsample_output_with_SC30T() As Double
    Private _rawsample_output_with_SG_SC30T() As Double
    Private _transmission_output_from_spectrometer() As Double 'acq_3
    Private _transmission_output_from_spectrometer2() As Double
    Private _transmission_output_from_spectrometer_restructured() As Double
    Private _transmission_output_from_spectrometer_restructured2() As Double
    Private _transmission_output_with_spline() As Double
    Private _transmission_output_with_SG() As Double
    Private _transmission_output_with_SG_SC30T() As Double
    Private _transmission_output_with_SC30() As Double
    Private _transmission_output_with_SC30T() As Double
    Private _absorbance_output_from_spectrometer() As Double 'acq_3
    Private _absorbance_output_from_spectrometer2() As Double 'acq_3
    Private _absorbance_output_from_spectrometer_restructured() As Double
    Private _absorbance_output_from_spectrometer_restructured2() As Double
    Private _absorbance_output_with_spline() As Double
    Private _absorbance_output_with_SG() As Double
    Private _absorbance_output_with_SC30() As Double
    Private _absorbance_output_with_SC30T() As Double
    Private _absorbance_output_with_SG_SC30T() As Double

    ''' <summary>
    ''' Two-dimensional array whose bounds are whatever the assigning code gives it; the
    ''' SC30_dataset property exchanges the same reference, so its contents are shared with the
    ''' caller.
    ''' </summary>
    Private _SC30_dataset(,) As Double

    ''' <summary>
    ''' Arrays named for plotting, one per quantity; like the other buffers they are plain stored
    ''' references with no length or content checks.
    ''' </summary>
    Private _y_axis_plot_temp() As Double
    Private _y_axis_plot_temp_sample_raw() As Double
    Private _y_axis_plot_temp_transmission() As Double
    Private _y_axis_plot_temp_absorbance() As Double

    

#Region "sub class"

    ''' <summary>
    ''' These gain fields can be set directly through their properties, but a later assignment of
    ''' general_properties overwrites analog_gain. It also overwrites both digital flags when the
    ''' sensor gain text contains Low or High.
    ''' </summary>
    Private _low_digital_gain As Boolean
    Private _high_digital_gain As Boolean
    Private _analog_gain As Single 'changed from Boolean to Single
    ''' <summary>
    ''' Stored as Integer while the integration_time property is typed Single, so fractions are lost
    ''' on each write; the setter shows how the value is rounded.
    ''' </summary>
    Private _integration_time As Integer
    Private _average_scan As Integer
    ''' <summary>
    ''' Two Doubles bounding the valid pixel range; nothing here checks that the minimum is not
    ''' above the maximum, or that either lies inside any buffer's index range.
    ''' </summary>
    Private _minimum_valid_pixel As Double
    Private _maximum_valid_pixel As Double
    Private _x_axis_change_possible As Boolean

    ''' <summary>
    ''' Exposes the LED switch count for other code to read and change; the setter accepts any
    ''' Int32, including negatives, without checks.
    ''' </summary>
    Public Property SwitchLEDcounter() As Int32
        Get
            Return LEDs_switched_ct
        End Get
        Set(ByVal value As Int32)
            LEDs_switched_ct = value
        End Set
    End Property


#Region "property"
#Region "Gain Variables"
    ''' <summary>
    ''' Returns and stores the array reference itself, not a copy, and every Double() property in
    ''' this class follows the same pattern. Assigning Nothing here clears the buffer for all
    ''' readers.
    ''' </summary>
    Public Property x_axis_pixel_buffer() As Double()
        Get
            Return Me._x_axis_pixel_buffer
        End Get
        Set(ByVal value As Double())
            Me._x_axis_pixel_buffer = value
        End Set
    End Property
    Public Property x_axis_pixel_buffer_restructured() As Double()
        Get
            Return Me._x_axis_pixel_buffer_restructured
        End Get
        Set(ByVal value As Double())
            Me._x_axis_pixel_buffer_restructured = value
        End Set
    End Property
    Public Property x_axis_pixel_buffer_with_spline() As Double()
        Get
            Return Me._x_axis_pixel_buffer_with_spline
        End Get
        Set(ByVal value As Double())
            Me._x_axis_pixel_buffer_with_spline = value
        End Set
    End Property
    Public Property x_axis_pixel_buffer_filtered() As Double()
        Get
            Return Me._x_axis_pixel_buffer_filtered
        End Get
        Set(ByVal value As Double())
            Me._x_axis_pixel_buffer_filtered = value
        End Set
    End Property
    Public Property x_axis_pixel_buffer_with_SG() As Double()
        Get
            Return Me._x_axis_pixel_buffer_with_SG
        End Get
        Set(ByVal value As Double())
            Me._x_axis_pixel_buffer_with_SG = value
        End Set
    End Property
    ''' <summary>
    ''' The wavelength axis and its SG, SG_SC30T, SC30T, filtered and spline variants are separate
    ''' arrays. Nothing here keeps an x-axis stage the same length as the spectrum stage of the same
    ''' name.
    ''' </summary>
    Public Property x_axis_wavelength_buffer() As Double()
        Get
            Return Me._x_axis_wavelength_buffer
        End Get
        Set(ByVal value As Double())
            Me._x_axis_wavelength_buffer = value
        End Set
    End Property
    ''' <summary>
    ''' Property and field names differ in word order here: x_axis_wavelengthSC30T_buffer reads and
    ''' writes _x_axis_wavelength_SC30Tbuffer.
    ''' </summary>
    Public Property x_axis_wavelengthSC30T_buffer() As Double()
        Get
            Return Me._x_axis_wavelength_SC30Tbuffer
        End Get
        Set(ByVal value As Double())
            Me._x_axis_wavelength_SC30Tbuffer = value
        End Set
    End Property
    Public Property x_axis_wavelength_buffer_with_SG_SC30T() As Double()
        Get
            Return Me._x_axis_wavelength_buffer_with_SG_SC30T
        End Get
        Set(ByVal value As Double())
            Me._x_axis_wavelength_buffer_with_SG_SC30T = value
        End Set
    End Property
    Public Property x_axis_wavelength_buffer_with_SG() As Double()
        Get
            Return Me._x_axis_wavelength_buffer_with_SG
        End Get
        Set(ByVal value As Double())
            Me._x_axis_wavelength_buffer_with_SG = value
        End Set
    End Property
    Public Property x_axis_wavelength_buffer_filtered() As Double()
        Get
            Return Me._x_axis_wavelength_buffer_filtered
        End Get
        Set(ByVal value As Double())
            Me._x_axis_wavelength_buffer_filtered = value
        End Set
    End Property
    Public Property x_axis_wavelength_buffer_with_spline() As Double()
        Get
            Return Me._x_axis_wavelength_buffer_with_spline
        End Get
        Set(ByVal value As Double())
            Me._x_axis_wavelength_buffer_with_spline = value
        End Set
    End Property
    Public Property irradiance_wavelength_buffer() As Double()
        Get
            Return Me._irradiance_wavelength_buffer
        End Get
        Set(ByVal value As Double())
            Me._irradiance_wavelength_buffer = value
        End Set
    End Property
    Public Property irradiance_calibration_buffer() As Double()
        Get
            Return Me._irradiance_calibration_buffer
        End Get
        Set(ByVal value As Double())
            Me._irradiance_calibration_buffer = value
        End Set
    End Property
    ''' <summary>
    ''' The bound is a Double, so code that uses it as an array index has to convert it to an
    ''' integer itself; this property passes the value through unchanged.
    ''' </summary>
    Public Property minimum_valid_pixel() As Double
        Get
            Return Me._minimum_valid_pixel
        End Get
        Set(ByVal value As Double)
            Me._minimum_valid_pixel = value
        End Set
    End Property
    Public Property maximum_valid_pixel() As Double
        Get
            Return Me._maximum_valid_pixel
        End Get
        Set(ByVal value As Double)
            Me._maximum_valid_pixel = value
        End Set
    End Property
#End Region
#Region "Spectrum raw output with SPECview Firmware"
    ''' <summary>
    ''' Light spectra occupy two independent slots with no processed stages of their own in this
    ''' class.
    ''' </summary>
    Public Property light_output_from_spectrometer() As Double()
        Get
            Return Me._light_output_from_spectrometer
        End Get
        Set(ByVal value As Double())
            Me._light_output_from_spectrometer = value
        End Set
    End Property
    Public Property light_output_from_spectrometer2() As Double()
        Get
            Return Me._light_output_from_spectrometer2
        End Get
        Set(ByVal value As Double())
            Me._light_output_from_spectrometer2 = value
        End Set
    End Property
    ''' <summary>
    ''' Dark spectra are kept per stage, each in its own field: raw (and 2), restructured (and 2),
    ''' SC30, SC30T and spline. Storing one stage never updates another, so a caller that replaces
    ''' the raw array has to store fresh derived arrays too, or readers get the old ones.
    ''' </summary>
    Public Property dark_output_from_spectrometer() As Double()
        Get
            Return Me._dark_output_from_spectrometer
        End Get
        Set(ByVal value As Double())
            Me._dark_output_from_spectrometer = value
        End Set
    End Property
    Public Property dark_output_from_spectrometer2() As Double()
        Get
            Return Me._dark_output_from_spectrometer2
        End Get
        Set(ByVal value As Double())
            Me._dark_output_from_spectrometer2 = value
        End Set
    End Property
    Public Property dark_output_from_spectrometer_restructured() As Double()
        Get
            Return Me._dark_output_from_spectrometer_restructured
        End Get
        Set(ByVal value As Double())
            Me._dark_output_from_spectrometer_restructured = value
        End Set
    End Property
    Public Property dark_output_from_spectrometer_restructured2() As Double()
        Get
            Return Me._dark_output_from_spectrometer_restructured2
        End Get
        Set(ByVal value As Double())
            Me._dark_output_from_spectrometer_restructured2 = value
        End Set
    End Property
    Public Property dark_output_with_SC30() As Double()
        Get
            Return Me._dark_output_with_SC30
        End Get
        Set(ByVal value As Double())
            Me._dark_output_with_SC30 = value
        End Set
    End Property
    Public Property dark_output_with_SC30T() As Double()
        Get
            Return Me._dark_output_with_SC30T
        End Get
        Set(ByVal value As Double())
            Me._dark_output_with_SC30T = value
        End Set
    End Property
    Public Property dark_output_with_spline() As Double()
        Get
            Return Me._dark_output_with_spline
        End Get
        Set(ByVal value As Double())
            Me._dark_output_with_spline = value
        End Set
    End Property
    ''' <summary>
    ''' The reference group adds SG and SG_SC30T stages beyond the dark group's set; as with dark,
    ''' each stage is stored independently.
    ''' </summary>
    Public Property reference_output_from_spectrometer() As Double()
        Get
            Return Me._reference_output_from_spectrometer
        End Get
        Set(ByVal value As Double())
            Me._reference_output_from_spectrometer = value
        End Set
    End Property


    Public Property reference_output_from_spectrometer2() As Double()
        Get
            Return Me._reference_output_from_spectrometer2
        End Get
        Set(ByVal value As Double())
            Me._reference_output_from_spectrometer2 = value
        End Set
    End Property
    Public Property reference_output_from_spectrometer_restructured() As Double()
        Get
            Return Me._reference_output_from_spectrometer_restructured
        End Get
        Set(ByVal value As Double())
            Me._reference_output_from_spectrometer_restructured = value
        End Set
    End Property
    Public Property reference_output_from_spectrometer_restructured2() As Double()
        Get
            Return Me._reference_output_from_spectrometer_restructured2
        End Get
        Set(ByVal value As Double())
            Me._reference_output_from_spectrometer_restructured2 = value
        End Set
    End Property
    Public Property reference_output_with_SC30() As Double()
        Get
            Return Me._reference_output_with_SC30
        End Get
        Set(ByVal value As Double())
            Me._reference_output_with_SC30 = value
        End Set
    End Property
    Public Property reference_output_with_SC30T() As Double()
        Get
            Return Me._reference_output_with_SC30T
        End Get
        Set(ByVal value As Double())
            Me._reference_output_with_SC30T = value
        End Set
    End Property
    Public Property reference_output_with_SG_SC30T() As Double()
        Get
            Return Me._reference_output_with_SG_SC30T
        End Get
        Set(ByVal value As Double())
            Me._reference_output_with_SG_SC30T = value
        End Set
    End Property
    Public Property reference_output_with_SG() As Double()
        Get
            Return Me._reference_output_with_SG
        End Get
        Set(ByVal value As Double())
            Me._reference_output_with_SG = value
        End Set
    End Property
    Public Property reference_output_with_spline() As Double()
        Get
            Return Me._reference_output_with_spline
        End Get
        Set(ByVal value As Double())
            Me._reference_output_with_spline = value
        End Set
    End Property

    ''' <summary>
    ''' Raw sample spectra have a single from_spectrometer slot with no numbered twin, plus
    ''' restructured, SC30, SC30T, SG_SC30T, SG and spline stages.
    ''' </summary>
    Public Property rawsample_output_from_spectrometer() As Double()
        Get
            Return Me._rawsample_output_from_spectrometer
        End Get
        Set(ByVal value As Double())
            Me._rawsample_output_from_spectrometer = value
        End Set
    End Property
    Public Property rawsample_output_from_spectrometer_restructured() As Double()
        Get
            Return Me._rawsample_output_from_spectrometer_restructured
        End Get
        Set(ByVal value As Double())
            Me._rawsample_output_from_spectrometer_restructured = value
        End Set
    End Property
    Public Property rawsample_output_with_SC30() As Double()
        Get
            Return Me._rawsample_output_with_SC30
        End Get
        Set(ByVal value As Double())
            Me._rawsample_output_with_SC30 = value
        End Set
    End Property
    Public Property rawsample_output_with_SC30T() As Double()
        Get
            Return Me._rawsample_output_with_SC30T
        End Get
        Set(ByVal value As Double())
            Me._rawsample_output_with_SC30T = value
        End Set
    End Property
    Public Property rawsample_output_with_SG_SC30T() As Double()
        Get
            Return Me._rawsample_output_with_SG_SC30T
        End Get
        Set(ByVal value As Double())
            Me._rawsample_output_with_SG_SC30T = value
        End Set
    End Property
    Public Property rawsample_output_with_SG() As Double()
        Get
            Return Me._rawsample_output_with_SG
        End Get
        Set(ByVal value As Double())
            Me._rawsample_output_with_SG = value
        End Set
    End Property
    Public Property rawsample_output_with_spline() As Double()
        Get
            Return Me._rawsample_output_with_spline
        End Get
        Set(ByVal value As Double())
            Me._rawsample_output_with_spline = value
        End Set
    End Property
#End Region
#Region "Transmission and Absorbance"
    ''' <summary>
    ''' Transmission values are stored exactly as assigned, with no calculation in this class;
    ''' whatever array a caller assigns is what every reader gets.
    ''' </summary>
    Public Property transmission_output_from_spectrometer() As Double()
        Get
            Return Me._transmission_output_from_spectrometer
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_from_spectrometer = value
        End Set
    End Property


    Public Property transmission_output_from_spectrometer2() As Double()
        Get
            Return Me._transmission_output_from_spectrometer2
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_from_spectrometer2 = value
        End Set
    End Property
    Public Property transmission_output_from_spectrometer_restructured() As Double()
        Get
            Return Me._transmission_output_from_spectrometer_restructured
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_from_spectrometer_restructured = value
        End Set
    End Property
    Public Property transmission_output_from_spectrometer_restructured2() As Double()
        Get
            Return Me._transmission_output_from_spectrometer_restructured2
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_from_spectrometer_restructured2 = value
        End Set
    End Property
    Public Property transmission_output_with_SC30() As Double()
        Get
            Return Me._transmission_output_with_SC30
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_with_SC30 = value
        End Set
    End Property
    Public Property transmission_output_with_SC30T() As Double()
        Get
            Return Me._transmission_output_with_SC30T
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_with_SC30T = value
        End Set
    End Property
    Public Property transmission_output_with_spline() As Double()
        Get
            Return Me._transmission_output_with_spline
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_with_spline = value
        End Set
    End Property
    Public Property transmission_output_with_SG() As Double()
        Get
            Return Me._transmission_output_with_SG
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_with_SG = value
        End Set
    End Property
    Public Property transmission_output_with_SG_SC30T() As Double()
        Get
            Return Me._transmission_output_with_SG_SC30T
        End Get
        Set(ByVal value As Double())
            Me._transmission_output_with_SG_SC30T = value
        End Set
    End Property



    ''' <summary>
    ''' Absorbance arrays mirror the transmission group stage for stage, including the numbered 2
    ''' variants, and are likewise only stored and returned.
    ''' </summary>
    Public Property absorbance_output_from_spectrometer() As Double()
        Get
            Return Me._absorbance_output_from_spectrometer
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_from_spectrometer = value
        End Set
    End Property

    Public Property absorbance_output_from_spectrometer2() As Double()
        Get
            Return Me._absorbance_output_from_spectrometer2
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_from_spectrometer2 = value
        End Set
    End Property
    Public Property absorbance_output_from_spectrometer_restructured() As Double()
        Get
            Return Me._absorbance_output_from_spectrometer_restructured
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_from_spectrometer_restructured = value
        End Set
    End Property
    Public Property absorbance_output_from_spectrometer_restructured2() As Double()
        Get
            Return Me._absorbance_output_from_spectrometer_restructured2
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_from_spectrometer_restructured2 = value
        End Set
    End Property
    Public Property absorbance_output_with_SC30() As Double()
        Get
            Return Me._absorbance_output_with_SC30
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_with_SC30 = value
        End Set
    End Property
    Public Property absorbance_output_with_SC30T() As Double()
        Get
            Return Me._absorbance_output_with_SC30T
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_with_SC30T = value
        End Set
    End Property
    Public Property absorbance_output_with_spline() As Double()
        Get
            Return Me._absorbance_output_with_spline
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_with_spline = value
        End Set
    End Property
    Public Property absorbance_output_with_SG() As Double()
        Get
            Return Me._absorbance_output_with_SG
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_with_SG = value
        End Set
    End Property
    Public Property absorbance_output_with_SG_SC30T() As Double()
        Get
            Return Me._absorbance_output_with_SG_SC30T
        End Get
        Set(ByVal value As Double())
            Me._absorbance_output_with_SG_SC30T = value
        End Set
    End Property


#End Region
    ''' <summary>
    ''' Irradiance stages have no numbered twins; the group sits outside the Transmission and
    ''' Absorbance region but follows the same store-and-return pattern.
    ''' </summary>
    Public Property irradiance_output_from_spectrometer() As Double()
        Get
            Return Me._irradiance_output_from_spectrometer
        End Get
        Set(ByVal value As Double())
            Me._irradiance_output_from_spectrometer = value
        End Set
    End Property
    Public Property irradiance_output_from_spectrometer_restructured() As Double()
        Get
            Return Me._irradiance_output_from_spectrometer_restructured
        End Get
        Set(ByVal value As Double())
            Me._irradiance_output_from_spectrometer_restructured = value
        End Set
    End Property
    Public Property irradiance_output_with_SC30() As Double()
        Get
            Return Me._irradiance_output_with_SC30
        End Get
        Set(ByVal value As Double())
            Me._irradiance_output_with_SC30 = value
        End Set
    End Property
    Public Property irradiance_output_with_SC30T() As Double()
        Get
            Return Me._irradiance_output_with_SC30T
        End Get
        Set(ByVal value As Double())
            Me._irradiance_output_with_SC30T = value
        End Set
    End Property
    Public Property irradiance_output_with_spline() As Double()
        Get
            Return Me._irradiance_output_with_spline
        End Get
        Set(ByVal value As Double())
            Me._irradiance_output_with_spline = value
        End Set
    End Property
    Public Property irradiance_output_with_SG() As Double()
        Get
            Return Me._irradiance_output_with_SG
        End Get
        Set(ByVal value As Double())
            Me._irradiance_output_with_SG = value
        End Set
    End Property
    Public Property irradiance_output_with_SG_SC30T() As Double()
        Get
            Return Me._irradiance_output_with_SG_SC30T
        End Get
        Set(ByVal value As Double())
            Me._irradiance_output_with_SG_SC30T = value
        End Set
    End Property

    ''' <summary>
    ''' Each plot buffer is replaced wholesale by assignment; assigning a shorter or longer array
    ''' changes the length readers see, with no resizing logic here.
    ''' </summary>
    Public Property y_axis_plot_temp() As Double()
        Get
            Return Me._y_axis_plot_temp
        End Get
        Set(ByVal value As Double())
            Me._y_axis_plot_temp = value
        End Set
    End Property
    Public Property y_axis_plot_temp_sample_raw() As Double()
        Get
            Return Me._y_axis_plot_temp_sample_raw
        End Get
        Set(ByVal value As Double())
            Me._y_axis_plot_temp_sample_raw = value
        End Set
    End Property
    Public Property y_axis_plot_temp_transmission() As Double()
        Get
            Return Me._y_axis_plot_temp_transmission
        End Get
        Set(ByVal value As Double())
            Me._y_axis_plot_temp_transmission = value
        End Set
    End Property
    Public Property y_axis_plot_temp_absorbance() As Double()
        Get
            Return Me._y_axis_plot_temp_absorbance
        End Get
        Set(ByVal value As Double())
            Me._y_axis_plot_temp_absorbance = value
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Replacing the hardware_interface object here does not notify or reset anything else in this
    ''' class; existing buffers and gain values stay as they were.
    ''' </summary>
    Public Property hardware_interface() As hardware_interface
        Get
            Return Me._hardware_interface
        End Get
        Set(ByVal value As hardware_interface)
            Me._hardware_interface = value
        End Set
    End Property

    ''' <summary>
    ''' The firmware interface is likewise only held, and Nothing is accepted as a value.
    ''' </summary>
    Public Property firmware_interface() As firmware_interface
        Get
            Return Me._firmware_interface
        End Get
        Set(ByVal value As firmware_interface)
            Me._firmware_interface = value
        End Set
    End Property


#Region "property"
    Public Property string_comment_line_properties() As string_struct_spectrometer_comment
        Get
            Return Me._string_comment_line_properties
        End Get
        Set(ByVal value As string_struct_spectrometer_comment)
            Me._string_comment_line_properties = value
        End Set
    End Property

    Public Property format_converted_comment_line_properties() As struct_spectrometer_comment
        Get
            Return Me._format_converted_comment_line_properties
        End Get
        Set(ByVal value As struct_spectrometer_comment)
            Me._format_converted_comment_line_properties = value
        End Set
    End Property

    ''' <summary>
    ''' Only assigning a whole record runs sync_measurement_parameters. Changing a member of the
    ''' record in place does not, so the derived gains and average_scan keep their old values until
    ''' the next full assignment.
    ''' </summary>
    Public Property general_properties() As struct_general_parameters
        Get
            Return Me._general_properties
        End Get
        Set(ByVal value As struct_general_parameters)
            ' The field is written before syncing because sync_measurement_parameters reads the
            ' new record back through both the property and the field. Reversing these two lines
            ' would derive the gains from the previous record.
            Me._general_properties = value
            ' Runs on every assignment, even when the new record equals the old one, so
            ' average_scan is reset to 1 each time.
            sync_measurement_parameters()
        End Set
    End Property

    ''' <summary>
    ''' The 2-D dataset is exchanged by reference; Nothing is accepted and returned as is.
    ''' </summary>
    Public Property SC30_dataset() As Double(,)
        Get
            Return Me._SC30_dataset
        End Get
        Set(ByVal value As Double(,))
            Me._SC30_dataset = value
        End Set
    End Property
#End Region

#Region "add properties here"

    ''' <summary>
    ''' Typed Single while the backing field is Integer: a write narrows the value to Integer and a
    ''' read widens it back, so only whole values survive a round trip.
    ''' </summary>
    Public Property integration_time() As Single
        Get
            Return Me._integration_time
        End Get
        Set(ByVal value As Single)
            ' The implicit Single-to-Integer conversion rounds to the nearest whole number, with
            ' halves going to the even neighbour: 12.4 becomes 12, 12.5 becomes 12, 13.5 becomes
            ' 14. A value beyond the Integer range raises an OverflowException.
            Me._integration_time = value  'millisecond
        End Set

    End Property

    ''' <summary>
    ''' Accepts any Int32, including 0 or negative values, without checks.
    ''' </summary>
    Public Property average_scan() As Int32
        Get
            Return Me._average_scan
        End Get
        Set(ByVal value As Int32)
            Me._average_scan = value
        End Set
    End Property
    ''' <summary>
    ''' low_digital_gain and high_digital_gain are independent Booleans, so setting one does not
    ''' clear the other and both can be True when set directly. When sync_measurement_parameters
    ''' changes them, it always leaves them opposite.
    ''' </summary>
    Public Property low_digital_gain() As Boolean
        Get
            Return Me._low_digital_gain
        End Get
        Set(ByVal value As Boolean)
            Me._low_digital_gain = value
        End Set
    End Property
    Public Property high_digital_gain() As Boolean
        Get
            Return Me._high_digital_gain
        End Get
        Set(ByVal value As Boolean)
            Me._high_digital_gain = value
        End Set
    End Property
    ''' <summary>
    ''' Takes the record's _adc_gain on each sync; a value set directly is kept only until the next
    ''' general_properties assignment.
    ''' </summary>
    Public Property analog_gain() As Single
        Get
            Return Me._analog_gain
        End Get
        Set(ByVal value As Single)
            Me._analog_gain = value
        End Set
    End Property
    ''' <summary>
    ''' A plain flag with no logic attached here; nothing in this class reads it to block changes to
    ''' the x-axis buffers.
    ''' </summary>
    Public Property x_axis_change_possible() As Boolean
        Get
            Return Me._x_axis_change_possible
        End Get
        Set(ByVal value As Boolean)
            Me._x_axis_change_possible = value
        End Set
    End Property
#End Region

    '#####################################################   
    'sync special case of measurement parameters such as gain count to a value which can be changed from user
    Private Sub sync_measurement_parameters()
        ' Low is tested first, so a gain text containing both Low and High selects low gain.
        ' String.Contains is case-sensitive, so texts such as low or HIGH match neither branch and
        ' leave both flags as they were. A gain text of Nothing makes Contains throw a
        ' NullReferenceException, which reaches the caller after the record has already been
        ' stored.
        If general_properties._image_sensor_pda_gain.Contains("Low") Then
            Me.high_digital_gain = False
            Me.low_digital_gain = True
        ElseIf Me._general_properties._image_sensor_pda_gain.Contains("High") Then
            Me.high_digital_gain = True
            Me.low_digital_gain = False
        End If
        ' Copied on every sync whatever the gain text contained, so after a sync analog_gain
        ' always equals the record's _adc_gain.
        Me.analog_gain = Me.general_properties._adc_gain
        ' Because this runs from the general_properties setter, the reset also happens when the
        ' record is reassigned mid-session: after average_scan has been set to 10, assigning a new
        ' record brings it back to 1.
        Me.average_scan = 1    'just set average scan to 1 only
    End Sub

End Class
