using System;
using System.Text;
using System.Runtime.InteropServices;

namespace WelleTro
{
    /// <summary>
    /// Wrapper for functions defined in SPECcon.dll
    /// </summary>
    public static class NativeMethods
    {
        /// <summary>
        /// The import attributes repeat the DLL name as a literal, so changing this constant does
        /// not change which library is loaded.
        /// </summary>
        private const string fileName = "SPECcon.dll";

        /// <summary> 
        /// SPEC_Identify() Connects to trigger the MSM FInetDAQ system and returns the firmware version on the given com port. 
        /// Make sure only one MSM is connected to a com port at a time. Check windows Device Manager to see which ports are in use.
        /// </summary>
        /// <param name="comPort">The COM port to be connected ex. "COM1"</param>
        /// <param name="baud">Baud Rate to be used  usually specified as 115200</param>
        /// <param name="firmware">Variable to hold the firmware version to return</param>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl, BestFitMapping = false, ThrowOnUnmappableChar = true)]
        internal static extern int SPEC_Identify(string comPort, int baud, StringBuilder firmware);

        /// <summary> 
        /// SPEC_Connect() Connects to trigger the MSM FInetDAQ system and returns the firmware version on the given com port. 
        /// Make sure only one MSM is connected to a com port at a time. Check windows Device Manager to see which ports are in use.
        /// </summary>
        /// <param name="comPort">The COM port to be connected ex. "COM1"</param>
        /// <param name="baud">Baud Rate to be used  usually specified as 115200</param>
        /// <param name="fileName">Full Filename and path to the controlset file.</param>
        /// <returns>Windows error codes (0 if successful)</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_Connect(string comPort, int baud, string fileName);

        /// <summary> 
        /// SPEC_Disconnect() Disconnects the MSM FInetDAQ system from the given com port.
        /// </summary>
        /// <param name="comPort">The COM port to be disconnected ex. "COM1"</param>
        /// <returns>Windows error codes (0 if successful)</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_Disconnect(string comPort);

        /// <summary> 
        /// Returns general device information (DEVINFO),including manufacturer,serialnumber,constant parameter or the firmware version.
        /// </summary>
        /// <param name="port_number">COM Port number</param>
        /// <param name="response">Response from the MSM FInetDAQ System Standard response 10 characters</param>
        /// <returns>Windows error codes (0 if successful)</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_Information(string port_number, StringBuilder response);

        /// <summary>
        /// SPEC_Measure  Measurement procedure including sending the SPEC_MEASUREMENT command, reading the incoming data string and parsing and checking the data
        /// </summary>
        /// <param name="port">COM-port, that the FInetDAQ system is connected to</param>
        /// <param name="mode_meas">type of measurement 
        ///         1 = measure DARK
        ///         2 = measure LIGHT
        ///         3 = measure REFERENCE</param>
        /// <param name="mode_x">mode for the x axis (pixel or wavelength 
        ///         1 = pixels
        ///         2 = nm</param>
        /// <param name="time">time measured in ms
        ///  minimum value: 0.024 ms
        ///  maximum value: 500 ms</param>
        /// <param name="avg">integer of the number of averages for each measurement</param>
        /// <param name="x_data">GetTotalPixels measured pixel numbers or wavelengths, depends on x mode</param>
        /// <param name="y_data">GetTotalPixels measured intensity values</param>
        /// <param name="timeout">timeout time in ms</param>
        /// <returns>Result 0 if successfull</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_Measure(String port, int mode_meas, int mode_x, float time, int avg, double[] x_data, double[] y_data, int timeout);

        /// <summary>
        /// Overloaded - SPEC_MeasureDEV.
        /// Measurement procedure including sending the SPEC_MEASUREMENT command, reading the incoming data string and parsing and checking the data
        /// </summary>
        /// <param name="port">COM-port, that the FInetDAQ system is connected to</param>
        /// <param name="mode_meas">type of measurement 
        ///         1 = measure DARK
        ///         2 = measure LIGHT
        ///         3 = measure REFERENCE</param>
        /// <param name="mode_x">mode for the x axis (pixel or wavelength 
        ///         1 = pixels
        ///         2 = nm</param>
        /// <param name="time">time measured in ms
        ///  minimum value: 0.024 ms
        ///  maximum value: 500 ms</param>
        /// <param name="avg">integer of the number of averages for each measurement</param>
        /// <param name="x_data">GetTotalPixels measured pixel numbers or wavelengths, depends on x mode</param>
        /// <param name="y_data">GetTotalPixels measured intensity values</param>
        /// <param name="timeout">timeout time in ms</param>
        /// <returns>Result 0 if successfull</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_MeasureDEV(String port, int mode_meas, int mode_x, float time, int avg, double[] x_data, double[] y_data, int timeout);

        /// <summary> SPEC_Execute
        ///  Execute operates on a single item, the 'pseudoname'. If the instruction is a Query, Execute returns the requested information. Instructions include:
        ///  -macro and are not normally accessible directly via communication interfaces or dialogs
        /// It automatically formats the final command string to comply with the command structure of the instrument, so the user just has to specify the instrument command un-formatted.
        /// </summary>
        /// <param name="port_number">COM-port, that the FInetDAQ system is connected to</param>
        /// <param name="mode">
        /// IdentifyElectronic = 0,
        /// FirmwareVersion = 1,
        /// SpectrometerSerialNo = 2,
        /// ElectronicSerialNo = 3,
        /// TotalPixels = 4,
        /// ScanDelay = 5,
        /// Fit0 = 6,
        /// Fit1 = 7,
        /// Fit2 = 8,
        /// Fit3 = 9,
        /// Fit4 = 10,
        /// DigitalGain = 11,
        /// AnalogGain = 12,
        /// OverSampling = 13,
        /// PixelBinning = 14,
        /// ADcOffset = 15,
        /// ADcVoltageRange = 16,
        /// ADcResolution = 17,
        /// LampSignalPolarity = 18,
        /// LampSignalEnable = 19,
        /// TEC_on_off = 20,
        /// TemperatureReference = 21,
        /// TemperatureMeasure = 22,
        /// TemperatureOffset = 23,
        /// Save = 24,
        /// Allpara = 25</param>
        /// <returns>Result 0 if successfull</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_Execute(String port_number, int mode, String pseudoname, String arg, StringBuilder response);

        /// <summary>
        /// SPEC_Read read string of COM port
        /// </summary>
        /// <param name="port_number"> Port number of MSM</param>
        /// <param name="response"> Response from the MSM FInetDAQ System with this signature: Standard response is 10 characters
        /// 
        /// Standard Responses are 7 characters starting with:
        /// "!"	EXIT_SUCCESS
        /// "*"	EXIT_FAIL
        /// "E"	MEMORY_ERROR
        /// "C"	AUTO_MODE On
        /// "D"	AUTO_MODE Off
        /// "F"	GET_MODE On
        /// "G"	GET_MODE Off
        /// "H"	SET_MODE On
        /// "I"	SET_MODE Off
        /// "J"	AXIS_IN_PIXELS On
        /// "K"	AXIS_IN_PIXELS Off
        /// "L"	AXIS_IN_WAVELENGTH On
        /// "M"	AXIS_IN_WAVELENGTH Off
        /// "N"	MEASURE_DARK On
        /// "O"	MEASURE_DARK Off
        /// "P"	MEASURE_LIGHT On
        /// "Q"	MEASURE_LIGHT Off
        /// 
        /// The response to an SPEC_OPERATION_KEY_MEASURE request:
        /// SPEC_MEASURE_INTEGRATION_TIME_END
        /// SPEC_MEASURE_POST_PROCESSING_BEGIN
        /// SPEC_MEASURE_POST_PROCESSING_END
        /// SPEC_MEASURE_DONE
        /// SPEC_MEASURE_RESULTS
        /// "!+TEC+ELECTRONIC_TEMPERATURE"
        /// "!+TEC+SPECTROMETER_TEMPERATURE"
        /// "!+TEC+TEC1_TEMPERATURE"
        /// "!+TEC+TEC2_TEMPERATURE"
        /// 
        /// "!-40.39"
        /// "!38.39"
        /// "!50.75"
        /// "!0"
        /// 
        /// they respond with the requested data</param>
        /// <returns>Windows error codes (0 if successful)</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_Read(String port_number, StringBuilder response, int read_timeout, int expected_data);

        /// <summary>
        /// Sends data to the MSM FInetDAQ System
        /// These commands write to the electronic, configure it for data transfer, and then send it back to confirm what characters were received. 
        /// Returns number of bytes written.
        /// </summary>
        /// <param name="port_number">COM Port number</param>
        /// <param name="data_to_write">Message to MSM FInetDAQ System to write to the system. No need to include carriage returns if using SPEC_Identify first</param>
        /// <returns>Number of bytes written</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_Write(String port_number, String data_to_write);

        /// <summary>
        /// Read string of COM port until termination character is received
        /// </summary>
        /// <param name="port_number">Port number of MSM</param>
        /// <param name="response">Response from the MSM FInetDAQ System with this signature: Standard response is 10 characters
        /// Standard Responses are 7 characters starting with:
        /// "!"	EXIT_SUCCESS
        /// "*"	EXIT_FAIL
        /// "E"	MEMORY_ERROR
        /// "C"	AUTO_MODE On
        /// "D"	AUTO_MODE Off
        /// "F"	GET_MODE On
        /// "G"	GET_MODE Off
        /// "H"	SET_MODE On
        /// "I"	SET_MODE Off
        /// "J"	AXIS_IN_PIXELS On
        /// "K"	AXIS_IN_PIXELS Off
        /// "L"	AXIS_IN_WAVELENGTH On
        /// "M"	AXIS_IN_WAVELENGTH Off
        /// "N"	MEASURE_DARK On
        /// "O"	MEASURE_DARK Off
        /// "P"	MEASURE_LIGHT On
        /// "Q"	MEASURE_LIGHT Off
        /// The response to an SPEC_OPERATION_KEY_MEASURE request:
        /// SPEC_MEASURE_INTEGRATION_TIME_END
        /// SPEC_MEASURE_POST_PROCESSING_BEGIN
        /// SPEC_MEASURE_POST_PROCESSING_END
        /// SPEC_MEASURE_DONE
        /// SPEC_MEASURE_RESULTS
        /// "!+TEC+ELECTRONIC_TEMPERATURE"
        /// "!+TEC+SPECTROMETER_TEMPERATURE"
        /// "!+TEC+TEC1_TEMPERATURE"
        /// "!+TEC+TEC2_TEMPERATURE"
        /// 
        /// "!-40.39"
        /// "!38.39"
        /// "!50.75"
        /// "!0"
        /// 
        ///  they respond with the requested data </param>
        /// <param name="read_timeout"> read_timeout in ms</param>
        /// <param name="termination">last character to read</param>
        /// <returns>Windows error codes (0 if successful)</returns>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_Read_Termination(String port_number, StringBuilder response, int read_timeout, char termination);
        /// <summary>
        /// Send bytes to port
        /// </summary>
        /// <param name="port_number">Port number of the MSM electronic</param>
        /// <param name="data_to_write">Byte array of commands</param>
        /// <param name="size">number of bytes to write</param>
        [DllImport("SPECcon.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int SPEC_WriteBytes(String port_number, byte[] data_to_write, int size);
    }
}
