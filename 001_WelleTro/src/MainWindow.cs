/*
 * Drives a spectrometer from a WPF window. PortManager finds free serial ports, Spectrometer
 * identifies and connects the device, and a fixed dark, reference, sample cycle then collects its
 * results in a Result object. The radio buttons hold the current step: putMeasurement picks the
 * step from which result lists are filled, getNextMeasType turns it into a measurement code, and
 * putMeasureResults files the new spectrum and moves the buttons on. Connect must succeed before
 * measuring, since myResult only exists after a successful connect. The measurement runs off the
 * UI thread, and its result is filed on the UI thread after the await.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO.Ports;
using System.Linq;
using static System.Windows.Application;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;

namespace WelleTro
{
    public partial class MainWindow : Window
    {
        /// <summary>
        /// Replaced by a fresh instance on every Connect click, so any ports an earlier instance
        /// recorded as in use are forgotten at that point.
        /// </summary>
        public PortManager myportmang;       
        public Spectrometer myspec { get; set; }
        public List<uint> Ydata { get; set; }
        public Result myResult { get; set; }
        public MeasurementType myMeasurementType { get; set; }
        public CodeSPECcon myCodeSPECcon { get; set; }
        public MainWindow()
        {
            myportmang = new PortManager();
            myspec = new Spectrometer();
            // The window's bindings resolve against the spectrometer object.
            this.DataContext = myspec;
            this.InitializeComponent();
            firstparamset();            
        }

        /// <summary>
        /// Integration time and averages start at 1, and the command box stays disabled until a
        /// device is connected.
        /// </summary>
        private void firstparamset() // set some param to default values 
        {
            tbTint.Text = 1.ToString();
            tbAvg.Text = 1.ToString();
            commandBox.SelectedItem = null;
            commandBox.IsEnabled = false;
            noteLabel.Content = "Please press <Connect> if you have plugged the MSM!";
        }

        private void BtnConnect_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                myportmang = new PortManager();
                // Identify and Connect get the same free-port list. The connected port is then
                // read as the last entry of PortName.
                List<string> Ports = myportmang.FindFreePorts();                     
                if (myspec.Identify(Ports))  // identify MSM with found free ports
                {
                    if (myspec.Connect(Ports)) // connect with the first found MSM
                    {
                        // Setting the selection raises commandBox_SelectionChanged, which queries
                        // the device. The text it writes to tbMsmNo is overwritten a few lines
                        // below with the first serial number.
                        commandBox.SelectedItem = CommandSetID.SpectrometerSerialNo;
                        string myPort = myspec.PortName[myspec.PortName.Count - 1];
                        myportmang.AddPortInUse(myPort);
                        int portID = myspec.GetPortID(myPort); // get the id of the connected port
                        // A new Result is made for each connection. It must exist before
                        // setStartPix, which changes its pixel count.
                        myResult = new Result();
                        myResult.totalpix = myspec.Totalpixels[portID];  // total pixels are set                        
                        noteLabel.Content = "MSM " + myspec.SerNr[0] + " connected on port:" + myPort;
                        tbMsmNo.Text = myspec.SerNr[0];
                        setStartPix();
                        // Connect, disconnect and the command box are toggled so that only actions
                        // valid while connected stay enabled, and the cycle restarts at the dark
                        // step.
                        btnConnect.IsEnabled = false; // disable the connect button
                        btnDisconnect.IsEnabled = true; // enable the disconnect button
                        commandBox.IsEnabled = true;
                        darkRadioButton.IsChecked = true;
                        MessageBox.Show("Now you can select parameter of your MSM from comboBox or press <Measure> for Measurement!", "Simple SDK-Example for Lib Usage from Pelredex",MessageBoxButton.OK, MessageBoxImage.Information);                        
                    }
                    else
                        MessageBox.Show("Can´t connect MSM", "Microspetrometer connection", MessageBoxButton.OK, MessageBoxImage.Information);
                }
                else
                {
                    MessageBox.Show("Can´t identify MSM", "Microspetrometer connection", MessageBoxButton.OK, MessageBoxImage.Warning);
                }
            }
            catch(Exception ex)
            {
                MessageBox.Show("Connection Error: " + ex.ToString(), "Microspetrometer connection", MessageBoxButton.OK, MessageBoxImage.Error);
            }
        }

        private void BtnDisconnect_Click(object sender, RoutedEventArgs e)
        {
           // Nothing happens unless the spectrometer reports a connection.
           if (myspec.IsConnected)  // disconnect from MSM
            {                
                try
                {
                    // The port is released from PortManager's list before the device connection is
                    // closed. Both use the last PortName entry, the one Connect recorded.
                    myportmang.RemoveUsedPorts(myspec.PortName[myspec.PortName.Count - 1]);  // remove this port from used
                    myspec.Disconnect(myspec.PortName); // close the connection
                    // Clearing the selection raises SelectionChanged, and the "Please connect.."
                    // note it sets is replaced by "Disconnected!" below.
                    commandBox.SelectedItem = null;
                    commandBox.IsEnabled = false;
                    tbMsmNo.Text = "";
                    btnConnect.IsEnabled = true; // enable the connect button
                    btnDisconnect.IsEnabled = false; // disable the disconnect button
                    noteLabel.Content = "Disconnected!";
                }
                catch(Exception ex)
                {
                    MessageBox.Show(ex.ToString(), "Microspetrometer disconnection", MessageBoxButton.OK, MessageBoxImage.Error);
                    btnMeasure.IsEnabled = true;
                }
            }
        }

        /// <summary>
        /// Queries the firmware version on the last connected port. A response containing SDCM4
        /// sets the start pixel to 1 and shortens the pixel count by one, so 1024 total pixels
        /// become 1023. If the query fails, the response stays empty and the start pixel stays 0.
        /// </summary>
        private void setStartPix()  // mode with value of 1 -> SDCM4 and else -> SDCM8 check
        {
            string response="";
            if (myspec.Execute(myspec.PortName.Count - 1,CommandSetID.FirmwareVersion, CodeSPECcon.GET_MODE, string.Empty))  // sending execute command
            {               
                response = myspec.Response[myspec.Response.Count-1][0];
            }
            if (response.Contains("SDCM4"))
                myResult.pixstart = 1;
            else
                myResult.pixstart = 0;
            myResult.totalpix = myResult.totalpix - myResult.pixstart;
            Ydata = new List<uint>();
        }

        /// <summary>
        /// Sends the selected command in GET_MODE with no argument. It returns the first string of
        /// the newest response, or an empty string when Execute fails.
        /// </summary>
        private string getExececution()  // from selected command in combobox
        {
            string response = "";
            if (myspec.Execute(myspec.PortName.Count - 1, (CommandSetID)commandBox.SelectedItem, CodeSPECcon.GET_MODE, string.Empty))  // sending execute command
            {
                response = myspec.Response[myspec.Response.Count - 1][0];
            }
            return response;
        }

        /// <summary>
        /// Nothing is sent while disconnected. A cleared selection only updates the note.
        /// </summary>
        private void commandBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (commandBox.SelectedItem!=null)
            {
                if (myspec.IsConnected)
                {
                    tbMsmNo.Text = getExececution();
                }
            }
            else noteLabel.Content = "Please connect..";
            
        }

        /// <summary>
        /// Dark uses MEASURE_DARK, while reference and sample both use MEASURE_LIGHT. If no button
        /// is checked, the previous type and code are kept.
        /// </summary>
        private void getNextMeasType() // get the next measurement type 
        {
            if (darkRadioButton.IsChecked == true)
            {
                myMeasurementType = MeasurementType.Dark;
                myCodeSPECcon = CodeSPECcon.MEASURE_DARK;
            }
            else
           if (refRadioButton.IsChecked == true)
            {
                myMeasurementType = MeasurementType.Reference;
                myCodeSPECcon = CodeSPECcon.MEASURE_LIGHT;
            }
            else
            if (sampleRadioButton.IsChecked == true)
            {
                myMeasurementType = MeasurementType.Sample;
                myCodeSPECcon = CodeSPECcon.MEASURE_LIGHT;
            }
        }

        /// <summary>
        /// The step is chosen from the result lists, not from the user's choice: no dark data
        /// forces dark, dark data without light data forces reference, and dark plus reference data
        /// forces sample. If none of these matches, an empty message is shown and the checked
        /// button stays as it was. The checked button then sets the measurement type and code.
        /// </summary>
        private void putMeasurement()//show the measurement   
        {
            string msg = "";
            if (myResult.Dark.Count == 0)
            {
                darkRadioButton.IsChecked = true;
                msg = "Measurement is dark measurement first -please put MSM fiber in the dark!";
            }
            else
            if (myResult.Dark.Count>0 && myResult.Light.Count==0)
            { 
                refRadioButton.IsChecked = true;
                msg = "Measurement is reference measurement -please put MSM fiber in the light!";
            }
            else
            if (myResult.Dark.Count > 0 && myResult.Reference.Count > 0)
            {
                sampleRadioButton.IsChecked = true;
                msg = "Measurement is sample measurement -please put MSM fiber to a sample";
            }
            MessageBox.Show(msg, "Measurement", MessageBoxButton.OK, MessageBoxImage.Information);
            getNextMeasType();
        }

        private void saveResults() 
        {            
            try
            {
                // The file name is built from the measurement type, the first serial number and
                // the xls extension.
                string filename = FileOperations.GenerateFilenameForResults(myMeasurementType.ToString(), myspec.SerNr[0], "xls");
                FileOperations fileOperations = new FileOperations();
                fileOperations.WriteExcelfile(filename, myResult);
                noteLabel.Content = "Results saved in: " + filename;
            }
            catch (Exception ex)
            {
                MessageBox.Show("No saving possible:" + ex.Message, "Save results", MessageBoxButton.OK, MessageBoxImage.Error);
            }
        } // save the results of last sequences

        /// <summary>
        /// Files Ydata under the checked step and moves the buttons to the next step. An empty
        /// Ydata, which DoMeasure returns on failure, only sets a note and leaves the step
        /// unchanged.
        /// </summary>
        private void putMeasureResults() // measurement was viked in dependence of measurement type
        {
            if (darkRadioButton.IsChecked == true) 
            {
                if (Ydata.Count == 0)
                    noteLabel.Content = "No Dark Results";
                else
                {
                    myResult.putDarkResult(Ydata);
                    noteLabel.Content = "Dark Results saved";
                    refRadioButton.IsChecked = true;
                }  
            }
            else
            if (refRadioButton.IsChecked == true)
            {
                if (Ydata.Count == 0)
                    noteLabel.Content = "No Light Results for Reference";
                else
                {
                    // The light result is stored first, and putReferenceResult is called after it.
                    myResult.putLightResult(Ydata);
                    myResult.putReferenceResult();
                    noteLabel.Content = "Reference Results saved";
                    sampleRadioButton.IsChecked = true;
                }
            }
            else
            if (sampleRadioButton.IsChecked == true)
            {

                // A sample is filed only when reference data exists. Otherwise nothing happens,
                // not even a note.
                if (myResult.Reference.Count > 0)
                {
                    if (Ydata.Count == 0)
                        noteLabel.Content = "No Light Results for sample";
                    else
                    {
                        myResult.putLightResult(Ydata);
                        myResult.putSampleResult();
                        noteLabel.Content = " Sample Results saving";
                        if(MessageBox.Show("Should I save Results?","Save Measurement results in excel?",MessageBoxButton.YesNo)== MessageBoxResult.Yes)
                        {
                            saveResults();
                        }
                        // After a sample the cycle returns to dark and putNewStart is called,
                        // whether or not the results were saved.
                        darkRadioButton.IsChecked = true;
                        myResult.putNewStart();
                    }
                }
            }
        }

        /// <summary>
        /// Returns an empty list if Measure fails or no spectrum is present. Otherwise it returns
        /// the spectrum at portID with each value cast to uint.
        /// </summary>
        private List<uint> DoMeasure(int portID, float Tint,int Avg,int Timeout,CodeSPECcon codeSPECcon) // do the measurement
        {
            List<uint> Ydata = new List<uint>();
            if (myspec.Measure(portID, codeSPECcon, Tint, Avg, Timeout))
            {                
                if (myspec.Spectrum.Count > 0)
                {
                    Ydata = myspec.Spectrum[portID].ConvertAll<uint>(x => (uint)x); // save the results                   
                }
            }
            return Ydata;
        }

        private async void BtnMeasure_Click(object sender, RoutedEventArgs e) //measurement with myresults
        {
            Ydata = new List<uint>();
            // putMeasurement runs before the inputs are parsed, so the step prompt appears even
            // when the inputs are then rejected.
            putMeasurement();
            int Avg = 1;
            int Timeout = 5000;
            float Tint_ms = 1.0f;
            // Tint accepts only digits with a decimal point in invariant culture, so "2.5" parses
            // but "2,5" and "-1" fail. Avg takes an integer. If either one fails, only the Tint
            // note is shown.
            if (float.TryParse(tbTint.Text.ToString(), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, out Tint_ms) &&
                int.TryParse(tbAvg.Text.ToString(), NumberStyles.Integer, CultureInfo.InvariantCulture, out Avg))
            {
                if (myspec.PortName.Count > 0)
                {
                    // The port ID comes from the first PortName entry.
                    int portID = myspec.GetPortID(myspec.PortName[0]);                    
                    try
                    {
                        // Disabling the button stops a second click from starting a measurement
                        // while one is running. The finally block turns it back on, even after an
                        // exception.
                        btnMeasure.IsEnabled = false;
                        // The blocking measurement runs on the thread pool so the window stays
                        // responsive. Its code comes from myCodeSPECcon, which putMeasurement set.
                        await Task.Run(() =>
                         {
                             Ydata = DoMeasure(portID, Tint_ms, Avg, Timeout,myCodeSPECcon);
                         });                        
                         // After the await, execution is back on the UI thread, so
                         // putMeasureResults can update the controls.
                         putMeasureResults();                        
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show("Measurement Exception: " + ex.ToString(), "Measurement", MessageBoxButton.OK, MessageBoxImage.Error);
                    }
                    finally
                    {
                        btnMeasure.IsEnabled = true;
                    }
                }
            }
            else
            {
                noteLabel.Content = "Please check Tint input";
            }
        }


    }



}
