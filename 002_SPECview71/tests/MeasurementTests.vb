Imports SPECview_7_1.GUI

''' <summary>
''' There is no class fixture: each test starts, connects and stops its own simulator through
''' Devices.WithDevice. Module-level state of the program still carries over from test to test, such
''' as the series counters and the mode and axis flags.
''' </summary>
Public Class MeasurementTests
    Private Shared Function Points(ByVal name As String) As Double()
        ' Only the y values, as numbers, so the asserts can average them or pick one pixel by
        ' index.
        Return Ui.Run(Function() Ui.MainForm.Chart1.Series(name).Points.Select(Function(p) p.YValues(0)).ToArray())
    End Function

    Private Shared Function Columns() As List(Of String)
        ' The export parameter table gains one column per measurement, named like its chart
        ' series. The last column therefore names the newest series, and Columns().Last() is used
        ' to look it up in Chart1.
        Return export_measurement_data._paramter_to_export.Columns.Cast(Of Object)().Select(Function(c) CStr(c.ColumnName)).ToList()
    End Function

    Private Shared Sub Click(ByVal item As ToolStripItem)
        Ui.Run(Sub() item.PerformClick())
    End Sub

    Private Shared Sub HotKey(ByVal key As Keys)
        ' A hot key is simulated by calling the form's private GUI_KeyDown through reflection,
        ' with the main form as sender and no real key event. The shared bool_hot_keys_enabled
        ' flag is set to True before each call and left set.
        Ui.Run(Sub()
                   bool_hot_keys_enabled = True
                   GetType(GUI).GetMethod("GUI_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ui.MainForm, {Ui.MainForm, New KeyEventArgs(key)})
               End Sub)
    End Sub

    <Fact>
    Public Sub DarkReferenceSampleAreMeasuredPlottedAndExported()
        WithDevice("sdcm3", "67123456", Sub()
                                             Dim dev = instance_common_spectrometer
                                             ' F5 measures the dark that the reference below
                                             ' subtracts.
                                             HotKey(Keys.F5)
                                             Click(Ui.MainForm.mbar_reference)
                                             ' reference = light - dark, transmission = (sample light - dark) / reference in %
                                             Assert.Equal(dev.reference_output_from_spectrometer(100), dev.light_output_from_spectrometer(100) - dev.dark_output_from_spectrometer(100), 6)
                                             Click(Ui.MainForm.tbar_sample)
                                             ' After dark, reference and sample, the three newest
                                             ' columns are theirs. Only the word before the first
                                             ' space is compared, because the number after it
                                             ' depends on earlier connections.
                                             Dim names = Columns().Skip(Columns().Count - 3).ToArray()   ' (the series counters run on over connections)
                                             Assert.Equal({"Dark", "Reference", "Sample"}, names.Select(Function(c) c.Split(" "c)(0)))
                                             Assert.Equal(256, dev.dark_output_from_spectrometer.Length)
                                             Assert.InRange(dev.transmission_output_from_spectrometer_restructured(100), 97.0, 103.0)
                                             ' The plotted sample has one point per entry of the
                                             ' wavelength buffer.
                                             Assert.Equal(dev.x_axis_wavelength_buffer.Length, Points(names(2)).Length)
                                             ' Worked number: the simulator's dark is 800 + 0.5
                                             ' counts per ms, and at the 10 ms integration time
                                             ' the irradiance test also uses this gives 805,
                                             ' inside 795 to 815.
                                             Assert.InRange(Points(names(0)).Average(), 795.0, 815.0)
                                             ' absorbance and transmission buttons re-show the stored sample
                                             Click(Ui.MainForm.tbar_absorbance)
                                             ' Absorbance of a transmission near 100 % is
                                             ' -log10(1) = 0, hence the ±0.02 band; switching back
                                             ' must again give 98 to 102 %.
                                             Assert.InRange(Points(names(2)).Average(), -0.02, 0.02)
                                             Click(Ui.MainForm.tbar_transmission)
                                             Assert.InRange(Points(names(2)).Average(), 98.0, 102.0)
                                             ' raw signal, on the pixel axis
                                             Click(Ui.MainForm.PixelToolStripMenuItem)
                                             Click(Ui.MainForm.tbar_dark)
                                             Click(Ui.MainForm.tbar_reference)
                                             ' The raw-signal item is checked only around the F7
                                             ' press, so only that sample is taken raw.
                                             Ui.Run(Sub() Ui.MainForm.SampleRawSignalToolStripMenuItem.Checked = True)
                                             HotKey(Keys.F7)
                                             Ui.Run(Sub() Ui.MainForm.SampleRawSignalToolStripMenuItem.Checked = False)
                                             ' On the pixel axis the x values are exactly 0 to
                                             ' 255, one per pixel.
                                             Assert.Equal(Enumerable.Range(0, 256).Select(Function(i) CDbl(i)), Ui.Run(Function() Ui.MainForm.Chart1.Series(Columns().Last()).Points.Select(Function(p) p.XValue).ToArray()))
                                             Assert.InRange(Points(Columns().Last())(100), dev.reference_output_from_spectrometer(100) * 0.97, dev.reference_output_from_spectrometer(100) * 1.03)
                                         End Sub)
    End Sub

    <Fact>
    Public Sub PanelParametersReachTheDevice()
        WithDevice("sdcm3", "67123456", Sub()
                                             Ui.Run(Sub()
                                                        Ui.MainForm.tb_integration_time.Text = "200"
                                                        Ui.MainForm.tb_average_scan.Text = "4"
                                                    End Sub)
                                             ' Worked number: at 200 ms the dark is 800 + 0.5 ×
                                             ' 200 = 900 counts, so the average must fall in 895
                                             ' to 905. The 4 scans appear in row 3, column 1 of
                                             ' the export parameter table.
                                             Click(Ui.MainForm.tbar_dark)
                                             ' the simulator's dark level is 800 + 0.5 counts per ms
                                             Assert.InRange(instance_common_spectrometer.dark_output_from_spectrometer.Average(), 895.0, 905.0)
                                             Assert.Equal("4", export_measurement_data._paramter_to_export.Rows(3)(1))
                                             ' the gains go to the device when changed; dark must be measured again
                                             Ui.Run(Sub()
                                                        ' Changing these controls is enough to send the
                                                        ' gains, with no measurement needed; the firmware is
                                                        ' then queried. The trackbar value 25 reads back as
                                                        ' ADC gain "2.5", and Trim removes whitespace around
                                                        ' the reply.
                                                        Ui.MainForm.cb_digital_gain.SelectedItem = "High"
                                                        Ui.MainForm.trb_analog_gain.Value = 25
                                                    End Sub)
                                             Dim dev = instance_common_spectrometer
                                             Assert.Equal("High", Ui.Run(Function() dev.firmware_interface.get_imagesensor_gain(dev)))
                                             Assert.Equal("2.5", Ui.Run(Function() dev.firmware_interface.get_adc_gain(dev)).Trim())
                                             Assert.False(Ui.Run(Function() Ui.MainForm.tbar_reference.Enabled))
                                             ' a decimal comma is read as the decimal point (the time is kept in whole ms)
                                             Ui.Run(Sub() Ui.MainForm.tb_integration_time.Text = "20,4")
                                             Assert.Equal(20.0, CDbl(instance_common_spectrometer.integration_time))
                                         End Sub)
    End Sub

    <Fact>
    Public Sub DataTransferAndContinuousModeSettingsReachTheDeviceAndTheTimers()
        WithDevice("sdcm3", "67123456", Sub()
                                             Dim dev = instance_common_spectrometer
                                             ' TypeIn supplies the answer to the prompt that the
                                             ' next click opens: 250 for the scan delay, then 7
                                             ' and an invalid "x" for the polling delay.
                                             Ui.TypeIn("250")
                                             Click(Ui.MainForm.mbar_scan_delay)
                                             Assert.Equal(250, dev.general_properties._scan_delay)
                                             Assert.Contains("250", Ui.Run(Function() dev.firmware_interface.get_scan_delay(dev)))
                                             Ui.TypeIn("7")
                                             Click(Ui.MainForm.tbar_pooling_delay)
                                             Ui.TypeIn("x")
                                             Click(Ui.MainForm.tbar_pooling_delay)
                                             ' The rejected "x" leaves the earlier 7 in place and
                                             ' shows "Value is not a valid integer".
                                             Assert.Equal(7, dev.hardware_interface.COM_Pooling_delay)
                                             Assert.Contains(Ui.Shown, Function(m) m.Contains("Value is not a valid integer"))
                                             Ui.Once("timing_control", Sub(f)
                                                                           ' The dialog's pre-heat of 100 and interval of 20
                                                                           ' end up in the module-level LED_heating_time and
                                                                           ' delta_T_time, compared as Long.
                                                                           CType(f, timing_control).tb_lamp_pre_heat.Text = "100"
                                                                           CType(f, timing_control).tb_time_interval.Text = "20"
                                                                           CType(f, timing_control).OK_Button.PerformClick()
                                                                       End Sub)
                                             Click(Ui.MainForm.tbar_continuous_settings)
                                             Assert.Equal({100L, 20L}, {LED_heating_time, delta_T_time})
                                         End Sub)
    End Sub

    <Fact>
    Public Sub IrradianceIsScaledByTheCalibrationFile()
        Dim docs = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "SPECview")
        IO.Directory.CreateDirectory(docs)
        ' The calibration file is written before the device starts and is named after the serial
        ' passed to WithDevice. Each line holds a wavelength and a tab-separated factor: 2 at 500
        ' and 605 nm, 4 at 710 nm.
        IO.File.WriteAllLines(IO.Path.Combine(docs, "67123456_irradiance.txt"), {"500" & vbTab & "2", "605" & vbTab & "2", "710" & vbTab & "4"})
        WithDevice("sdcm3", "67123456", Sub()
                                             Dim dev = instance_common_spectrometer
                                             Click(Ui.MainForm.tbar_dark)
                                             HotKey(Keys.F8)
                                             Dim irr = Points("Irradiance 1")
                                             ' The irradiance series has one point per calibration
                                             ' line, so three.
                                             Assert.Equal(3, irr.Length)
                                             ' counts / (factor * integration time [ms] * 0.01) * 10000; 500 nm is pixel 60
                                             Dim counts = dev.irradiance_output_from_spectrometer_restructured(Array.IndexOf(dev.x_axis_wavelength_buffer, 500.0))
                                             ' Worked number: factor 2 at 10 ms gives counts / (2
                                             ' × 10 × 0.01) × 10000 = counts × 50000. This is
                                             ' compared to 3 decimal places with the point at 500
                                             ' nm.
                                             Assert.Equal(counts / (2 * 10 * 0.01) * 10000, irr(0), 3)
                                         End Sub)
    End Sub

    <Fact>
    Public Sub NoiseAndSnrAreShownAfterTheirRuns()
        WithDevice("sdcm3", "67123456", Sub()
                                             ' The handler goes into Ui.Dialogs from inside
                                             ' Ui.Run. When F3 opens the noise dialog, it enters 4
                                             ' and presses OK.
                                             Ui.Run(Sub() Ui.Dialogs("Noise_measurement") = Sub(f)
                                                                                                 CType(f, Noise_measurement).tb_noise.Text = "4"
                                                                                                 CType(f, Noise_measurement).OK_Button.PerformClick()
                                                                                             End Sub)
                                             HotKey(Keys.F3)
                                             ' Each run writes its result into lb_order2; the
                                             ' label is checked by prefix only, and the values
                                             ' through the shared Noise fields.
                                             Assert.StartsWith("Noise [ rms ] = ", Ui.Run(Function() Ui.MainForm.lb_order2.Text))
                                             Assert.InRange(Noise.rms, 3.0, 9.0)   ' the simulator's dark noise is 6 counts
                                             HotKey(Keys.F2)
                                             Assert.StartsWith("SNR [ rms ] = ", Ui.Run(Function() Ui.MainForm.lb_order2.Text))
                                             Assert.InRange(Noise.snr_rms, 80.0, 300.0)
                                         End Sub)
    End Sub

    <Fact>
    Public Sub ContinuousModeRepeatsAndBacksUpUntilUnchecked()
        Dim docs = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "SPECview")
        WithDevice("sdcm3", "67123456", Sub()
                                             Click(Ui.MainForm.tbar_dark)
                                             Ui.Run(Sub()
                                                        ' Three refreshes 10 ms apart. Ctrl+F9 turns
                                                        ' continuous mode on, and F9 alone turns it off
                                                        ' further down.
                                                        Ui.MainForm.tb_refresh_count.Text = "3"
                                                        Ui.MainForm.tb_waittime.Text = "10"
                                                    End Sub)
                                             HotKey(Keys.F9 Or Keys.Control)
                                             Assert.True(bool_continuous_mode)
                                             ' the live graph is shown in the main window, over the MS chart, until unchecked
                                             Ui.Run(Sub() Assert.Equal(Ui.MainForm.PointToScreen(Ui.MainForm.zg1.Location), Ui.MainForm.zg1.PointToScreen(Drawing.Point.Empty)))
                                             Assert.True(Ui.Run(Function() Ui.MainForm.zg1.Visible))
                                             Click(Ui.MainForm.tbar_dark)
                                             ' In continuous mode a dark measurement writes a
                                             ' *_backup.xml into Documents/SPECview. The test
                                             ' waits for one to appear and expects "Dark" in it.
                                             Ui.WaitFor(Function() IO.Directory.GetFiles(docs, "*_backup.xml").Length > 0)
                                             Assert.Contains("Dark", IO.File.ReadAllText(IO.Directory.GetFiles(docs, "*_backup.xml")(0)))
                                             HotKey(Keys.F9)
                                             ' After F9 the dark background worker may still be
                                             ' running, so the test waits for it before reading
                                             ' the mode flag.
                                             Ui.WaitFor(Function() Not Ui.MainForm.bgwrk_dark.IsBusy)
                                             Assert.False(bool_continuous_mode)
                                             Assert.False(Ui.Run(Function() Ui.MainForm.zg1.Visible))
                                         End Sub)
    End Sub

    <Fact>
    Public Sub ExtendedModeMeasuresBothDevicesInTheDividedView()
        WithExtendedDevices(Sub()
            Assert.True(bool_extended_mode)
            Click(Ui.MainForm.SplitGraphToolStripButton)
            Assert.True(dividedView)
            ' with UV/VIS as master the NIR device measures with its settings
            Ui.Run(Sub()
                       Ui.MainForm.rb_uv_vis_master.Checked = True
                       ' With UV/VIS as master, its integration time of 40 is copied to the NIR
                       ' field. Worked number: the NIR dark is 800 + 0.5 × 40 = 820, inside 815 to
                       ' 825.
                       Ui.MainForm.tb_integration_time_uv.Text = "40"
                   End Sub)
            Assert.Equal("40", Ui.Run(Function() Ui.MainForm.tb_integration_time_nir.Text))
            Click(Ui.MainForm.tbar_dark)
            Assert.InRange(instance_nir_spectrometer.dark_output_from_spectrometer.Average(), 815.0, 825.0)
            ' one value a pixel: the two bytes after the pixels are not a pixel
            Assert.Equal(256, instance_uv_vis_spectrometer.dark_output_from_spectrometer.Length)
            Assert.Equal(256, instance_nir_spectrometer.dark_output_from_spectrometer.Length)
            Click(Ui.MainForm.tbar_reference)
            ' (a sample here may raise its message boxes on the pool threads of Parallel.Invoke while the
            ' UI thread waits for them; under Mono the harness cannot answer those)
            Assert.Contains("VIS Reference 1", Columns())
            Assert.Contains("NIR Reference 1", Columns())
            Click(Ui.MainForm.View2ToolStripMenuItem)
            Assert.False(dividedView)
            Click(Ui.MainForm.tbar_dark)
            ' View 2 leaves the divided view. A dark there is one joined series of both devices,
            ' so it has more points than the UV/VIS dark alone.
            Assert.True(Points("Dark 2").Length > Points("VIS Dark 1").Length)
            ' the joined curve takes UV/VIS up to the cut-off wavelength (950 nm at start), NIR from there
            Ui.TypeIn("1000")
            Click(Ui.MainForm.tbar_cutoff_wavelength)
            Click(Ui.MainForm.tbar_dark)
            Dim x = Ui.Run(Function() Ui.MainForm.Chart1.Series(Columns().Last()).Points.Select(Function(p) p.XValue).ToArray())
            Assert.InRange(x.Where(Function(v) v < 1050).Max(), 951.0, 1000.0)   ' (NIR from 1080 nm)
        End Sub)
    End Sub

    <Fact>
    Public Sub BaskitMeasuresTheBlueLedWithItsOwnIntegrationTime()
        WithDevice("baskit", "67123456", Sub()
                                              Dim dev = instance_common_spectrometer
                                              Assert.True(isBASkit)
                                              Ui.Run(Sub() Ui.MainForm.tb_integratTime_blue.Text = "100")
                                              Click(Ui.MainForm.tbar_dark)
                                              ' the blue pass darks with 100 ms (850 counts), the white one with 10 ms (805); the
                                              ' joined view takes the blue pass below the 420 nm cross-over (pixel 67)
                                              Assert.InRange(dev.dark_output_from_spectrometer.Take(60).Average(), 845.0, 855.0)
                                              Assert.InRange(dev.dark_output_from_spectrometer.Skip(70).Average(), 800.0, 810.0)
                                              Assert.InRange(dev.dark_output_from_spectrometer2.Average(), 800.0, 810.0)
                                              Click(Ui.MainForm.tbar_reference)
                                              Click(Ui.MainForm.tbar_sample)
                                              Assert.True(Points(Columns().Last()).Length > 0)
                                              ' divided, on pixels: each pass's sample against its own reference
                                              Click(Ui.MainForm.tbar_pix)
                                              Click(Ui.MainForm.SplitGraphToolStripButton)
                                              Try
                                                  Click(Ui.MainForm.tbar_dark)
                                                  Click(Ui.MainForm.tbar_reference)
                                                  Click(Ui.MainForm.tbar_sample)
                                                  Assert.InRange(dev.transmission_output_from_spectrometer2.Skip(70).Average(), 95.0, 105.0)
                                              Finally
                                                  ' The divided view and wavelength axis are restored
                                                  ' even when an assert fails, because dividedView and
                                                  ' the axis flags are module-level and outlive this
                                                  ' device.
                                                  Click(Ui.MainForm.View2ToolStripMenuItem)
                                                  Click(Ui.MainForm.tbar_wavelength)
                                              End Try
                                          End Sub)
    End Sub

    <Fact>
    Public Sub CurveFitsProcessReferenceAndSample()
        WithDevice("sdcm3", "67123456", Sub()
                                             Click(Ui.MainForm.tbar_dark)
                                             ' (the curve-fit flags are shared; each item is unchecked again after its run)
                                             For Each item In {"MOA", "Lagrange", "SG", "Spline fit"}
                                                 ' Each fit is checked and also selected, so the
                                                 ' Finally can uncheck it by SelectedIndex after its
                                                 ' reference and sample runs.
                                                 Ui.Run(Sub()
                                                            Dim i = Ui.MainForm.clb_curvefitting.Items.IndexOf(item)
                                                            Ui.MainForm.clb_curvefitting.SetItemChecked(i, True)
                                                            Ui.MainForm.clb_curvefitting.SelectedIndex = i
                                                        End Sub)
                                                 Try
                                                     Click(Ui.MainForm.tbar_reference)
                                                     If item = "SG" Then
                                                         ' each smoothed point lies on the measured reference at its own wavelength (within
                                                         ' the noise, about 7 counts; one pixel off is up to 130)
                                                         Dim dev = instance_common_spectrometer
                                                         Dim x = dev.x_axis_wavelength_buffer.ToList()
                                                         Dim pts = Ui.Run(Function() Ui.MainForm.Chart1.Series(Columns().Last()).Points.ToArray())
                                                         ' Points are matched by exact x in the wavelength
                                                         ' buffer. Their average absolute deviation from the
                                                         ' raw reference must stay within 12 counts.
                                                         Dim off = pts.Select(Function(p) Math.Abs(p.YValues(0) - dev.reference_output_from_spectrometer_restructured(x.IndexOf(p.XValue)))).ToArray()
                                                         Assert.InRange(off.Average(), 0.0, 12.0)
                                                     End If
                                                     Click(Ui.MainForm.tbar_sample)
                                                     Click(Ui.MainForm.tbar_transmission)   ' the sample again, in transmission
                                                 Finally
                                                     Ui.Run(Sub()
                                                                Ui.MainForm.clb_curvefitting.SetItemChecked(Ui.MainForm.clb_curvefitting.SelectedIndex, False)
                                                                status_of_data_processing_tools = New data_processing_tools_status()
                                                            End Sub)
                                                 End Try
                                                 ' After every fit, the last series (the sample
                                                 ' re-shown in transmission) must average 95 to 105
                                                 ' %; NaN points are left out of the average.
                                                 Assert.InRange(Points(Columns().Last()).Where(Function(v) Not Double.IsNaN(v)).Average(), 95.0, 105.0)
                                             Next
                                         End Sub)
    End Sub

    <Fact>
    Public Sub TransmissionAndAbsorbanceAreClamped()
        Dim t(5) As Double, a(5) As Double
        ' The private transmission_absorbance_calculation is reached by reflection. The second
        ' array is divided by the first, and the results land in t and a.
        Ui.Run(Sub() GetType(GUI).GetMethod("transmission_absorbance_calculation", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
                   Ui.MainForm, {New Double() {1000, 0, 800, -5, 1000, 500}, New Double() {250, 450, 400, 10, 1200, 0}, t, a}))
        ' Worked numbers: 250 over 1000 gives 25 % and A = −log10(0.25) = 0.60206. 1200 over 1000
        ' is clamped to 100 % while A = −log10(1.2) = −0.079181 comes from the unclamped ratio. A
        ' negative reference or a zero sample gives the floor of 0.01 % and A = 4.
        Assert.Equal({25.0, 50.0, 50.0, 0.01, 100.0, 0.01}, t.Select(Function(v) Math.Round(v, 6)))
        Assert.Equal({0.60206, 0.30103, 0.30103, 4.0, -0.079181, 4.0}, a.Select(Function(v) Math.Round(v, 6)))
    End Sub

    <Fact>
    Public Sub NoiseIsThePixelSpreadAndRippleTheNeighbourStep()
        Dim dev As New spectrometer_communication
        Dim gp = dev.general_properties
        ' A four-pixel spectrometer object built in memory, with no simulator; three four-pixel
        ' darks feed the statistics directly.
        gp._pixel_per_line = 4
        gp._image_sensor_pda_gain = ""
        dev.general_properties = gp
        Dim darks = {New Double() {10, 20, 30, 40}, New Double() {12, 22, 33, 44}, New Double() {14, 24, 36, 48}}
        ' on the wavelength axis the restructured darks (here the same values) give the same figures
        For Each wavelength In {True, False}
            For Each snr In {False, True}
                ' Both axis settings and both snr modes run the same three darks. The asserts
                ' after the inner loop check the state left by the snr = True run, and it must
                ' match on either axis.
                bool_x_axis_in_pixel = Not wavelength : bool_x_axis_in_wavelength = wavelength
                ' The loop count of 3 matches the three darks. initialize_noise_variables runs
                ' with the first dark in place before the loop.
                Noise.statistic_loop_count = 3
                dev.dark_output_from_spectrometer = darks(0)
                Noise.initialize_noise_variables(dev)
                Dim i = 0
                For Each d In darks
                    dev.dark_output_from_spectrometer = d
                    dev.dark_output_from_spectrometer_restructured = d
                    Noise.measure_statistics_simple_and_extended_mode(dev, i, snr)
                Next
            Next
            ' Worked numbers: pixel 0 sees 10, 12 and 14, mean 12. The squared deviations 4 + 0 +
            ' 4 = 8 over n − 1 = 2 give 4, so the spread is 2; pixels 2 and 3 likewise give 3 and
            ' 4. rms is the root of the mean squared spread.
            Assert.Equal({2.0, 2.0, 3.0, 4.0}, Noise.st_dev)
            Assert.Equal(Math.Sqrt((4 + 4 + 9 + 16) / 4.0), Noise.rms, 4)
            Assert.Equal(Math.Sqrt((100 + 121 + 144) / 3.0), Noise.ripple_mean, 4)   ' neighbour steps 10, 11, 12
            ' SNR per pixel is the mean over the darks divided by its spread: 12 / 2 = 6, while 22
            ' / 2, 33 / 3 and 44 / 4 are each 11. snr_rms is their root mean square.
            Assert.Equal({6.0, 11.0, 11.0, 11.0}, Noise.snr_buffer.Select(Function(v) Math.Round(v, 4)))
            Assert.Equal(Math.Sqrt((36 + 121 * 3) / 4.0), Noise.snr_rms, 4)
        Next
    End Sub
End Class
