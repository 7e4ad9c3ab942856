Imports SPECview_7_1.GUI

''' <summary>
''' Spectrometer properties (shown, and edited behind the super-user password), the sensor settings
''' and the detector temperature control, driven as a user does against the simulated spectrometer.
''' </summary>
Public Class PropertiesTests
    ''' <summary>
    ''' The super-user password that both prompts accept. AWrongPasswordLeavesTheDialogClosed types
    ''' the same letters in lower case and expects a rejection, so the check is case-sensitive.
    ''' </summary>
    Private Const Password As String = "LIGA-KIT"
    ''' <summary>
    ''' A text file of key=value lines that Stored reads. The flash tests use it to see what
    ''' actually reached the simulated device, not what the dialog still shows.
    ''' </summary>
    Private Const State As String = "/tmp/spectrometer90.state"
    ''' <summary>
    ''' One slot for the whole class, written by InDialog's handlers on the UI thread and read by
    ''' Click on the test thread. A second failing dialog in the same click overwrites the first.
    ''' </summary>
    Private Shared failure As Exception
    ''' <summary>
    ''' The fit backups and temperature logs are looked for here, under the user's Personal folder.
    ''' </summary>
    Private Shared ReadOnly Folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "SPECview")

    ''' <summary>Acts in a dialog when it opens; a failure is kept and the dialog closed, so no run hangs.</summary>
    Private Shared Sub InDialog(ByVal name As String, ByVal act As Action(Of Form))
        ' Ui.Dialogs is keyed by form type name, so a later InDialog for the same name replaces
        ' this handler. Ui's timer calls it when a visible form of that type appears.
        Ui.Dialogs(name) = Sub(f)
            Try
                act(f)
            Catch ex As Exception
                ' A failure is only recorded here; Click rethrows it once Ui.Run has returned.
                failure = ex
                ' Closing the form lets a modal ShowDialog return. Otherwise the menu handler, and
                ' with it Ui.Run, would wait on the dialog forever.
                If f.Visible Then f.Close()
            End Try
        End Sub
    End Sub

    ''' <summary>Clicks a menu item or toolbar button; InDialog handlers set in setup act in what opens.</summary>
    Private Shared Sub Click(ByVal item As String, ByVal setup As Action)
        ' Cleared first so that a failure left over from an earlier click does not fail this one.
        failure = Nothing
        Ui.Run(Sub()
            ' A snapshot of the keys, so the Finally below removes just the handlers that setup
            ' added and keeps any that were registered earlier.
            Dim before = Ui.Dialogs.Keys.ToList()
            Try
                setup()
                ' The item is looked up by name as a non-public instance property of GUI on the
                ' main form. PerformClick runs its handler synchronously, so any modal dialog it
                ' opens is shown and answered by Ui's timer before this line returns.
                CType(GetType(SPECview_7_1.GUI).GetProperty(item, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Ui.MainForm), ToolStripItem).PerformClick()
            Finally
                ' This runs even when the click throws, so no handler stays behind to act in a
                ' dialog of a later test.
                For Each key In Ui.Dialogs.Keys.Except(before).ToList()
                    Ui.Dialogs.Remove(key)
                Next
            End Try
        End Sub)
        ' Thrown on the test thread, after Ui.Run, with the dialog's exception as the inner one.
        If failure IsNot Nothing Then Throw New Exception("in a dialog", failure)
    End Sub

    ''' <summary>
    ''' Searches every nested container below f. A name that matches nothing makes the index throw;
    ''' with several matches the first is used.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Every descendant of c, depth-first, each control followed by its own children. It is used
    ''' where the wanted controls have no name to find, as in the file dialog.
    ''' </summary>
    Private Shared Function All(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    ''' <summary>
    ''' Returns an action instead of acting, so that it runs inside a Click setup, where handlers
    ''' must be registered before the click. If the prompt is still visible after OK, Cancel closes
    ''' it so the click cannot hang.
    ''' </summary>
    Private Shared Function Password_typed(ByVal prompt As String, ByVal text As String) As Action
        Return Sub() InDialog(prompt, Sub(f)
            Ctl(Of TextBox)(f, "tb_pass").Text = text
            Ctl(Of Button)(f, "OK_Button").PerformClick()
            If f.Visible Then Ctl(Of Button)(f, "Cancel_Button").PerformClick()
        End Sub)
    End Function

    ''' <summary>Edit properties: the password, then act in the properties dialog and close it with OK.</summary>
    Private Shared Sub EditProperties(ByVal act As Action(Of Form))
        ' Both handlers are registered before the menu is clicked: the password prompt opens
        ' first, and the properties dialog only after it is accepted.
        Click("mbar_EditProperties", Sub()
            Password_typed("password_properties", Password)()
            InDialog("spectrometer_properties", Sub(f)
                act(f)
                ' act runs first, so everything it flashes is done while the dialog is open; this
                ' button then closes it.
                Ctl(Of Button)(f, "bt_spec_prop").PerformClick()
            End Sub)
        End Sub)
    End Sub

    ''' <summary>
    ''' Reading the device again refills general_properties. Assertions made after it check what was
    ''' written to the device, not what the dialog still held.
    ''' </summary>
    Private Shared Sub Reconnect()
        Devices.Disconnect()
        Devices.Connect()
    End Sub

    ''' <summary>
    ''' Takes the first line starting with key and "="; Substring skips both. For example,
    ''' "comment=abc" with key "comment" gives "abc". With no such line, First throws.
    ''' </summary>
    Private Shared Function Stored(ByVal key As String) As String
        Return IO.File.ReadAllLines(State).First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1)
    End Function

    <Fact>
    Public Sub ShowPropertiesShowsTheValuesReadAtConnectReadOnly()
        ' The values are read on the UI thread into locals and asserted on the test thread, after
        ' the dialog has been closed with bt_spec_prop.
        WithDevice("sdcm3", "67123456", Sub()
            Dim serial As String = "", fit1 As String = "", enabled As Boolean = True
            Click("mbar_ShowProperties", Sub() InDialog("spectrometer_properties", Sub(f)
                serial = Ctl(Of TextBox)(f, "tb_serial_uv").Text
                fit1 = Ctl(Of TextBox)(f, "tb_fit1_uv").Text
                ' A disabled fit group shows that the Show dialog offers the fits read-only.
                enabled = Ctl(Of GroupBox)(f, "gb_poly_fit_uv").Enabled
                Ctl(Of Button)(f, "bt_spec_prop").PerformClick()
            End Sub))
            ' Trim allows the serial field to carry padding.
            Assert.Equal("67123456", serial.Trim())
            Assert.Equal(instance_common_spectrometer.general_properties._fit_1.ToString(), fit1)
            Assert.False(enabled)
        End Sub)
    End Sub

    <Theory>
    <InlineData("sdcm3", "67123456", "uv")>
    <InlineData("bim", "24596064", "nir")>
    Public Sub SetFitsWritesTheDeviceAfterBackingUpTheOldFits(ByVal electronics As String, ByVal number As String, ByVal tab As String)
        ' Each row pairs an electronics with its tab: uv controls on SDCM3, nir controls on BIM.
        WithDevice(electronics, number, Sub()
            EditProperties(Sub(f)
                Ctl(Of TextBox)(f, "tb_fit0_" & tab).Text = "333.5"
                Ctl(Of Button)(f, "Bt_flash_fit_" & tab).PerformClick()
            End Sub)
            ' The backup's name holds the serial number and ends in _poly_fit.txt; Assert.Single
            ' needs exactly one such file in Folder.
            Dim backup = IO.Directory.GetFiles(Folder, "*" & number & "*_poly_fit.txt")
            Assert.Single(backup)
            ' The backup starts with the old FIT0 line, a tab after the label.
            Assert.StartsWith("FIT0: " & vbTab, IO.File.ReadAllText(backup(0)))
            Reconnect()
            ' 333.5 is exact as a Single, so the round trip through the device compares equal.
            Assert.Equal(333.5F, instance_common_spectrometer.general_properties._fit_0)
        End Sub)
    End Sub

    <Theory>
    <InlineData("sdcm3", "67123456", "uv", "2V")>
    <InlineData("bim", "24596064", "nir", "4V")>
    Public Sub SetAdcWritesRangeAndOffset(ByVal electronics As String, ByVal number As String, ByVal tab As String, ByVal range As String)
        WithDevice(electronics, number, Sub()
            EditProperties(Sub(f)
                ' The range items differ per electronics: "2V" is offered for SDCM3 and "4V" for
                ' BIM.
                Ctl(Of ComboBox)(f, "cmb_adc_range_" & tab).SelectedItem = range
                Ctl(Of TextBox)(f, "tb_adc_offset_" & tab).Text = "25"
                Ctl(Of Button)(f, "bt_adc_" & tab).PerformClick()
            End Sub)
            Reconnect()
            Assert.Equal(range, instance_common_spectrometer.general_properties._adc_voltage_range)
            Assert.Equal(25, instance_common_spectrometer.general_properties._adc_offset)
        End Sub)
    End Sub

    ''' <summary>
    ''' The flashed comment keeps every field at its place: a longer value is cut to the field's width,
    ''' a shorter one filled with '_'.
    ''' </summary>
    <Theory>
    <InlineData("sdcm3", "67123456", "uv")>
    <InlineData("bim", "24596064", "nir")>
    Public Sub FlashCommentKeepsTheFieldWidths(ByVal electronics As String, ByVal number As String, ByVal tab As String)
        WithDevice(electronics, number, Sub()
            EditProperties(Sub(f)
                Ctl(Of TextBox)(f, "tb_sc30_factor_" & tab).Text = "0.123456"
                Ctl(Of TextBox)(f, "tb_sc30_col_width_" & tab).Text = "7"
                Ctl(Of Button)(f, "bt_flash_1k_" & tab).PerformClick()
            End Sub)
            Dim comment = Stored("comment")
            ' The stored comment has a fixed length of 1024 characters, whatever was typed.
            Assert.Equal(1024, comment.Length)
            ' The factor "0.123456" is cut to its field of four characters at offset 21, giving
            ' "0.12".
            Assert.Equal("0.12", comment.Substring(21, 4))
            ' The width "7" is filled with two '_' to its field of three characters at offset 30.
            Assert.Equal("7__", comment.Substring(30, 3))
            ' The serial number without its first two digits, for example "67123456" gives
            ' "123456", sits in six characters at offset 42.
            Assert.Equal(number.Substring(2), comment.Substring(42, 6))
            Reconnect()
            Assert.Equal(7, instance_common_spectrometer.string_comment_line_properties.i_sc30_column_width)
        End Sub)
    End Sub

    ''' <summary>
    ''' The SC30 file's tab-separated lines go to the device as "value;value;C;" filled with '*' to the
    ''' electronics' block (4096 characters on SDCM3, 1024 on BIM).
    ''' </summary>
    <Theory>
    <InlineData("sdcm3", "67123456", "uv", 4096)>
    <InlineData("bim", "24596064", "nir", 1024)>
    Public Sub FlashSc30DatasetFromAFile(ByVal electronics As String, ByVal number As String, ByVal tab As String, ByVal block As Integer)
        Dim file = IO.Path.GetTempFileName()
        ' The second line has a leading and a trailing space, which the expected flash
        ' ("401;0.97") shows are trimmed.
        IO.File.WriteAllLines(file, {"400" & vbTab & "0.98", " 401" & vbTab & "0.97 "})
        WithDevice(electronics, number, Sub()
            Dim status As String = ""
            EditProperties(Sub(f)
                ' The file is chosen in the open dialog; the section count (none in the comment) is asked.
                InDialog("DialogForm", Sub(d)
                    ' Of the file dialog's combo boxes, the file name is typed into the first one
                    ' that is exactly a ComboBox with the editable DropDown style.
                    All(d).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                    ' "&" is removed because it marks the mnemonic in the button's text.
                    All(d).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                End Sub)
                ' The input box for the section count is accepted with OK as it is; nothing is
                ' typed into it.
                InDialog("Form", Sub(d) All(d).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick())
                Ctl(Of Button)(f, "bt_Sc30_flash_" & tab).PerformClick()
                ' The status label is read before the dialog closes.
                status = Ctl(Of Label)(f, "lb_sc30_flash_" & tab).Text
            End Sub)
            ' the entered section count (8) is the one flashed
            Assert.Equal("Section: (8/8) succeded", status)
            Dim sc30 = Stored("sc30_0")
            Assert.Equal(block, sc30.Length)
            ' "400;0.98;C;" is 11 characters, so the two records take 22. The rest is '*': for
            ' example 4096 - 22 = 4074 stars on SDCM3.
            Assert.Equal("400;0.98;C;401;0.97;C;" & New String("*"c, block - 22), sc30)
        End Sub)
    End Sub

    <Fact>
    Public Sub SetControlWritesTheTecSettingsOfABim()
        ' The TEC fields are edited on the nir tab of a BIM.
        WithDevice("bim", "24596064", Sub()
            EditProperties(Sub(f)
                Ctl(Of TextBox)(f, "tb_p_nir").Text = "12.5"
                Ctl(Of TextBox)(f, "tb_i_nir").Text = "0.4"
                Ctl(Of TextBox)(f, "tb_nom_temp_nir").Text = "25.5"
                Ctl(Of ComboBox)(f, "cmb_temp_control_nir").SelectedItem = "On"
                Ctl(Of Button)(f, "bt_temp_nir").PerformClick()
            End Sub)
            Reconnect()
            With instance_common_spectrometer.general_properties
                Assert.Equal(12.5F, .tec_p_factor)
                Assert.Equal(0.4F, .tec_i_factor)
                Assert.Equal(25.5F, .tec_nominal_temperature)
                Assert.Equal("On", .tec_control_status)
            End With
        End Sub)
    End Sub

    <Theory>
    <InlineData("mbar_EditProperties", "password_properties", "spectrometer_properties")>
    <InlineData("mbar_sensor_settings", "password_box", "Image_sensor")>
    Public Sub AWrongPasswordLeavesTheDialogClosed(ByVal item As String, ByVal prompt As String, ByVal dialog As String)
        Dim opened As Boolean = False
        ' Ui's timer adds to Shown on the UI thread, so it is cleared under the same lock.
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        Click(item, Sub()
            Password_typed(prompt, "liga-kit")()
            ' The handler is registered anyway: if the dialog did open, it would set opened and
            ' close the dialog, and the assertion below fails instead of the run hanging.
            InDialog(dialog, Sub(f)
                opened = True
                f.Close()
            End Sub)
        End Sub)
        Assert.False(opened)
        ' Ui keeps each message box as caption, ": " and text.
        Assert.Contains("Super-user: Invalid password", Ui.Shown)
    End Sub

    Private Shared Sub SensorSettings(ByVal act As Action(Of Image_sensor))
        Click("mbar_sensor_settings", Sub()
            Password_typed("password_box", Password)()
            InDialog("Image_sensor", Sub(f)
                ' The cast gives typed access to the Image_sensor controls. The dialog is closed
                ' with Close rather than an OK button.
                act(CType(f, Image_sensor))
                f.Close()
            End Sub)
        End Sub)
    End Sub

    <Fact>
    Public Sub SensorSettingsReadAndFlashBinningAndOversampling()
        WithDevice("sdcm3", "67123456", Sub()
            Dim read As String = ""
            SensorSettings(Sub(d)
                ' Concatenating with & turns the two SelectedItem values into text such as "1/1".
                read = d.cmb_pixel_binning_uv_vis.SelectedItem & "/" & d.cmb_oversampling_uv_vis.SelectedItem
                d.cmb_pixel_binning_uv_vis.SelectedItem = "2"
                d.cmb_oversampling_uv_vis.SelectedItem = "4"
                d.bt_flash.PerformClick()
            End Sub)
            Assert.Equal("1/1", read)
            Assert.Contains("Flash: Flash operation complete", Ui.Shown)
            Reconnect()
            ' The second opening only reads the values back, after Reconnect, without flashing.
            SensorSettings(Sub(d) read = d.cmb_pixel_binning_uv_vis.SelectedItem & "/" & d.cmb_oversampling_uv_vis.SelectedItem)
            Assert.Equal("2/4", read)
        End Sub)
    End Sub

    <Fact>
    Public Sub SensorSettingsOfAnotherElectronicsOnlyTellSo()
        WithDevice("bim", "24596064", Sub()
            Dim opened As Boolean = False
            SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
            ' On a BIM the dialog must not open; the two message boxes below are expected instead.
            SensorSettings(Sub(d) opened = True)
            Assert.False(opened)
            Assert.Contains(Ui.Shown, Function(s) s.Contains("Only compatible with SDCM3 electronics"))
            Assert.Contains("Image sensor settings: Please make sure that the spectrometer contains SDCM3 electronics", Ui.Shown)
        End Sub)
    End Sub

    ''' <summary>Toolbar → Detector temperature control: act in the dialog, then OK.</summary>
    Private Shared Sub TemperatureControl(ByVal act As Action(Of Temperature_control))
        Click("tbar_temp_control", Sub() InDialog("Temperature_control", Sub(f)
            act(CType(f, Temperature_control))
            ' The dialog's OK applies what act changed.
            CType(f, Temperature_control).OK_Button.PerformClick()
        End Sub))
    End Sub

    ''' <summary>
    ''' Used in Finally blocks to switch readout and logging off again after a test has turned them
    ''' on.
    ''' </summary>
    Private Shared Sub ReadoutOff()
        TemperatureControl(Sub(d)
            d.cb_temp_readout_on.Checked = False
            d.chb_temp_log.Checked = False
        End Sub)
    End Sub

    Private Shared ReadOnly Property Log As DataGridView
        Get
            ' The grid of the program's default temperature_data_log form. It is read only inside
            ' TemperatureControl or WaitFor, which run on the UI thread.
            Return SPECview_7_1.My.MyProject.Forms.temperature_data_log.dgv_temperature_log
        End Get
    End Property

    <Fact>
    Public Sub TemperatureControlSetsTheNominalValueAndTheTec()
        WithDevice("bim", "24596064", Sub()
            TemperatureControl(Sub(d)
                d.tb_nominal_temp.Text = "27.5"
                d.cb_temp_control_on.Checked = True
                d.cb_temp_readout_on.Checked = False
            End Sub)
            Dim nominal As String = "", tec As Boolean
            TemperatureControl(Sub(d)
                nominal = d.tb_nominal_temp.Text
                tec = d.cb_temp_control_on.Checked
            End Sub)
            ' The text is parsed with the invariant culture, so the dialog must show "27.5" with a
            ' point.
            Assert.Equal(27.5F, Single.Parse(nominal, Globalization.CultureInfo.InvariantCulture))
            Assert.True(tec)
        End Sub)
    End Sub

    <Fact>
    Public Sub AutomaticReadoutShowsTheTemperatureAndLogsIt()
        WithDevice("bim", "24596064", Sub()
            Try
                TemperatureControl(Sub(d)
                    ' A one-second interval, so that a reading arrives well within WaitFor's
                    ' 30-second limit.
                    d.tb_temperature_time_inteval.Text = "1"
                    d.cb_temp_readout_on.Checked = True
                    d.chb_temp_log.Checked = True
                    ' A row limit of 100 keeps an automatic save and clear from emptying the log
                    ' during this test.
                    d.temp_log_auto_save.Text = "100"
                End Sub)
                Ui.WaitFor(Function() Ui.MainForm.tb_temperature_result.Visible AndAlso Ui.MainForm.tb_temperature_result.Text.Contains("°C"))
                ' IsNewRow excludes the grid's blank entry row, so only a logged reading counts.
                Ui.WaitFor(Function() Log.Rows.Cast(Of DataGridViewRow).Any(Function(r) Not r.IsNewRow))
                Dim shown As Boolean, left As Integer
                TemperatureControl(Sub(d)
                    d.bt_show_log.PerformClick()
                    shown = Log.FindForm().Visible
                    d.bt_clear_log.PerformClick()
                    left = Log.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                    d.cb_temp_readout_on.Checked = False
                    d.chb_temp_log.Checked = False
                End Sub)
                Assert.True(shown)
                Assert.Equal(0, left)
            Finally
                ' The log form opened by bt_show_log is closed on the UI thread even when an
                ' assertion failed.
                Ui.Run(Sub() Log.FindForm().Close())
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub TheLogIsBackedUpAndClearedAtItsRowLimit()
        WithDevice("bim", "24596064", Sub()
            Try
                TemperatureControl(Sub(d)
                    d.tb_temperature_time_inteval.Text = "1"
                    d.cb_temp_readout_on.Checked = True
                    d.chb_temp_log.Checked = True
                    ' A row limit of 2 makes the program back up and clear the log after its
                    ' second reading.
                    d.temp_log_auto_save.Text = "2"
                End Sub)
                Ui.WaitFor(Function() IO.Directory.GetFiles(Folder, "*_temp_log.txt").Any())
            Finally
                ReadoutOff()
            End Try
            ' Single requires exactly one backup in Folder.
            Dim lines = IO.File.ReadAllLines(IO.Directory.GetFiles(Folder, "*_temp_log.txt").Single())
            Assert.Equal("Date" & vbTab & "Time" & vbTab & "Temperature [°C]", lines(0))
            ' The header plus the two rows that reached the limit make 3 lines.
            Assert.Equal(3, lines.Length)
        End Sub)
    End Sub

    <Fact>
    Public Sub TheReadoutStopsAt49Degrees()
        WithDevice("bim", "24596064", Sub()
            SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
            Try
                TemperatureControl(Sub(d)
                    ' A nominal 50 °C with the TEC on drives the readout above the limit in the
                    ' test's name.
                    d.tb_nominal_temp.Text = "50"
                    d.cb_temp_control_on.Checked = True
                    d.tb_temperature_time_inteval.Text = "1"
                    d.cb_temp_readout_on.Checked = True
                End Sub)
                Ui.WaitFor(Function() Ui.Shown.Any(Function(s) s.Contains("Caution: detector temperature: ")))
                ' thread_temperature_measurement is the program's measurement thread; once it has
                ' ended, the readout has stopped by itself.
                Ui.WaitFor(Function() Not thread_temperature_measurement.IsAlive)
            Finally
                ReadoutOff()
            End Try
        End Sub)
    End Sub
End Class
