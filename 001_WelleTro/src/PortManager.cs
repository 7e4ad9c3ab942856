/*
 * Finds serial ports that answer as a spectrometer and keeps a per-instance list of ports already
 * in use. FindFreePorts returns only detected ports that are not in that list. Detection probes
 * each port at several baud rates through the native identify call.
 */
using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Linq;
using System.Threading.Tasks;
using static System.Windows.Application;
using System.Text;
using System.Windows;


namespace WelleTro
{
    public class PortManager
    {
        /// <summary>
        /// Holds the ports claimed through AddPortInUse, which refuses duplicates.
        /// </summary>
        List<string> UsedPorts = new List<string>();

        public List<string> FindFreePorts()
        {
            List<string> FreePorts = new List<string>();
            List<string> FoundPorts = FindAvailableDevices();
            // When no device is detected, a warning is shown and an empty list is returned.
            if (FoundPorts.Count == 0)
            {
                MessageBox.Show("Can´t identify any MSM on COM ports", "Find Free Ports", MessageBoxButton.OK, MessageBoxImage.Warning);
            }
            else
            {
                // Adding COM1 and then removing every COM1 entry leaves the list without COM1, so
                // COM1 is never returned as free.
                FoundPorts.Add("COM1");
                FoundPorts.RemoveAll(x => x == "COM1");
                foreach (string port in FoundPorts)
                {
                    if (!UsedPorts.Contains(port)) FreePorts.Add(port);
                }
            }
            return FreePorts;
        }

        public static List<string> FindAvailableDevices() //Find all available devices on the tested baudrates
        {

            List<string> result = new List<string>();
            // Baud rates are tried from the fastest down, and the first one at which the device
            // identifies wins.
            int[] baudRates = new int[] {3000000, 921600, 230400, 115200, 38400 };
            string[] portnames = SerialPort.GetPortNames();
            // When no ports are found, the user is asked to plug in the electronic, and the port
            // list is read once more after the message is closed.
            if (portnames.Count() == 0)
            {
                MessageBox.Show(Current.MainWindow, "No COM ports found -please plug electronic in usb port!",
                    nameof(FindAvailableDevices), MessageBoxButton.OK, MessageBoxImage.Warning);
                portnames = SerialPort.GetPortNames();
            }
            foreach (var comport in portnames)
            {
                foreach (int baud in baudRates)
                {
                    try
                    {
                        // Buffer of 256 characters for the identify response.
                        StringBuilder model = new StringBuilder(256);
                        int iResult = NativeMethods.SPEC_Identify(comport, baud, model);
                        // A port counts only if the call does not return EXIT_FAIL and the
                        // response contains "sdcm" in any case. Otherwise the next baud rate is
                        // tried, after a 20 ms pause unless the call returned EXIT_FAIL.
                        if (iResult != (int)CodeSPECcon.EXIT_FAIL)
                        {
                            if (model.ToString().ToLower().Contains("sdcm"))
                            {
                                result.Add(comport);
                                break;  // if connected identified -> search the next com port 
                            }
                            else
                                Task.Delay(20).Wait();
                        }
                    }
                    catch (Exception ex)
                    {
                        // The exception is reported, and the loop goes on with the next baud rate.
                        MessageBox.Show(Current.MainWindow, "Error: " + ex, nameof(FindAvailableDevices), MessageBoxButton.OK, MessageBoxImage.Error);
                    }
                }
            }
            return result;
        }

        public void AddPortInUse(string port)
        {
            // A duplicate leaves the list unchanged and shows an error.
            if (!UsedPorts.Contains(port))
                UsedPorts.Add(port);            
            else
                MessageBox.Show(Current.MainWindow, port + " -> Port already exists", "SerialportManagement", MessageBoxButton.OK, MessageBoxImage.Error);

        }

        /// <summary>
        /// Matching is by whole trimmed name, and only the last match is removed.
        /// </summary>
        public void RemoveUsedPorts(string portToRemove)
        {
            int position = -1; 
            portToRemove = portToRemove.Trim();
            for (int i = 0; i < UsedPorts.Count; i++)
            {
                // Stored entries are trimmed in place during the search.
                UsedPorts[i] = UsedPorts[i].Trim();
                if (UsedPorts[i] == portToRemove)
                {
                    position = i;
                }
            }
            if (position >= 0 && position < UsedPorts.Count)
                UsedPorts.RemoveAt(position);
        }
    }
}
