''' <summary>
''' Starts and stops simulated spectrometers through stubs/devices.sh, each with a fresh state.
''' </summary>
Public Module Devices
    ''' <summary>
    ''' The repository's top folder, two above this file's folder when it was built.
    ''' </summary>
    Public ReadOnly Root As String = TopFolder()

    Private Function TopFolder(<Runtime.CompilerServices.CallerFilePath> Optional ByVal here As String = "") As String
        Return IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(here), "..", ".."))
    End Function

    Public Sub Start(ByVal electronics As String, ByVal serial As String, ByVal n As Integer, Optional ByVal state As String() = Nothing)
        IO.File.Delete("/tmp/spectrometer" & n & ".state")
        If state IsNot Nothing Then IO.File.WriteAllLines("/tmp/spectrometer" & n & ".state", state)
        Script("start " & electronics & " " & serial & " " & n)
    End Sub

    ''' <summary>
    ''' Starts the simulated device on /dev/ttyUSB90 and connects to it, runs body, then disconnects and
    ''' stops the device.
    ''' </summary>
    Public Sub WithDevice(ByVal electronics As String, ByVal serial As String, ByVal body As Action)
        Start(electronics, serial, 90)
        Try
            Connect()
            Ui.WaitFor(Function() Ui.MainForm.tbar_dark.Enabled)
            body()
        Finally
            Disconnect()
            StopAll()
        End Try
    End Sub

    ''' <summary>WithDevice in extended mode: a UV/VIS SDCM2 on /dev/ttyUSB90 beside a NIR BIM on /dev/ttyUSB91.</summary>
    Public Sub WithExtendedDevices(ByVal body As Action)
        Start("bim", "24596064", 91)
        WithDevice("sdcm2", "67596063", body)
    End Sub

    Public Sub StopAll()
        Script("stop")
    End Sub

    Private Sub Script(ByVal args As String)
        Using p = Process.Start(New ProcessStartInfo("bash", IO.Path.Combine(Root, "stubs", "devices.sh") & " " & args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' Connects through the toolbar as a user does: COM port as the connection type, then in the device
    ''' list the first row of each grid that has one (one grid in simple mode, both in extended mode), OK.
    ''' The search probes every serial port (Spectrometer search "USB and serial") unless usbOnly.
    ''' </summary>
    Public Sub Connect(Optional ByVal usbOnly As Boolean = False)
        Ui.Run(Sub() Answer())
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        Ui.Run(Sub()
                   If usbOnly Then Ui.MainForm.USBToolStripMenuItem.PerformClick() Else Ui.MainForm.USBAndSerialToolStripMenuItem.PerformClick()
                   Ui.MainForm.tbar_connect.PerformClick()
               End Sub)
    End Sub

    Private Sub Answer()
        Ui.Dialogs("hardware_connection_type") = Sub(f)
                                                     Dim d = CType(f, hardware_connection_type)
                                                     d.rb_com_port.Checked = True
                                                     d.OK_Button.PerformClick()
                                                 End Sub
        Ui.Dialogs("Window_list_spectrometers") = Sub(f)
                                                      Dim d = CType(f, Window_list_spectrometers)
                                                      For Each grid In {d.DataGridView_UV_VIS, d.DataGridView_NIR}
                                                          If grid.Rows.Count = 0 OrElse grid.Rows(0).IsNewRow Then Continue For
                                                          grid.CurrentCell = grid.Rows(0).Cells(0)
                                                          grid.Rows(0).Selected = True
                                                          grid.GetType().GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(0, 0)})
                                                      Next
                                                      d.OK_Button.PerformClick()
                                                  End Sub
    End Sub

    Public Sub Disconnect()
        Ui.Run(Sub() Ui.MainForm.tbar_disconnect.PerformClick())
    End Sub
End Module
