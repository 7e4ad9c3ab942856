using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace WelleTro
{
    /// <summary>
    /// Connection to the MSM spectrometers through SPECcon.dll. A port's id is its position in
    /// PortName; Totalpixels and Spectrum are kept in the same order.
    /// </summary>
    public class Spectrometer
    {
        // The baud rates PortManager probes, fastest first.
        private static readonly int[] baudRates = new int[] { 3000000, 921600, 230400, 115200, 38400 };
        // Controlset file (command code/pseudoname pairs) beside the program.
        private static readonly string controlsetFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Controlset.txt");
        private readonly Dictionary<string, int> identifiedBaud = new Dictionary<string, int>();

        public bool IsConnected { get; set; }
        public List<string> PortName { get; set; } = new List<string>();
        public List<string> SerNr { get; set; } = new List<string>();
        public List<int> Totalpixels { get; set; } = new List<int>();
        public List<string[]> Response { get; set; } = new List<string[]>();   // { answer, pseudoname }
        public List<List<double>> Spectrum { get; set; } = new List<List<double>>();

        /// <summary>
        /// Finds the baud rate each port's MSM answers on; true when at least one answered.
        /// </summary>
        public bool Identify(List<string> ports)
        {
            identifiedBaud.Clear();
            foreach (string port in ports)
            {
                foreach (int baud in baudRates)
                {
                    StringBuilder model = new StringBuilder(256);
                    if (NativeMethods.SPEC_Identify(port, baud, model) != (int)CodeSPECcon.EXIT_FAIL &&
                        model.ToString().ToLower().Contains("sdcm"))
                    {
                        identifiedBaud[port] = baud;
                        break;
                    }
                }
            }
            return identifiedBaud.Count > 0;
        }

        /// <summary>
        /// Connects the first identified MSM, appends its port and reads its serial number and
        /// total pixels.
        /// </summary>
        public bool Connect(List<string> ports)
        {
            foreach (string port in ports.Where(p => identifiedBaud.ContainsKey(p)))
            {
                if (NativeMethods.SPEC_Connect(port, identifiedBaud[port], controlsetFile) == (int)CodeSPECcon.EXIT_SUCCESS)
                {
                    PortName.Add(port);
                    IsConnected = true;
                    int id = PortName.Count - 1;
                    SerNr.Add(Query(id, CommandSetID.SpectrometerSerialNo));
                    int pixels;
                    int.TryParse(Query(id, CommandSetID.TotalPixels), out pixels);
                    Totalpixels.Add(pixels);
                    Spectrum.Add(new List<double>());
                    return true;
                }
            }
            return false;
        }

        private string Query(int portIndex, CommandSetID id)  // answer without the leading "!" of success
        {
            return Execute(portIndex, id, CodeSPECcon.GET_MODE, string.Empty) ? Response[Response.Count - 1][0].TrimStart('!').Trim() : "";
        }

        /// <summary>
        /// Disconnects the ports and forgets everything read from them.
        /// </summary>
        public bool Disconnect(List<string> ports)
        {
            bool ok = true;
            foreach (string port in ports)
                ok &= NativeMethods.SPEC_Disconnect(port) == (int)CodeSPECcon.EXIT_SUCCESS;
            PortName.Clear();
            SerNr.Clear();
            Totalpixels.Clear();
            Spectrum.Clear();
            IsConnected = false;
            return ok;
        }

        public int GetPortID(string port)
        {
            return PortName.IndexOf(port);
        }

        /// <summary>
        /// Sends a command (code and pseudoname from the controlset); GET_MODE queries, SET_MODE
        /// sends arg. On success the answer is appended to Response.
        /// </summary>
        public bool Execute(int portIndex, CommandSetID id, CodeSPECcon mode, string arg)
        {
            StringBuilder answer = new StringBuilder(256);
            int result = NativeMethods.SPEC_Execute(PortName[portIndex], (int)id, id.ToString(),
                mode == CodeSPECcon.SET_MODE ? arg : string.Empty, answer);
            if (result != (int)CodeSPECcon.EXIT_SUCCESS)
                return false;
            Response.Add(new string[] { answer.ToString(), id.ToString() });
            return true;
        }

        /// <summary>
        /// Measures Totalpixels[portID] pixels (x axis in pixels) into Spectrum[portID].
        /// MEASURE_DARK/LIGHT/REFERENCE are sent as the documented 1/2/3.
        /// </summary>
        public bool Measure(int portID, CodeSPECcon code, float tint_ms, int averages, int timeout_ms)
        {
            double[] x = new double[Totalpixels[portID]];
            double[] y = new double[Totalpixels[portID]];
            int modeMeas = code - CodeSPECcon.MEASURE_DARK + 1;
            const int modeX = 1; // pixels
            if (NativeMethods.SPEC_Measure(PortName[portID], modeMeas, modeX, tint_ms, averages, x, y, timeout_ms) != (int)CodeSPECcon.EXIT_SUCCESS)
                return false;
            Spectrum[portID] = y.ToList();
            return true;
        }
    }
}
