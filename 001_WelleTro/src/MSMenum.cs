using System;

namespace WelleTro
{
    /// <summary>
    /// Enumeration of codes returned in SPEC_Measure and other Native Methods
    /// </summary>
    public enum CodeSPECcon
    {
        /// <summary>
        /// All went well
        /// </summary>
        EXIT_SUCCESS = 0,
        /// <summary>
        /// A problem was encountered
        /// </summary>
        EXIT_FAIL = -1,
        /// <summary>
        /// Not enough memory
        /// </summary>
        MEMORY_ERROR = -2,
        /// <summary>
        /// Values 10 to 17 select modes and are passed to the device; negative values are error
        /// codes and 0 is success.
        /// </summary>
        AUTO_MODE = 10,
        GET_MODE = 11,
        SET_MODE = 12,
        AXIS_IN_PIXELS = 13,
        AXIS_IN_WAVELENGTH = 14,
        /// <summary>
        /// Measure dexter type. Dark means the measurement is done without the illumination lamp.
        /// </summary>
        MEASURE_DARK = 15,
        /// <summary>
        /// Measure dexter type. Light means the measurement is done with the illumination lamp and should be used with reference or sample.
        /// </summary>
        MEASURE_LIGHT = 16,
        /// <summary>
        /// Measure dexter type. Reference means the measurement is done with the illumination lamp light reflected on a reference surface 
        /// </summary>
        MEASURE_REFERENCE = 17,
        /// <summary>
        /// Failed the disconnect function. Unable to disconnect electronic from COM port
        /// </summary>
        FAILED_TO_INSTANTIATE = -200,
        /// <summary>
        /// Port is already open by either LabSPEC or another dll like this one
        /// </summary>
        FAILURE_OPENING_PORT = -300,
        /// <summary>
        /// Unknown Command code
        /// </summary>
        UNIDENTIFIED_ACTION = -301,
        /// <summary>
        /// Serial number of the spectrometer was wrong or cannot be read.
        /// </summary>
        INVALID_SERIAL_NUMBER = -302,
        /// <summary>
        /// Total pixels is greater the 2068 for a SDCM8, 1028 for a SDCM4, or 548 for an InfraMSM
        /// </summary>
        INVALID_TOTAL_PIXELS = -303,
        /// <summary>
        /// Controlset file not found
        /// </summary>
        CONTROLSET_FILE_NOT_FOUND = -400,
        /// <summary>
        /// Pseudoname not found or cannot be read
        /// </summary>
        ILLEGAL_CONTROLSET = -401,
        /// <summary>
        /// Command in controlset file is wrong or unidentified
        /// </summary>
        INVALID_COMMAND = -402,
        /// <summary>
        /// Argument out of range
        /// </summary>
        ARGUMENT_OUT_OF_RANGE = -403,
        /// <summary>
        /// Integration time out of range
        /// </summary>
        ILLEGAL_INTEGRATION_TIME = -501,
        /// <summary>
        /// Averages not between 0 and 65535
        /// </summary>
        ILLEGAL_AVERAGES = -502,
        /// <summary>
        /// Number of packets transferred does not match what the electronic expected
        /// </summary>
        MEASUREMENT_DATA_INCOMPLETE = -503,
        /// <summary>
        /// Length of data is not 2048 for SDCM8, 1024 for SDCM4 or 512 for InfraMSM.
        /// </summary>
        INVALID_ARRAY_SIZE = -504,
        /// <summary>
        /// Packet size is greater than the number of bytes read or the packets being received are not reliable. Check cable or driver installation.
        /// </summary>
        DATA_PACKET_INCOMPLETE = -505
    }
    /// <summary>
    /// Enum Command code/pseudoname pairs from control set
    /// </summary>
    public enum CommandSetID
    {
        /// <summary>
        /// Values follow declaration order from 0, matching the mode list of SPEC_Execute, so
        /// reordering or inserting members changes the codes sent. The combo box lists them in this
        /// order too.
        /// </summary>
        IdentifyElectronic,
        FirmwareVersion,
        SpectrometerSerialNo,
        ElectronicSerialNo,
        TotalPixels,
        ScanDelay,
        Fit0,
        Fit1,
        Fit2,
        Fit3,
        Fit4,
        DigitalGain,
        AnalogGain,
        OverSampling,
        PixelBinning,
        ADcOffset,
        ADcVoltageRange,
        ADcResolution,
        LampSignalPolarity,
        LampSignalEnable,
        TEC_on_off,
        TemperatureReference,
        TemperatureMeasure,
        TemperatureOffset,
        Save,
        Allpara

    }
    /// <summary>
    /// On wich measurement the light falls
    /// </summary>
    public enum MeasurementType
    {
        /// <summary>
        /// none is 0 and is the default until a measurement type is chosen; its ToString value
        /// becomes part of the saved file name.
        /// </summary>
        none, Dark, Light, Reference, Sample
    }
}
