Imports SPECview_7_1.GUI

''' <summary>
''' Calculation jobs (Gauss fit, GDC, differentiation, peak detection, SC30T, SC30) as a user runs them
''' on a curve in the chart, and the rules of the routines they rest on.
''' </summary>
Public Class CalculationTests
    Implements IClassFixture(Of CalculationTests.Device)

    ' The jobs plot on the chart of a connected device: one simulated UV/VIS SDCM3 in simple mode for
    ' this class; a test that needs other devices stops it, and the next one connects it again.
    Public Class Device
        Implements IDisposable
        ''' <summary>
        ''' Shared, so the fixture instance and the static helpers all see one flag; it tells Ensure
        ''' whether the simulated device is already connected.
        ''' </summary>
        Public Shared Connected As Boolean

        ''' <summary>
        ''' Returns at once when already connected; otherwise it starts and connects the simulated
        ''' SDCM3 before setting the flag, so a Connect that throws leaves Connected False and the
        ''' next call tries again.
        ''' </summary>
        Public Shared Sub Ensure()
            If Connected Then Return
            Devices.Start("sdcm3", "67123456", 90)
            Devices.Connect()
            Connected = True
        End Sub

        ''' <summary>
        ''' Disconnects only when connected but always stops every simulated device, then clears the
        ''' flag so the next Ensure starts and connects from scratch.
        ''' </summary>
        Public Shared Sub Release()
            If Connected Then Devices.Disconnect()
            Devices.StopAll()
            Connected = False
        End Sub

        ''' <summary>
        ''' xUnit disposes a class fixture after the last test of the class, so the device is
        ''' released once for the whole class.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Release()
        End Sub
    End Class

    ' Plots a known curve through the program's own chart routines, under its own series name.
    Private Shared Sub PlotKnown(ByVal name As String, ByVal x() As Double, ByVal y() As Double)
        Device.Ensure()
        Ui.Run(Sub()
                   ' The series is formatted under this name before the points are plotted into
                   ' it.
                   Mschart.mschart_format_for_differentiation_measurement(name)
                   Mschart.Mschart_plot_data(x, y, name, x.Last, x.First, x.Length - 1, 0)
               End Sub)
    End Sub

    ' The series list of the calculation jobs: checks the named curve, OK.
    Private Shared Sub PickSeries(ByVal name As String)
        ' Callers register this handler before clicking the toolbar button that shows the series
        ' list, so it is in place when the list appears.
        Ui.Once("gauss_list_series", Sub(f)
                                            Dim d = CType(f, gauss_list_series)
                                            ' IndexOf gives -1 for a name that is not in the list,
                                            ' and SetItemChecked then throws
                                            ' ArgumentOutOfRangeException, so a curve plotted
                                            ' under another name fails here.
                                            d.cb_graph_list.SetItemChecked(d.cb_graph_list.Items.IndexOf(name), True)
                                            d.OK_Button.PerformClick()
                                        End Sub)
    End Sub

    ' Settings → Curve fit settings → GDC: iterations, slit width, smoothing algorithm and width, OK.
    Private Shared Sub GdcSettings(ByVal iterations As String, ByVal slit As String, ByVal algorithm As String, ByVal width As String)
        ' The handler is registered before the menu click below, which is what opens the dialog.
        Ui.Once("GDC_settings_dialog", Sub(f)
                                           Dim d = CType(f, GDC_settings_dialog)
                                           d.tb_iter.Text = iterations : d.tb_slit_width.Text = slit : d.tb_smooth_algo.Text = algorithm : d.tb_smooth_width.Text = width
                                           d.OK_Button.PerformClick()
                                       End Sub)
        Ui.Run(Sub() Ui.MainForm.tbar_gdc_settings.PerformClick())
    End Sub

    Private Shared Function Points(ByVal name As String) As Double()
        ' Runs on the UI thread through Ui.Run and takes only the first Y value of each point, one
        ' per x.
        Return Ui.Run(Function() Ui.MainForm.Chart1.Series(name).Points.Select(Function(p) p.YValues(0)).ToArray())
    End Function

    Private Shared Function Axis(ByVal n As Integer) As Double()
        ' Gives whole-number positions 0 to n - 1; for example, Axis(100) gives 0, 1, ..., 99.
        Return Enumerable.Range(0, n).Select(Function(i) CDbl(i)).ToArray()
    End Function

    Private Shared Function Gauss(ByVal x() As Double, ByVal centre As Double, ByVal fwhm As Double, ByVal height As Double) As Double()
        ' Sigma is derived from the FWHM as fwhm / 2.3548, so FWHM 8 gives a sigma of about 3.397;
        ' the curve reaches exactly height at x = centre.
        Dim s = fwhm / (2 * Math.Sqrt(2 * Math.Log(2)))
        Return x.Select(Function(v) height * Math.Exp(-(v - centre) ^ 2 / (2 * s * s))).ToArray()
    End Function

    <Fact>
    Public Sub GaussFitOfAKnownPeakGivesItsCentreFwhmAndArea()
        Dim x = Axis(100)
        PlotKnown("Known", x, Gauss(x, 40.3, 8, 1000))
        PickSeries("Known")
        Dim shown As String() = Nothing
        Ui.Once("gauss_fit_results", Sub(f)
                                            Dim d = CType(f, gauss_fit_results)
                                            shown = {d.tb_sub_pixel.Text, d.tb_fwhm.Text, d.tb_area.Text}
                                            d.OK_Button.PerformClick()
                                        End Sub)
        Ui.Run(Sub() Ui.MainForm.tbar_gauss.PerformClick())
        ' shown is set inside the results dialog's handler, so the test waits until that dialog
        ' has appeared and been read.
        Ui.WaitFor(Function() shown IsNot Nothing)
        ' Precision 1 compares to one decimal: the fit must find 40.3 even though the samples lie
        ' only on whole x values.
        Assert.Equal(40.3, Double.Parse(shown(0)), 1)
        Assert.Equal(8.0, Double.Parse(shown(1)), 1)
        ' A Gaussian's area is height * sigma * sqrt(2 pi): 1000 * 3.397 * 2.507 is about 8516,
        ' compared at zero decimals.
        Assert.Equal(1000 * 8 / (2 * Math.Sqrt(2 * Math.Log(2))) * Math.Sqrt(2 * Math.PI), Double.Parse(shown(2)), 0)
        Dim fit = Points("Gauss")
        Assert.Equal(100, fit.Length)
        ' The fitted curve is sampled on the same 100 x values, so its top lies at x = 40, the
        ' sample nearest 40.3.
        Assert.Equal(40, Array.IndexOf(fit, fit.Max()))
    End Sub

    <Fact>
    Public Sub GdcWithItsSettingsSharpensTwoOverlappingPeaks()
        GdcSettings("50", "6", "2", "3")
        ' The text "50" entered in the dialog reaches the main window as the integer iteration
        ' count.
        Assert.Equal(50, Ui.Run(Function() Ui.MainForm.iGDC_iter))
        Dim x = Axis(100)
        ' Two peaks 10 apart with FWHM 8 sit on a baseline of 10; at x = 50 each contributes 1000
        ' * exp(-25 / 23.08), about 339, so y(50) is about 687 against a top near 1023, a valley
        ' ratio of about 0.67.
        Dim y = Gauss(x, 45, 8, 1000).Zip(Gauss(x, 55, 8, 1000), Function(a, b) a + b + 10).ToArray()
        PlotKnown("Known", x, y)
        PickSeries("Known")
        Ui.Run(Sub() Ui.MainForm.tbar_GDC.PerformClick())
        Dim gdc = Points("GDC")
        Assert.Equal(100, gdc.Length)
        Assert.True(gdc.Max() > y.Max(), "peaks higher after deconvolution")
        ' Sharpening must lower that valley ratio, with each curve measured against its own
        ' maximum.
        Assert.True(gdc(50) / gdc.Max() < y(50) / y.Max(), "valley between them deeper")
    End Sub

    <Fact>
    Public Sub FirstAndSecondDerivativeWithTheWindowOfTheSettings()
        Device.Ensure()
        Ui.Once("diff_settings", Sub(f)
                                        Dim d = CType(f, diff_settings)
                                        ' Index 1 of the window list is asserted below to mean a
                                        ' window of 5 points.
                                        d.cmb_window.SelectedIndex = 1
                                        d.OK_Button.PerformClick()
                                    End Sub)
        Ui.Run(Sub() Ui.MainForm.tbar_diff_settings.PerformClick())
        Assert.Equal(5, differentiation_window_size)
        Dim x = Axis(21)
        ' For f(x) = x² on x = 0..20, the values expected at x = 10 are the exact f'(10) = 20 and
        ' f''(10) = 2.
        PlotKnown("Square", x, x.Select(Function(v) v * v).ToArray())
        PickSeries("Square")
        Ui.Run(Sub() Ui.MainForm.tbar_1_diff.PerformClick())
        Dim d1 = Points("f'(Square)")
        Assert.Equal(20.0, d1(10), 3)
        ' x = 1 lies within the first two points, half of a 5-point window, and the result there
        ' is expected to be exactly 0.
        Assert.Equal(0.0, d1(1))
        ' The curve is plotted and picked again, so the second-derivative job starts from the same
        ' input as the first.
        PlotKnown("Square", x, x.Select(Function(v) v * v).ToArray())
        PickSeries("Square")
        Ui.Run(Sub() Ui.MainForm.tbar_2_diff.PerformClick())
        Assert.Equal(2.0, Points("f''(Square)")(10), 3)
    End Sub

    <Fact>
    Public Sub PeakDetectionOnMarksThePeaksAndOffRemovesThem()
        Ui.Once("peak", Sub(f)
                               Dim d = CType(f, peak)
                               d.tb_sigma.Text = "0.3" : d.tb_sigma_to_avg.Text = "0.3" : d.tb_smoothing_width.Text = "5"
                               d.OK_Button.PerformClick()
                           End Sub)
        Ui.Run(Sub() Ui.MainForm.SettingsToolStripMenuItem.PerformClick())
        ' The smoothing width "5" is stored as a Single.
        Assert.Equal(5.0F, peak_smoothing_wd)
        Dim x = Axis(100)
        Try
            ' Peak marking is switched on before the curve is plotted, and the marks are read
            ' straight after plotting.
            Ui.Run(Sub() Ui.MainForm.peak_on.PerformClick())
            ' Peaks at x = 30 (height 100) and x = 70 (height 80), each with FWHM 4, sit on a
            ' baseline of 1; the marks must lie exactly on those x values, in that order.
            PlotKnown("Peaks", x, Gauss(x, 30, 4, 100).Zip(Gauss(x, 70, 4, 80), Function(a, b) a + b + 1).ToArray())
            Dim marks = Ui.Run(Function() Ui.MainForm.Chart1.Annotations.Select(Function(a) a.AnchorDataPoint.XValue).ToArray())
            Assert.Equal({30.0, 70.0}, marks)
        Finally
            Ui.Run(Sub() Ui.MainForm.peak_off.PerformClick())
        End Try
        Assert.Equal(0, Ui.Run(Function() Ui.MainForm.Chart1.Annotations.Count))
    End Sub
    <Fact>
    Public Sub GdcReportsAFailedSmoothingCall()
        ' A smoothing width of 500 is larger than the 100-point curve, and the job is expected to
        ' report this with a message naming the GDC settings.
        GdcSettings("5", "3", "2", "500")
        Dim x = Axis(100)
        PlotKnown("Known", x, Gauss(x, 50, 8, 1000))
        PickSeries("Known")
        ' Cleared under its lock, so only messages raised by this job are searched.
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        Ui.Run(Sub() Ui.MainForm.tbar_GDC.PerformClick())
        Assert.Contains(Ui.Shown, Function(s) s.Contains("Check GDC settings"))
        ' Set back directly on the main window, because the GDC settings stay there for later
        ' tests.
        Ui.Run(Sub() Ui.MainForm.iGDC_smooth_width = 5)
    End Sub

    <Fact>
    Public Sub Sc30tCorrectsReferenceAndSampleWithTheAMatrixOfTheSensor()
        Device.Ensure()
        Dim wrap = Ui.Run(Function() Ui.MainForm.ComSC30T)
        Assert.True(wrap.dataset_isAvailable())
        ' The matrix size is 31, and the corrected spectra below are checked against that same 31;
        ' its wavelength axis runs from 400 to 700 nm.
        Assert.Equal(31.0F, wrap.getAsize())
        Assert.Equal({400.0F, 700.0F}, {wrap.getXWaveA().First(), wrap.getXWaveA().Last()})
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        ' A function rather than a value, so each call reads whatever instance the main window
        ' holds at that moment.
        Dim common = Function() Ui.MainForm.instance_common_spectrometer
        Try
            Ui.Run(Sub()
                       ' Item 3 of the curve-fitting list is the entry whose check makes the
                       ' measurements fill the SC30T outputs read below.
                       Ui.MainForm.clb_curvefitting.SetItemChecked(3, True)
                       Ui.MainForm.clb_curvefitting.SelectedIndex = 3
                       Ui.MainForm.tbar_dark.PerformClick()
                   End Sub)
            ' Each step waits for the next toolbar button to become enabled, in the order dark,
            ' reference, sample.
            Ui.WaitFor(Function() Ui.MainForm.tbar_reference.Enabled)
            Ui.Run(Sub() Ui.MainForm.tbar_reference.PerformClick())
            Ui.WaitFor(Function() common().reference_output_with_SC30T IsNot Nothing AndAlso Ui.MainForm.tbar_sample.Enabled)
            Dim corrected = Ui.Run(Function() common().reference_output_with_SC30T)
            ' The corrected reference has one value per A-matrix row, 31 in all, rather than one
            ' per pixel.
            Assert.Equal(31, corrected.Length)
            Assert.True(corrected.Max() > 0)
            Ui.Run(Sub() Ui.MainForm.tbar_sample.PerformClick())
            Ui.WaitFor(Function() common().transmission_output_with_SC30T IsNot Nothing)
            Assert.Equal(31, Ui.Run(Function() common().transmission_output_with_SC30T.Length))
            ' The substring "rror" matches both "Error" and "error" in any message that mentions
            ' SC30T.
            Assert.DoesNotContain(Ui.Shown, Function(s) s.Contains("SC30T") AndAlso s.Contains("rror"))
        Finally
            Ui.Run(Sub()
                       ' Unchecked in Finally, so later tests measure without SC30T.
                       Ui.MainForm.clb_curvefitting.SetItemChecked(3, False)
                       Ui.MainForm.clb_curvefitting.SelectedIndex = 3
                   End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Sc30tSettingsTakeAlpha2DirectlyAndTheMainWindowBoxPassesItOn()
        Device.Ensure()
        Ui.Once("SC30T_settings", Sub(f)
                                         Dim d = CType(f, SC30T_settings)
                                         d.AlphaDirectRadioButton2.Checked = True
                                         ' The text uses a decimal comma and is asserted to arrive
                                         ' as 0.25.
                                         d.AlphaTextBox4.Text = "0,25"
                                         ' Checking A2ViewCheckBox makes the main window's
                                         ' A2TextBox visible, which is asserted next.
                                         d.A2ViewCheckBox.Checked = True
                                         d.OKButton1.PerformClick()
                                     End Sub)
        Ui.Run(Sub() Ui.MainForm.SC30TSettingsToolStripMenuItem.PerformClick())
        Assert.Equal(0.25F, sc30T_alpha2)
        Assert.True(Ui.Run(Function() Ui.MainForm.A2TextBox.Visible))
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        Ui.Run(Sub()
                   Ui.MainForm.A2TextBox.Text = "0.5"
                   ' A2TextBox_KeyUp is non-public, so it is invoked by reflection with an Enter
                   ' key event, on the UI thread.
                   Ui.MainForm.GetType().GetMethod("A2TextBox_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ui.MainForm, {Ui.MainForm.A2TextBox, New KeyEventArgs(Keys.Enter)})
               End Sub)
        Assert.Equal(0.5F, sc30T_alpha2)
        ' Accepting a new alpha² through the box is expected to report that SC30T is now not
        ' active.
        Assert.Contains(Ui.Shown, Function(s) s.Contains("SC30T is now not active"))
        Ui.Run(Sub() Ui.MainForm.A2TextBox.Text = "x")
        Ui.Run(Sub() Ui.MainForm.GetType().GetMethod("A2TextBox_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ui.MainForm, {Ui.MainForm.A2TextBox, New KeyEventArgs(Keys.Enter)}))
        ' Invalid text leaves the previous 0.5 in place and reports the input as invalid.
        Assert.Equal(0.5F, sc30T_alpha2)
        Assert.Contains(Ui.Shown, Function(s) s.Contains("Invalid alpha² input"))
    End Sub

    <Fact>
    Public Sub Sc30tSettingsCalculateAlpha2FromAReferenceSampleFile()
        Device.Ensure()
        Dim common = Function() Ui.MainForm.instance_common_spectrometer
        Ui.Run(Sub() Ui.MainForm.tbar_dark.PerformClick())
        Ui.WaitFor(Function() Ui.MainForm.tbar_reference.Enabled)
        Ui.Run(Sub() Ui.MainForm.tbar_reference.PerformClick())
        Ui.WaitFor(Function() Ui.MainForm.tbar_sample.Enabled)
        Ui.Run(Sub() Ui.MainForm.tbar_sample.PerformClick())
        Ui.WaitFor(Function() common().transmission_output_from_spectrometer_restructured IsNot Nothing)
        Ui.Run(Sub() Ui.MainForm.tbar_transmission.PerformClick())   ' the sample as shown is the input spectrum
        ' the reference sample transmits 10 % less: alpha² * (A * T) = 0.1 * T, with A's row sums 0.015..0.025
        Dim t = Ui.Run(Function() common().transmission_output_from_spectrometer_restructured)
        Dim x = Ui.Run(Function() common().x_axis_wavelength_buffer)
        ' The process id in the file name keeps concurrent test runs from writing to the same
        ' file.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "refsample_" & Process.GetCurrentProcess().Id & ".txt")
        ' This is the layout the calculation reads: a tab-separated header line, fourteen "-"
        ' lines, an X/Y line, then one line per wavelength holding x and 0.9 * T in invariant
        ' culture, so the decimal separator is always a dot.
        IO.File.WriteAllLines(file, {"h" & vbTab & "Ref" & vbTab}.Concat(Enumerable.Repeat("-", 14)).Concat({"X" & vbTab & "Y" & vbTab}).
                              Concat(x.Select(Function(v, i) v.ToString(Globalization.CultureInfo.InvariantCulture) & vbTab & (0.9 * t(i)).ToString(Globalization.CultureInfo.InvariantCulture) & vbTab)))
        Dim alpha As String = "", note As String = ""
        Ui.Once("SC30T_settings", Sub(f)
                                         Dim d = CType(f, SC30T_settings)
                                         d.refSampleTextBox.Text = file
                                         ' A search from 0 to 20 in steps of 0.1 covers the
                                         ' expected alpha².
                                         d.MinAlphaTextBox1.Text = "0" : d.MaxAlphaTextBox2.Text = "20" : d.StepsizeTextBox3.Text = "0.1"
                                         d.calctypeComboBox.SelectedIndex = 0
                                         d.calcAlphaButton.PerformClick()
                                         ' Both values are read before Cancel closes the dialog.
                                         alpha = d.AlphaTextBox4.Text : note = d.noteCalcAlpaLb.Text
                                         d.CancelButton2.PerformClick()
                                     End Sub)
        Try
            Ui.Run(Sub() Ui.MainForm.SC30TSettingsToolStripMenuItem.PerformClick())
        Finally
            ' The temporary file is deleted even when the dialog handler fails.
            IO.File.Delete(file)
        End Try
        Assert.StartsWith("Alpha² calculated", note)
        ' With A's row sums between 0.015 and 0.025, alpha² = 0.1 / row sum lies between 0.1 /
        ' 0.025 = 4 and 0.1 / 0.015, about 6.67, hence the bounds 3.9 to 6.8.
        Assert.InRange(Single.Parse(alpha), 3.9F, 6.8F)
    End Sub

    <Fact>
    Public Sub Sc30tSettingsSetANewAMatrixFile()
        Device.Ensure()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "A_new_" & Process.GetCurrentProcess().Id & ".txt")
        ' Copied under a new name, so the dialog takes on a file distinct from the shipped matrix.
        IO.File.Copy(AppDomain.CurrentDomain.BaseDirectory & "Amatrix_31x31.txt", file, True)
        Ui.Once("SC30T_settings", Sub(f)
                                         Dim d = CType(f, SC30T_settings)
                                         d.SC30T_Amat_RadioButton.Checked = True
                                         d.AMatrixTB.Text = file
                                         d.startWaveTextBox.Text = "400" : d.endWaveTextBox.Text = "700"
                                         d.detectorComboBox1.SelectedIndex = 0
                                         d.OKButton1.PerformClick()
                                     End Sub)
        Try
            Ui.Run(Sub() Ui.MainForm.SC30TSettingsToolStripMenuItem.PerformClick())
            Assert.Equal(IO.Path.GetFileName(file), SC30TSet.Default.AMatrixName)
            ' The dialog copies the chosen file into the program's base directory under the same
            ' file name.
            Assert.True(IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & IO.Path.GetFileName(file)))
            Assert.False(SC30TSet.Default.AutoAMat_Select)
            ' the next connect takes the matrix of the settings, for the sensor chosen there
            Dim name As String = "", a0 As Single, a1 As Single, norm As Boolean, size As Integer
            ' Queries the matrix features the next connect would use; the range comes back as a0 =
            ' 400 and a1 = 700.
            Assert.Equal(1, Ui.Run(Function() special_function.GetAMatrixFeature(Ui.MainForm.instance_common_spectrometer, name, a0, a1, norm, size)))
            Assert.Equal({400.0F, 700.0F}, {a0, a1})
        Finally
            ' Restores automatic A-matrix selection for later tests and removes both copies of the
            ' file.
            SC30TSet.Default.AutoAMat_Select = True
            IO.File.Delete(AppDomain.CurrentDomain.BaseDirectory & IO.Path.GetFileName(file))
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub MissingAMatrixFileLeavesNoDataset()
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        Dim wrap As New SC30TWrapper()
        ' Runs on the UI thread, because the failure is reported as a shown message.
        Ui.Run(Sub() wrap.readAMatrix("/nonexistent/Amatrix.txt", "t"c, False, 400, 700))
        Assert.False(wrap.dataset_isAvailable())
        Assert.Contains(Ui.Shown, Function(s) s.Contains("Error in read A Matrix for SC30T:cannot open A-matrix file"))
    End Sub

    <Fact>
    Public Sub Sc30ExpandsEachMatrixRowToFourPixelsUpToTheLast()
        ' a unit matrix leaves a flat spectrum as it is, over all 4 * 3 pixels
        Dim unit(2, 2) As Double
        For i = 0 To 2 : unit(i, i) = 1 : Next
        Dim corrected As Double() = special_function.sc30_calculation(Enumerable.Repeat(5.0, 12).ToArray(), unit, 1, 0, 1)
        Assert.Equal(Enumerable.Repeat(5.0, 12), corrected.Select(Function(v) Math.Round(v, 6)))
    End Sub

    <Fact>
    Public Sub SavitzkyGolayFilterKeepsEachValueAtItsWindowCentre()
        Dim x = Enumerable.Range(0, 12).Select(Function(i) CDbl(i)).ToArray()
        For Each w In {3, 5}
            Dim outX() As Double = Nothing, outY() As Double = Nothing
            special_function.SavitzkyGolayFilter(x, x.Select(Function(v) v * v).ToArray(), w, 2, outX, outY)
            ' a parabola is fitted exactly: each value is the one at its window's centre, beside that x
            Dim centres = Enumerable.Range(w \ 2, 12 - w).Select(Function(i) CDbl(i)).ToArray()
            ' A degree-2 fit reproduces x² exactly, so after rounding each output equals the
            ' square of its centre.
            Assert.Equal(centres.Select(Function(v) v * v), outY.Select(Function(v) Math.Round(v, 6)))
            Assert.Equal(centres, outX)
        Next
    End Sub

    <Fact>
    Public Sub SavitzkyGolayDialogStaysOpenAfterAnEvenWindow()
        Dim afterEven As DialogResult
        Ui.Once("SavitzkyGolay", Sub(f)
                                     Dim d = CType(f, SavitzkyGolay)
                                     ' An even width is refused: the OK click leaves DialogResult
                                     ' at None and keeps the dialog open for another try.
                                     d.windowSizeSGTextBox1.Text = "4"
                                     d.SG_ok_Button.PerformClick()
                                     afterEven = d.DialogResult
                                     d.windowSizeSGTextBox1.Text = "31"
                                     d.SG_ok_Button.PerformClick()
                                 End Sub)
        Try
            Ui.Run(Sub() Ui.MainForm.SavitzkyGolayToolStripMenuItem.PerformClick())
            Assert.Equal(DialogResult.None, afterEven)
            Assert.Equal(31, savitzkyGolay_size)
        Finally
            ' Reset to 33, so later tests see that width again.
            savitzkyGolay_size = 33
        End Try
    End Sub

    <Fact>
    Public Sub Sc30CannotBeSwitchedOnWithoutADataset()
        Device.Ensure()
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        ' Item 4 is the SC30 entry; without a dataset its check is undone at once and a message
        ' explains why.
        Ui.Run(Sub() Ui.MainForm.clb_curvefitting.SetItemChecked(4, True))
        Assert.False(Ui.Run(Function() Ui.MainForm.clb_curvefitting.GetItemChecked(4)))
        Assert.Contains(Ui.Shown, Function(s) s.Contains("SC30 cannot be activated because SC30 dataset is not available"))
    End Sub

    <Fact>
    Public Sub Sc30WithItsSettingsCorrectsTheReferenceOfADeviceWithSectio08()
        ' The class device is stopped first, because this test starts its own SDCM2.
        Device.Release()
        ' an SDCM2 whose comment says Sectio:08: its SC30 blocks 0..8 (1 KB each) hold a 62 x 62 unit matrix (rows "v;v;...;C;")
        Dim rows = Enumerable.Range(0, 62).Select(Function(i) String.Join("", Enumerable.Range(0, 62).Select(Function(j) If(i = j, "1;", "0;"))) & "C;")
        Dim data = String.Join("", rows)
        Dim comment = ("UV/VIS-SYSTEM*Factor:0.65*COL:1__ROW:0__67123457;4_***_***SIMULATED__********SDCM_VIS16*" &
            "Sectio:08*NumberOfSubpixels:10_*minWavelength:350_*maxWavelength:1050*SC30_Staerke:0.08_SC30_Konvergenz:1.5_*" &
            "SC30_Fuss:3__SC30minWavelength:330_*SC30maxWavelength:1080*SpectrometerType:T*").PadRight(1024, "*"c)
        ' The 7812 characters fill eight 1024-character blocks, sc30_0 to sc30_7, with Math.Min
        ' cutting the last block to the 644 characters left over; the comment is padded to exactly
        ' 1024 characters with '*'.
        Devices.Start("sdcm2", "67123457", 90, {"comment=" & comment}.Concat(Enumerable.Range(0, 8).Select(Function(i) "sc30_" & i & "=" & data.Substring(1024 * i, Math.Min(1024, data.Length - 1024 * i)))).ToArray())
        Try
            Devices.Connect()
            Dim common = Function() Ui.MainForm.instance_common_spectrometer
            ' The dataset read back from the blocks has 62 rows.
            Assert.Equal(62, Ui.Run(Function() common().SC30_dataset.GetLength(0)))
            ' With a dataset present, connecting checks item 4, SC30, without any click.
            Assert.True(Ui.Run(Function() Ui.MainForm.clb_curvefitting.GetItemChecked(4)))
            Ui.Once("SC30_settings", Sub(f)
                                            Dim d = CType(f, SC30_settings)
                                            d.tb_col_width.Text = "3" : d.tb_iteration.Text = "4" : d.tb_corr_factor.Text = "1"
                                            d.OK_Button.PerformClick()
                                        End Sub)
            Ui.Run(Sub() Ui.MainForm.SC30SettingsToolStripMenuItem.PerformClick())
            ' The iteration text "4" arrives as the integer setting.
            Assert.Equal(4, sc30_dia_iteration)
            Ui.Run(Sub() Ui.MainForm.tbar_dark.PerformClick())
            Ui.WaitFor(Function() Ui.MainForm.tbar_reference.Enabled)
            Ui.Run(Sub() Ui.MainForm.tbar_reference.PerformClick())
            Ui.WaitFor(Function() common().reference_output_with_SC30 IsNot Nothing)
            ' The SC30-corrected reference keeps the length of the restructured raw reference.
            Assert.Equal(Ui.Run(Function() common().reference_output_from_spectrometer_restructured.Length), Ui.Run(Function() common().reference_output_with_SC30.Length))
        Finally
            ' Connected is forced True, so Release also disconnects this SDCM2 before stopping all
            ' devices and clearing the flag; the next Ensure then reconnects the SDCM3.
            Device.Connected = True
            Device.Release()
        End Try
    End Sub

    <Fact>
    Public Sub Sc30tAMatricesAreFoundForTheNirAndSdcm2Devices()
        ' Frees the class device, so the extended set of devices can start.
        Device.Release()
        Devices.WithExtendedDevices(Sub()
            Assert.DoesNotContain(Ui.Shown, Function(s) s.Contains("SC30T") OrElse s.Contains("A-Matrix") OrElse s.Contains("A matrix"))
            Assert.True(Ui.Run(Function() Ui.MainForm.VIS_SC30T.dataset_isAvailable()))
            Assert.True(Ui.Run(Function() Ui.MainForm.NIR_SC30T.dataset_isAvailable()))
            ' the NIR matrix (1000..1600 nm) cut to the device's range, from 1080 nm
            Assert.Equal({1080.0F, 1600.0F}, Ui.Run(Function() {Ui.MainForm.NIR_SC30T.getXWaveA().First(), Ui.MainForm.NIR_SC30T.getXWaveA().Last()}))
        End Sub)
    End Sub
End Class
