Imports System.Reflection

''' <summary>
''' The console (Tools → Console), its macros, the main window's hot keys and the help boxes, driven as a
''' user does against the simulated device on /dev/ttyUSB90.
''' </summary>
Public Class ConsoleTests
    ''' <summary>
    ''' OnKeyDown is Protected on Control, so reflection needs NonPublic together with Instance to
    ''' find it (see ctrlT below).
    ''' </summary>
    Private Shared ReadOnly Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Shared Function Con() As Console_SPECview
        ' My.Forms gives the default instance and creates a new one after the old one is disposed.
        ' A closed console therefore comes back fresh on the next access.
        Return SPECview_7_1.My.MyProject.Forms.Console_SPECview
    End Function

    Private Shared Function Mac() As Macros
        Return SPECview_7_1.My.MyProject.Forms.Macros
    End Function

    ''' <summary>
    ''' Opens the console from the main window's Tools menu; with a port, scans and connects to it with
    ''' the stop bits given.
    ''' </summary>
    Private Shared Sub OpenConsole(Optional ByVal port As String = Nothing, Optional ByVal stop_bits As String = "1")
        Ui.Run(Sub()
                   Ui.MainForm.tbar_console.PerformClick()
                   ' This Return leaves only the lambda, so without a port the console is just
                   ' opened and not connected.
                   If port Is Nothing Then Return
                   ' The stop bits are chosen before Scan and Connect, so the port opens with
                   ' them.
                   Con.cmb_stop_bits.SelectedItem = stop_bits
                   Con.bt_Scan.PerformClick()
                   Con.cmb_ports.SelectedItem = port
                   Con.bt_connect.PerformClick()
               End Sub)
    End Sub

    Private Shared Sub CloseConsole()
        Ui.Run(Sub()
                   If Con.bt_disconnect.Enabled Then Con.bt_disconnect.PerformClick()
                   ' OpenForms is copied with ToList first, because closing a form while
                   ' enumerating the live collection would change it mid-loop.
                   For Each f In Application.OpenForms.OfType(Of Macros).ToList() : f.Close() : Next
                   Con.ExitToolStripMenuItem.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Sends one command with the chosen line end and waits until its answer has been shown.
    ''' </summary>
    Private Shared Sub Send(ByVal command As String)
        Ui.Run(Sub()
                   ' The received-bytes box is cleared first, so WaitForReply waits for this
                   ' command's answer and not for text left from an earlier one.
                   Con.tb_received_bytes.Text = ""
                   Con.tb_send.Text = command
                   Con.bt_send.PerformClick()
               End Sub)
        WaitForReply()
    End Sub

    Private Shared Sub WaitForReply()
        ' The condition reads the console box directly and waits up to 10000 ms for it to become
        ' non-empty.
        Ui.WaitFor(Function() Con.tb_received_bytes.Text <> "", 10000)
    End Sub

    Private Shared Function Views() As String()
        ' The order is: 0 ASCII, 1 hex, 2 decimal, 3 received bytes, 4 sent bytes, 5 sent history.
        ' The tests index the array by these positions.
        Return Ui.Run(Function() {Con.tb_receive_ascii.Text, Con.tb_receive_hex.Text, Con.tb_receive_dec.Text, Con.tb_received_bytes.Text, Con.tb_sent_bytes.Text, Con.tb_sent_history.Text})
    End Function

    Private Shared Function Settings() As String
        ' The ten fields are joined in the same order as the ten lines of a saved configuration
        ' file (see the file written in the parity test).
        Return Ui.Run(Function() String.Join(" ", Con.cmb_baud.Text, Con.tb_data_bits.Text, Con.cmb_parity.Text, Con.cmb_stop_bits.Text, Con.cmb_handshake.Text,
                                             Con.cmb_read_buffer.Text, Con.cmb_write_buffer.Text, Con.tb_read_timeout.Text, Con.tb_write_timeout.Text, Con.cmb_block_delay.Text))
    End Function

    Private Shared Function TempFile(ByVal name As String) As String
        ' The "N" format gives 32 hex digits without hyphens. The random prefix keeps the files of
        ' separate tests from colliding.
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & name)
    End Function

    Private Shared Function Macro() As String()
        ' The command entries, including the trailing "Add", come first, followed by the
        ' definitions. This yields arrays like {"*vers?", "*para:pixel?", "Add", "firmware",
        ' "pixels"}.
        Return Ui.Run(Function() Mac.cmb_macro_cmd.Items.Cast(Of Object).Concat(Mac.cmb_macro_def.Items.Cast(Of Object)).Select(Function(o) o.ToString()).ToArray())
    End Function

    <Fact>
    Public Sub CommandTypedInTheConsoleIsAnsweredInEachView()
        Devices.Start("sdcm3", "67123456", 90)
        Try
            OpenConsole("/dev/ttyUSB90")
            Ui.Run(Sub()
                       ' Both boxes are ticked so that the hex and decimal views are filled, not
                       ' only the ASCII view.
                       Con.chb_hex.Checked = True
                       Con.chb_dec.Checked = True
                   End Sub)
            Send("*para:pixel?")
            Dim v = Views()
            Assert.StartsWith("256", v(0))
            ' Each received byte is shown on its own line. The reply "256" is the characters '2',
            ' '5', '6', which are 0x32, 0x35, 0x36 in hex and 50, 53, 54 in decimal.
            Assert.StartsWith("32" & vbCrLf & "35" & vbCrLf & "36" & vbCrLf, v(1))
            Assert.StartsWith("50" & vbCrLf & "53" & vbCrLf & "54" & vbCrLf, v(2))
            ' "*para:pixel?" has 12 characters, and 12 bytes are counted as sent.
            Assert.Equal("12", v(4))
            Assert.Equal("*para:pixel?" & vbCrLf, v(5))
        Finally
            CloseConsole()
            Devices.StopAll()
        End Try
    End Sub

    <Fact>
    Public Sub CommandTheDeviceLeavesUnansweredEndsWithAnEmptyReply()
        Devices.Start("sdcm3", "67123456", 90)
        Try
            OpenConsole("/dev/ttyUSB90")
            Send("*contr:nothing")       ' the device stays silent: the reply is only the reply's closing zero byte
            Assert.Equal("1", Views()(3))
            ' The line end is switched between sends, and the pixel query must still be answered
            ' under CR+LF.
            Ui.Run(Sub() Con.rb_cr_lf.Checked = True)
            Send("*para:pixel?")
            Assert.Contains("256", Views()(0))
        Finally
            CloseConsole()
            Devices.StopAll()
        End Try
    End Sub

    <Fact>
    Public Sub ConfigurationSavedAndLoadedGivesTheSameSettings()
        Dim file = TempFile(".scfg")
        Try
            OpenConsole()
            Ui.Run(Sub()
                       Con.cmb_baud.SelectedItem = "921600" : Con.tb_data_bits.Text = "7" : Con.cmb_parity.SelectedItem = "Odd"
                       Con.cmb_stop_bits.SelectedItem = "2" : Con.cmb_handshake.SelectedItem = "Xon/Xoff" : Con.cmb_read_buffer.SelectedItem = "6"
                       Con.cmb_write_buffer.SelectedItem = "3" : Con.tb_read_timeout.Text = "1500" : Con.tb_write_timeout.Text = "2500"
                       Con.cmb_block_delay.SelectedItem = "500"
                   End Sub)
            Dim saved = Settings()
            ' The path is queued before the click that opens the file dialog, so the dialog is
            ' answered with it.
            Ui.AnswerFile(file)
            Ui.Run(Sub() Con.mbar_save_config.PerformClick())
            CloseConsole()
            OpenConsole()
            ' The reopened console shows different settings, so the equality after loading can
            ' only come from the file.
            Assert.NotEqual(saved, Settings())
            Ui.AnswerFile(file)
            Ui.Run(Sub() Con.mbar_load_config.PerformClick())
            Assert.Equal(saved, Settings())
        Finally
            CloseConsole()
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsThePortCannotTakeAreRefused()
        Devices.Start("sdcm3", "67123456", 90)
        ' Shown is cleared under a lock on the list itself, so the message assertion below sees
        ' only what this test produces.
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        Try
            ' "None" stop bits are meant to make the connect fail. The disconnect button therefore
            ' stays disabled and a console error is shown.
            OpenConsole("/dev/ttyUSB90", "None")
            Assert.False(Ui.Run(Function() Con.bt_disconnect.Enabled))
            Assert.Contains(Ui.Shown, Function(s) s.Contains("Module: Console"))
            ' an added block delay or baud rate is an integer; a cancelled or other entry adds nothing
            Dim count = Ui.Run(Function() Con.cmb_block_delay.Items.Count + Con.cmb_baud.Items.Count)
            For Each entry In {"", "fast"}
                ' A queued entry answers the input box that selecting "Add" opens. The loop runs
                ' once with an empty entry and once with "fast".
                Ui.TypeIn(entry)
                Ui.Run(Sub() Con.cmb_block_delay.SelectedItem = "Add")
                Ui.TypeIn(entry)
                Ui.Run(Sub() Con.cmb_baud.SelectedItem = "Add")
            Next
            Assert.Equal(count, Ui.Run(Function() Con.cmb_block_delay.Items.Count + Con.cmb_baud.Items.Count))
        Finally
            CloseConsole()
            Devices.StopAll()
        End Try
    End Sub

    <Fact>
    Public Sub LoadedConfigurationAddsANewBaudrateAndFallsBackOnAnUnknownParity()
        Dim file = TempFile(".scfg")
        ' The lines follow the order of Settings(). The lowercase "none" in the parity line is the
        ' unknown value: loading shows it as "None" and reports a parity loading message.
        IO.File.WriteAllLines(file, {"57600", "8", "none", "1", "None", "4", "2", "5000", "5000", "100"})
        SyncLock Ui.Shown : Ui.Shown.Clear() : End SyncLock
        Try
            OpenConsole()
            Ui.AnswerFile(file)
            Ui.Run(Sub() Con.mbar_load_config.PerformClick())
            Assert.Equal("57600 8 None 1 None 4 2 5000 5000 100", Settings())
            ' The new 57600 baud rate is added before "Add", which stays as the last entry.
            Assert.Equal("Add", Ui.Run(Function() Con.cmb_baud.Items(Con.cmb_baud.Items.Count - 1)))
            Assert.Contains(Ui.Shown, Function(s) s.StartsWith("Parity - loading"))
        Finally
            CloseConsole()
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub PreloadedListFillsTheMacroListAndItsCommandIsAnswered()
        Devices.Start("sdcm3", "67123456", 90)
        Try
            OpenConsole("/dev/ttyUSB90")
            Ui.Run(Sub()
                       Con.mbar_macro.PerformClick()
                       ' Choosing the SDCM3 firmware fills both macro lists from the preloaded
                       ' set.
                       Mac.cmd_firmware.SelectedItem = "SDCM3"
                   End Sub)
            Assert.Equal(66, Ui.Run(Function() Mac.cmb_macro_cmd.Items.Count))      ' 65 commands, then "Add"
            Assert.Equal(65, Ui.Run(Function() Mac.cmb_macro_def.Items.Count))
            Ui.Run(Sub() Mac.cmb_macro_cmd.SelectedItem = "*para:pixel?")
            ' Selecting a command shows its definition from the second list.
            Assert.Equal("Read pixel count", Ui.Run(Function() Mac.cmb_macro_def.Text))
            Ui.Run(Sub() Mac.bt_macro_send.PerformClick())
            WaitForReply()
            Assert.StartsWith("256", Views()(0))
        Finally
            CloseConsole()
            Devices.StopAll()
        End Try
    End Sub

    <Fact>
    Public Sub MacroListSavedAndLoadedIsSentAll()
        Dim file = TempFile(".smac")
        Devices.Start("sdcm3", "67123456", 90)
        Try
            OpenConsole("/dev/ttyUSB90")
            Ui.Run(Sub() Con.mbar_macro.PerformClick())
            For Each m In {({"*vers?", "firmware"}), ({"*para:pixel?", "pixels"})}
                Ui.Run(Sub()
                           ' The dialog handler fills in one command and its definition and
                           ' confirms. Selecting "Add" is what opens that dialog.
                           Ui.Dialogs("input_new_macro_cmd") = Sub(f)
                                                                   Dim d = CType(f, input_new_macro_cmd)
                                                                   d.tb_cmd.Text = m(0)
                                                                   d.tb_def.Text = m(1)
                                                                   d.OK_Button.PerformClick()
                                                               End Sub
                           Mac.cmb_macro_cmd.SelectedItem = "Add"
                       End Sub)
            Next
            Dim made = Macro()
            Assert.Equal({"*vers?", "*para:pixel?", "Add", "firmware", "pixels"}, made)
            Ui.AnswerFile(file)
            Ui.Run(Sub()
                       Mac.bt_macro_save.PerformClick()
                       ' The macro window is closed and opened again, so the list compared after
                       ' loading comes from the saved file.
                       Mac.Close()
                       Con.mbar_macro.PerformClick()
                   End Sub)
            Ui.AnswerFile(file)
            Ui.Run(Sub() Mac.bt_macro_load.PerformClick())
            Assert.Equal(made, Macro())
            Ui.Run(Sub() Mac.bt_send_all.PerformClick())
            WaitForReply()
            ' The history shows both macros sent, in list order, each ended with CR+LF.
            Assert.Equal("*vers?" & vbCrLf & "*para:pixel?" & vbCrLf, Views()(5))
        Finally
            CloseConsole()
            Devices.StopAll()
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub HotKeyRunsItsActionOnlyAfterConnect()
        ' This calls the protected key handler directly, as if Ctrl+T were pressed on the main
        ' window.
        Dim ctrlT = Sub() GetType(Control).GetMethod("OnKeyDown", Hidden).Invoke(Ui.MainForm, {New KeyEventArgs(Keys.Control Or Keys.T)})
        Devices.Start("sdcm3", "67123456", 90)
        Try
            Ui.Run(ctrlT)
            ' Before connecting, the hot key opens no console.
            Assert.False(Ui.Run(Function() Application.OpenForms.OfType(Of Console_SPECview).Any()))
            Devices.Connect()
            Ui.Run(ctrlT)
            ' After connecting, the same key opens the console and disables the toolbar's console
            ' button while it is open.
            Assert.True(Ui.Run(Function() Con.Visible AndAlso Not Ui.MainForm.tbar_console.Enabled))
        Finally
            CloseConsole()
            Devices.Disconnect()
            Devices.StopAll()
        End Try
    End Sub

    <Fact>
    Public Sub HelpMenusShowTheHotkeyTableAboutBoxesAndAsciiTable()
        Dim abouts As New List(Of String)
        Ui.Run(Sub()
                   ' The handlers are registered before the clicks. Each one records the window
                   ' title and closes the box with OK, so the count below covers both about boxes.
                   Ui.Dialogs("AboutBox1") = Sub(f)
                                                 abouts.Add(f.Text)
                                                 CType(f, AboutBox1).OKButton.PerformClick()
                                             End Sub
                   Ui.Dialogs("About_console") = Sub(f)
                                                     abouts.Add(f.Text)
                                                     CType(f, About_console).OKButton.PerformClick()
                                                 End Sub
                   Ui.MainForm.HotkeysToolStripMenuItem.PerformClick()
                   Ui.MainForm.HelpToolStripButton.PerformClick()
               End Sub)
        Try
            ' The hot-key table labels F5 as Dark.
            Assert.Equal("Dark", Ui.Run(Function() Application.OpenForms.OfType(Of Hotkeys).Single().lb_f5.Text))
            OpenConsole()
            Ui.Run(Sub()
                       Con.AboutToolStripMenuItem.PerformClick()
                       Con.mbar_ascii_table.PerformClick()
                   End Sub)
            Assert.Equal(2, abouts.Count)
            Assert.All(abouts, Sub(t) Assert.StartsWith("About ", t))
            Dim grid = Ui.Run(Function() Application.OpenForms.OfType(Of ASC_table).Single().dgv_asc)
            Assert.Equal(128, Ui.Run(Function() grid.Rows.Count))
            ' The grid lists the 128 seven-bit codes. Row 126 holds code 126, which is 7E in hex.
            Assert.Equal("7E", Ui.Run(Function() grid.Rows(126).Cells(1).Value))
        Finally
            Ui.Run(Sub()
                       ' The table windows are closed so that a later test's Single() finds
                       ' exactly one of each.
                       For Each f In Application.OpenForms.OfType(Of Form).Where(Function(x) TypeOf x Is Hotkeys OrElse TypeOf x Is ASC_table).ToList() : f.Close() : Next
                   End Sub)
            CloseConsole()
        End Try
    End Sub

    <Fact>
    Public Sub FileSentFromTheConsoleIsAnswered()
        Dim file = TempFile(".txt")
        ' The file ends with a bare CR, so the 12-character command plus CR gives the 13 sent
        ' bytes checked below.
        IO.File.WriteAllText(file, "*para:pixel?" & vbCr)
        Devices.Start("sdcm3", "67123456", 90)
        Try
            ' Here 1.5 stop bits are accepted, unlike the "None" refused in the settings test.
            OpenConsole("/dev/ttyUSB90", "1.5")
            Ui.AnswerFile(file)
            Ui.Run(Sub() Con.bt_send_file.PerformClick())
            WaitForReply()
            Assert.StartsWith("256", Views()(0))
            Assert.Equal("13", Views()(4))
        Finally
            CloseConsole()
            Devices.StopAll()
            IO.File.Delete(file)
        End Try
    End Sub
End Class
