Imports SPECview_7_1.GUI

Public Class ConnectTests
    <Fact>
    Public Sub ConnectInSimpleModeReadsTheDeviceThenDisconnects()
        Devices.Start("sdcm3", "67123456", 90)
        Try
            Devices.Connect()
            Console.WriteLine(String.Join(vbLf, Ui.Shown))
            Assert.Contains(Ui.Shown, Function(s) s.Contains("Ready for measurement"))
            Assert.Equal(256, instance_common_spectrometer.general_properties._pixel_per_line)
            Assert.Equal("67123456", instance_common_spectrometer.general_properties._spectrometer_serial_number.Trim())
            Assert.NotEqual(0.0F, instance_common_spectrometer.general_properties._fit_1)
            Assert.True(Ui.Run(Function() Ui.MainForm.tbar_dark.Enabled))
            Devices.Disconnect()
            Assert.False(Ui.Run(Function() Ui.MainForm.tbar_dark.Enabled))
        Finally
            Devices.StopAll()
        End Try
    End Sub
End Class
