Imports SPECview_7_1.GUI

''' <summary>
''' Graph jobs of the main window on dark spectra measured from a simulated SDCM3 (256 pixels):
''' export as text, Excel and image and Read File back, the clear modes, axes, data logger, print.
''' </summary>
Public Class GraphTests
    Implements IClassFixture(Of GraphTests.Device)

    ''' <summary>
    ''' All exports of the class go into this one folder, named by the process id under the temp
    ''' folder. CreateDirectory also succeeds when the folder already exists, so a run with the same
    ''' id overwrites files instead of failing.
    ''' </summary>
    Private Shared ReadOnly Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "graph" & Process.GetCurrentProcess().Id)).FullName

    ''' <summary>One connected device for the class.</summary>
    Public Class Device
        Implements IDisposable
        ''' <summary>
        ''' xUnit builds this fixture once before the first test of the class and disposes it after
        ''' the last. All tests therefore share one simulated SDCM3 on port 90 and one chart, which
        ''' is why most tests start with ClearAll.
        ''' </summary>
        Public Sub New()
            Devices.Start("sdcm3", "67123456", 90)
            Devices.Connect()
            ' The Dark button turning enabled marks the connection as finished. The tests click it
            ' straight away, so the constructor must not return before that.
            Ui.WaitFor(Function() Ui.MainForm.tbar_dark.Enabled)
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Devices.Disconnect()
            Devices.StopAll()
        End Sub
    End Class

    ''' <summary>Checks the named series in the series list and presses OK.</summary>
    Private Shared Sub AnswerSeries(ParamArray names As String())
        ' Every item of the list is set: items whose text is in names are checked and the rest
        ' unchecked, so nothing left checked by an earlier dialog leaks in. A name not in the list
        ' checks nothing, and OK is pressed anyway.
        Ui.Once("list_graph_series", Sub(f)
                                           Dim d = CType(f, list_graph_series)
                                           For i = 0 To d.cb_graph_list.Items.Count - 1
                                               d.cb_graph_list.SetItemChecked(i, names.Contains(d.cb_graph_list.Items(i).ToString()))
                                           Next
                                           d.OK_Button.PerformClick()
                                       End Sub)
    End Sub

    ''' <summary>Clear All (answered Yes), as each test starts: empty chart, counters and parameters reset.</summary>
    Private Shared Sub ClearAll()
        Ui.Run(Sub() Ui.MainForm.mbar_all.PerformClick())
        ' Messages from earlier steps are dropped here, so a later Ui.Shown(0) or Ui.Shown.Last()
        ' refers only to this test's messages.
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
    End Sub

    Private Shared Function Dark() As String
        Ui.Run(Sub() Ui.MainForm.tbar_dark.PerformClick())
        ' The new measurement is taken to be the last series of the chart. Its name carries the
        ' program's running counter, so tests keep the returned name instead of writing it out.
        Return Ui.Run(Function() Ui.MainForm.Chart1.Series(Ui.MainForm.Chart1.Series.Count - 1).Name)
    End Function

    Private Shared Function Names() As String()
        Return Ui.Run(Function() Ui.MainForm.Chart1.Series.Select(Function(s) s.Name).ToArray())
    End Function

    ''' <summary>The series' points as the exports write them (ToString, 15 digits).</summary>
    Private Shared Function Points(ByVal name As String) As String()()
        ' Points are compared as text, one x/y pair per point, so a read-back must reproduce the
        ' same text of each number, not merely a close value.
        Return Ui.Run(Function() Ui.MainForm.Chart1.Series(name).Points.Select(Function(p) New String() {p.XValue.ToString(), p.YValues(0).ToString()}).ToArray())
    End Function

    ''' <summary>File -> Read File of the file: its one curve is plotted as name_Read with the same points.</summary>
    Private Shared Sub ReadBack(ByVal file As String, ByVal name As String)
        ' The file answer is set before the menu click so the open dialog gets it. Shown is
        ' cleared so that the Assert.Empty below means Read File raised no message.
        Ui.AnswerFile(file)
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        Ui.Run(Sub() Ui.MainForm.ReadFileToolStripMenuItem.PerformClick())
        Assert.Empty(Ui.Shown)
        Assert.Equal({name, name & "_Read"}, Names())
        Assert.Equal(Points(name), Points(name & "_Read"))
    End Sub

    <Fact>
    Public Sub SeriesSavedAsTextReadsBackTheSamePoints()
        ClearAll()
        Dim name = Dark()
        Dim file = IO.Path.Combine(Folder, "dark.txt")
        Ui.AnswerFile(file)
        AnswerSeries(name)
        Ui.Run(Sub() Ui.MainForm.mbar_save_text.PerformClick())
        ' The save finishes after the click returns, so the test polls until the shared completion
        ' flag is set and a message has appeared.
        Ui.WaitFor(Function() export_measurement_data.bool_save_completed AndAlso Ui.Shown.Count > 0)
        Assert.Contains("Text save operation completed", Ui.Shown(0))
        ReadBack(file, name)
    End Sub

    <Fact>
    Public Sub SeriesSavedAsExcelReadsBackTheSamePoints()
        ClearAll()
        Dim name = Dark()
        Dim file = IO.Path.Combine(Folder, "dark.xlsx")
        Ui.AnswerFile(file, 2)
        AnswerSeries(name)
        ' Choosing "Excel file" in the export combo box starts the export by itself; there is no
        ' menu click as in the text test.
        Ui.Run(Sub() Ui.MainForm.cb_export_graph.SelectedItem = "Excel file")
        Ui.WaitFor(Function() export_measurement_data.bool_save_completed AndAlso Ui.Shown.Count > 0)
        Assert.Contains("Excel save operation completed", Ui.Shown(0))
        ReadBack(file, name)
    End Sub

    <Fact>
    Public Sub CopyToClipboardPutsTheSeriesOnIt()
        ClearAll()
        Dim name = Dark()
        AnswerSeries(name)
        Ui.Run(Sub() Ui.MainForm.CopyToClipboardToolStripMenuItem.PerformClick())
        Assert.Contains("Data copied to clipboard!", Ui.Shown.Last())
        Dim text = Ui.Run(Function() Clipboard.GetText())
        ' The clipboard starts with a header of two columns per series: the name, two spaces, then
        ' "(x values)" or "(y values)". Tab-separated x and y rows follow, and each value ends in
        ' a tab, as the check on the first point shows.
        Assert.Contains(name & "  (x values)" & vbTab & name & "  (y values)", text)
        Assert.Contains(Points(name)(0)(0) & vbTab & Points(name)(0)(1) & vbTab, text)
    End Sub

    <Fact>
    Public Sub ChartSavedAsImageFile()
        ClearAll()
        Dark()
        Dim file = IO.Path.Combine(Folder, "chart.png")
        Ui.AnswerFile(file, 2)
        Ui.Run(Sub() Ui.MainForm.mbar_save_image.PerformClick())
        Using image = Drawing.Image.FromFile(file)
            Assert.Equal(Drawing.Imaging.ImageFormat.Png, image.RawFormat)
            Assert.Equal(Ui.Run(Function() Ui.MainForm.Chart1.Width), image.Width)
        End Using
    End Sub

    <Fact>
    Public Sub ClearLastRemovesTheNewestSeries()
        ClearAll()
        Dim first = Dark()
        Dark()
        ' With two darks on the chart, only the first survives Clear Last, so the newest series is
        ' the one removed.
        Ui.Run(Sub() Ui.MainForm.mbar_last.PerformClick())
        Assert.Equal({first}, Names())
    End Sub

    <Fact>
    Public Sub ClearSelectionRemovesTheCheckedSeries()
        ClearAll()
        Dim first = Dark(), second = Dark(), third = Dark()
        ' Only the middle series is checked in the list that Clear Selection opens, so the first
        ' and third must remain, in their order.
        AnswerSeries(second)
        Ui.Run(Sub() Ui.MainForm.mbar_selection.PerformClick())
        Assert.Equal({first, third}, Names())
    End Sub

    <Fact>
    Public Sub ClearAllEmptiesTheChart()
        ClearAll()
        Dark()
        Dark()
        ClearAll()
        Assert.Empty(Names())
    End Sub

    <Fact>
    Public Sub ClearAlwaysKeepsOnlyTheNewestMeasurement()
        ClearAll()
        Dark()
        Try
            ' From here on, Clear Always keeps only the newest measurement. The Finally empties
            ' the chart even when the assert fails, because the fixture's chart is shared with the
            ' tests that follow.
            Ui.Run(Sub() Ui.MainForm.mbar_always.PerformClick())
            Dim name = Dark()
            Assert.Equal({name}, Names())
        Finally
            ClearAll()
        End Try
    End Sub

    <Fact>
    Public Sub AxesPropertiesSetTheYRange()
        ClearAll()
        Dark()
        Ui.Once("graph_formatting", Sub(f)
                                          Dim d = CType(f, graph_formatting)
                                          ' With the range check box unchecked, the typed 0 and
                                          ' 5000 become the Y axis minimum and maximum, which the
                                          ' two asserts after the click read back.
                                          d.chb_yaxis_range.Checked = False
                                          d.tb_yaxis_min.Text = "0"
                                          d.tb_yaxis_max.Text = "5000"
                                          d.OK_Button.PerformClick()
                                      End Sub)
        Ui.Run(Sub() Ui.MainForm.tbar_axes_properties.PerformClick())
        Assert.Equal(5000.0, Ui.Run(Function() Ui.MainForm.Chart1.ChartAreas(0).AxisY.Maximum))
        Assert.Equal(0.0, Ui.Run(Function() Ui.MainForm.Chart1.ChartAreas(0).AxisY.Minimum))
    End Sub

    <Fact>
    Public Sub DataSeriesPropertiesSetTheLineWidth()
        ClearAll()
        Dim name = Dark()
        Ui.Once("graph_data_series_formattting", Sub(f)
                                                       Dim d = CType(f, graph_data_series_formattting)
                                                       d.nud_line_width.Value = 3
                                                       d.OK_Button.PerformClick()
                                                   End Sub)
        Ui.Run(Sub() Ui.MainForm.DataSeriesPropertiesToolStripMenuItem.PerformClick())
        Assert.Equal(3, Ui.Run(Function() Ui.MainForm.Chart1.Series(name).BorderWidth))
    End Sub

    <Fact>
    Public Sub EditGraphTitleSetsTheChartTitle()
        Ui.TypeIn("Lamp test")
        Ui.Run(Sub() Ui.MainForm.EditGraphTitleToolStripMenuItem.PerformClick())
        Assert.Equal("Lamp test", Ui.Run(Function() Ui.MainForm.Chart1.Titles(0).Text))
    End Sub

    <Fact>
    Public Sub XAxisInPixelsThenWavelength()
        ClearAll()
        Dark()
        Ui.Run(Sub() Ui.MainForm.PixelToolStripMenuItem.PerformClick())
        Assert.Equal("Pixel number", Ui.Run(Function() Ui.MainForm.Chart1.ChartAreas(0).AxisX.Title))
        ' The SDCM3's 256 pixels are numbered from 0, so the pixel axis ends at 255.
        Assert.Equal(255.0, Ui.Run(Function() Ui.MainForm.Chart1.ChartAreas(0).AxisX.Maximum))
        Ui.Run(Sub() Ui.MainForm.WavelengthToolStripMenuItem.PerformClick())
        Assert.Equal("Wavelength [nm]", Ui.Run(Function() Ui.MainForm.Chart1.ChartAreas(0).AxisX.Title))
    End Sub

    <Fact>
    Public Sub DataLoggerReceivesThePlottedRows()
        ClearAll()
        Ui.Run(Sub() Ui.MainForm.tbar_data_log.PerformClick())
        Try
            ' Rows already in the logger are counted first, leaving out the new-row placeholder,
            ' so that only rows added by this Dark are compared with the series.
            Dim before = Ui.Run(Function() SPECview_7_1.My.MyProject.Forms.data_logger.dgv_data_logger.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
            Dim name = Dark()
            Dim rows = Ui.Run(Function() SPECview_7_1.My.MyProject.Forms.data_logger.dgv_data_logger.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Skip(before).Select(Function(r) New String() {CStr(r.Cells(0).Value), CStr(r.Cells(1).Value)}).ToArray())
            Assert.Equal(Points(name), rows)
        Finally
            ' The logger is closed even on failure, so later measurements on the shared fixture
            ' run without it open.
            Ui.Run(Sub() SPECview_7_1.My.MyProject.Forms.data_logger.Close())
        End Try
    End Sub

    ''' <summary>The print dialog's default printer is the PDF printer (cups-pdf), which writes into ~/PDF of the user.</summary>
    <Fact>
    Public Sub PrintWritesAPdfThroughThePdfPrinter()
        ClearAll()
        Dark()
        ' The home folder is the sixth field of the current user's line in /etc/passwd; First
        ' throws if the user has no line there.
        Dim home = IO.File.ReadLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(p) p(0) = Environment.UserName)(5)
        Dim pdfs = IO.Path.Combine(home, "PDF")
        ' PDFs already in the folder are remembered, so only a file made by this print counts.
        Dim before = If(IO.Directory.Exists(pdfs), IO.Directory.GetFiles(pdfs), New String() {})
        Ui.AnswerFile("")
        Ui.Run(Sub() Ui.MainForm.PrintToolStripButton.PerformClick())
        Dim made As String() = {}
        Dim sw = Stopwatch.StartNew()
        ' The PDF printer writes its file some time after the click, so the folder is polled every
        ' 200 ms for at most 30 seconds.
        Do While made.Length = 0 AndAlso sw.ElapsedMilliseconds < 30000
            Threading.Thread.Sleep(200)
            If IO.Directory.Exists(pdfs) Then made = IO.Directory.GetFiles(pdfs, "*.pdf").Except(before).ToArray()
        Loop
        Assert.Single(made)
        Assert.StartsWith("%PDF", IO.File.ReadAllText(made(0)).Substring(0, 4))
    End Sub
End Class
