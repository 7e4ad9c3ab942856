Imports SPECview_7_1.GUI

Public Class ConnectTests
    <Fact>
    Public Sub ConnectInSimpleModeReadsTheDeviceThenDisconnects()
        ' Port number 90 is the simulated port /dev/ttyUSB90. The Finally block stops the device
        ' even when an assertion fails, so a later test can start on the same port.
        Devices.Start("sdcm3", "67123456", 90)
        Try
            Devices.Connect()
            Assert.Contains(Ui.Shown, Function(s) s.Contains("Ready for measurement"))
            ' A single connected device is expected to select simple mode. The extended-mode test
            ' below checks the opposite case, with two devices.
            Assert.True(bool_simple_mode)
            Assert.Equal(256, instance_common_spectrometer.general_properties._pixel_per_line)
            Assert.Equal("67123456", instance_common_spectrometer.general_properties._spectrometer_serial_number.Trim())
            ' A nonzero first fit coefficient shows that the device's fit values were read in, not
            ' left at their defaults.
            Assert.NotEqual(0.0F, instance_common_spectrometer.general_properties._fit_1)
            ' Connecting is expected to leave the production database under Documents\SPECview.
            Assert.True(IO.File.Exists(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "SPECview", "production_database.xml")))
            ' The dark button becomes enabled on connect and disabled again on disconnect, so it
            ' serves as a visible marker of the connection state.
            Assert.True(Ui.Run(Function() Ui.MainForm.tbar_dark.Enabled))
            Devices.Disconnect()
            Assert.False(Ui.Run(Function() Ui.MainForm.tbar_dark.Enabled))
            Assert.Null(instance_common_spectrometer)
        Finally
            Devices.StopAll()
        End Try
    End Sub

    <Fact>
    Public Sub ConnectWithUvVisAndNirDevicesUsesExtendedMode()
        ' The assertions run against the UV-VIS and NIR pair that Devices.WithExtendedDevices sets
        ' up. Each device is told apart by its electronics string.
        Devices.WithExtendedDevices(Sub()
            Assert.Contains(Ui.Shown, Function(s) s.Contains("Ready for measurement"))
            Assert.True(bool_extended_mode)
            Assert.Contains("SDCM2", instance_uv_vis_spectrometer.general_properties._electronic_type_and_version)
            Assert.Contains("BIM", instance_nir_spectrometer.general_properties._electronic_type_and_version)
            Assert.Equal(256, instance_nir_spectrometer.general_properties._pixel_per_line)
        End Sub)
    End Sub

    <Fact>
    Public Sub PortThatDoesNotAnswerIsLeftOutOfTheList()
        ' Starting at -1 keeps "the dialog never opened" apart from "the dialog listed no rows".
        Dim rows As Integer = -1
        ' socat creates a pseudo-terminal pair. One end is linked as /dev/ttyUSB92, and nothing
        ' answers on it, so the scan meets a port that stays silent.
        Dim silent = Process.Start("socat", "pty,raw,echo=0,link=/dev/ttyUSB92 pty,raw,echo=0,link=/tmp/silent92")
        Devices.Start("sdcm3", "67123456", 90)
        Try
            ' The sleep gives socat time to create its links before the scan looks for ports.
            Threading.Thread.Sleep(500)
            ' The handler is registered before the clicks open the list dialog. It counts the rows
            ' of both grids and then cancels.
            Ui.Run(Sub() Ui.Dialogs("Window_list_spectrometers") = Sub(f)
                                                                       Dim d = CType(f, Window_list_spectrometers)
                                                                       rows = d.DataGridView_UV_VIS.Rows.Count + d.DataGridView_NIR.Rows.Count
                                                                       d.Cancel_Button.PerformClick()
                                                                   End Sub)
            Ui.Run(Sub()
                       Ui.MainForm.USBAndSerialToolStripMenuItem.PerformClick()
                       Ui.MainForm.tbar_connect.PerformClick()
                   End Sub)
            ' Only the simulated device on port 90 answers, so the silent port 92 adds no row.
            Assert.Equal(1, rows)
        Finally
            silent.Kill()   ' a killed socat leaves its links, which a later pseudo-terminal would reuse
            silent.WaitForExit()
            ' The links are deleted by hand after the kill, so a later run can create them again.
            IO.File.Delete("/dev/ttyUSB92")
            IO.File.Delete("/tmp/silent92")
            Devices.StopAll()
        End Try
    End Sub

    <Fact>
    Public Sub SearchOnlyForUsbEndsInTheFailureMessage()
        Devices.Start("sdcm3", "67123456", 90)
        Try
            ' The simulated device sits on a pseudo-terminal, not on USB, so a USB-only search
            ' finds nothing. The test checks the shown message and that the dark button stays
            ' disabled.
            Devices.Connect(usbOnly:=True)
            Assert.Contains(Ui.Shown, Function(s) s.Contains("toolstrip_connect_Click"))
            Assert.False(Ui.Run(Function() Ui.MainForm.tbar_dark.Enabled))
        Finally
            Devices.StopAll()
        End Try
    End Sub

    <Fact>
    Public Sub DeviceWithoutACommentFileGetsTheDefaultOfItsSerialNumber()
        ' a NIR SDCM4 whose catalogue lists an SC30 block but no comment file, and no local copy of one
        IO.File.Delete(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "SPECview", "24123456_comment.txt"))
        ' The extra catalogue entries give an empty comment file entry and one SC30 block.
        Devices.Start("sdcm4", "24123456", 90, {"comment=", "sc30_0=0;"})
        Try
            Devices.Connect()
            Assert.DoesNotContain(Ui.Shown, Function(s) s.Contains("Memory collapsed"))
            ' 1100 is the minimum wavelength expected from the serial-number default when no
            ' comment file exists.
            Assert.Equal(1100, instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength)
            Devices.Disconnect()
        Finally
            Devices.StopAll()
        End Try
    End Sub
End Class
