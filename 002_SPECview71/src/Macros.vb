' Keeps a paired list of macro commands and their descriptions in two combo boxes, and sends the
' commands to the console form. Lists are filled from tab-separated .smac files or from embedded
' tables chosen by firmware, and can be saved back in the same format. cmb_macro_cmd keeps an
' "Add" entry as its last item, and the command at index i pairs with the description at index i
' in cmb_macro_def. Selecting in either box mirrors the index into the other. Sending puts a
' command into Console_SPECview.tb_send and clicks its send button.
Imports System.IO
Imports System.Reflection

Public Class Macros

    Private Sub bt_macro_load_Click(sender As Object, e As EventArgs) Handles bt_macro_load.Click
        Dim load_data() As String = {}
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.Title = "Load macro"
        openFileDialog1.Filter = "SMAC files (*.smac)|*.smac"
        If (openFileDialog1.ShowDialog() = DialogResult.OK) Then
            load_data = File.ReadAllLines(openFileDialog1.FileName)

            generate_macro_view(load_data)


        End If

    End Sub

    ''' <summary>
    ''' Clears both lists back to just "Add" unless the command list already holds exactly one item.
    ''' It then inserts each line's first tab field before "Add" and appends its second field to the
    ''' descriptions, keeping indices paired. For example, "abc&lt;TAB&gt;desc" with only "Add"
    ''' present gives commands [abc, Add] and descriptions [desc].
    ''' </summary>
    Private Sub generate_macro_view(ByVal data() As String)

        If cmb_macro_cmd.Items.Count <> 1 Then   ' Something should always be here "Add"

            cmb_macro_cmd.Items.Clear()
            cmb_macro_cmd.Items.Add("Add")

            cmb_macro_def.Items.Clear()

        End If


        For i = 0 To data.Length - 1

            Dim macro() = data(i).Split(vbTab)

            ' Lines with no tab, such as blank lines, are skipped, and any fields after the second
            ' are ignored.
            If macro.Length > 1 Then

                cmb_macro_cmd.Items.Insert(cmb_macro_cmd.Items.Count - 1, macro(0))
                cmb_macro_def.Items.Insert(cmb_macro_def.Items.Count, macro(1))

            End If

        Next

    End Sub

    Private Sub bt_macro_save_Click(sender As Object, e As EventArgs) Handles bt_macro_save.Click

        Dim write_data As String = ""
        generate_data_to_write(write_data)

        Dim saveFileDialog1 As New SaveFileDialog
        saveFileDialog1.Title = "Save macro"
        saveFileDialog1.Filter = "SMAC files (*.smac)|*.smac"
        If (saveFileDialog1.ShowDialog = DialogResult.OK) Then
            ' False overwrites an existing file instead of appending to it.
            My.Computer.FileSystem.WriteAllText(saveFileDialog1.FileName, write_data, False)
        End If


    End Sub

    ''' <summary>
    ''' Stops at Count - 2 so the trailing "Add" entry is never written. A missing description
    ''' becomes an empty field, so each line still has the command&lt;TAB&gt;description shape that
    ''' generate_macro_view reads back.
    ''' </summary>
    Private Sub generate_data_to_write(ByRef data_to_write As String)
        For i = 0 To cmb_macro_cmd.Items.Count - 2

            Dim hint As String = ""
            If i < cmb_macro_def.Items.Count Then hint = cmb_macro_def.Items(i).ToString()

            data_to_write += cmb_macro_cmd.Items(i).ToString() + vbTab + hint + vbCrLf

        Next
    End Sub

    Private Sub bt_macro_send_Click(sender As Object, e As EventArgs) Handles bt_macro_send.Click

        ' A count above 1 means at least one real command exists besides "Add".
        If cmb_macro_cmd.Items.Count > 1 AndAlso cmb_macro_cmd.SelectedItem IsNot Nothing Then

            Console_SPECview.tb_send.Text = cmb_macro_cmd.SelectedItem.ToString
            Console_SPECview.bt_send.PerformClick()

        Else

            MsgBox("No valid commands available", 0 + 64, "Macro")

        End If

    End Sub

    Private Sub bt_send_all_Click(sender As Object, e As EventArgs) Handles bt_send_all.Click

        If cmb_macro_cmd.Items.Count > 1 Then

            ' Sends every command in list order, one send click each, excluding the final "Add".
            For i = 0 To cmb_macro_cmd.Items.Count - 2

                Console_SPECview.tb_send.Text = cmb_macro_cmd.Items(i).ToString
                Console_SPECview.bt_send.PerformClick()

            Next

        Else

            MsgBox("No valid commands available", 0 + 64, "Macro")

        End If

    End Sub

    Private Sub cmb_macro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_macro_cmd.SelectedIndexChanged

        If cmb_macro_cmd.SelectedItem = "Add" Then

            add_new_macro_commands()

        Else

            If cmb_macro_cmd.SelectedIndex <> -1 Then

                synchronize_cmd_def(cmb_macro_cmd.SelectedIndex)

            End If

        End If

    End Sub

    Private Sub add_new_macro_commands()

        ' The command is inserted before "Add" and the description is appended at the end, so both
        ' land on the same index. Clearing the selection keeps "Add" from staying selected after
        ' the dialog.
        If input_new_macro_cmd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim new_commmand = input_new_macro_cmd.tb_cmd.Text

            cmb_macro_cmd.Items.Insert(cmb_macro_cmd.Items.Count - 1, new_commmand)
            cmb_macro_cmd.SelectedIndex = -1 'deselects the 'Add'

            new_commmand = ""

            new_commmand = input_new_macro_cmd.tb_def.Text

            cmb_macro_def.Items.Insert(cmb_macro_def.Items.Count, new_commmand)
            cmb_macro_def.SelectedIndex = -1

        End If

    End Sub

    ''' <summary>
    ''' The index comes from the command box and must also be in range for cmb_macro_def.
    ''' </summary>
    Private Sub synchronize_cmd_def(ByVal index As Integer)

        cmb_macro_def.SelectedIndex = index


    End Sub

    Private Sub cmb_macro_def_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_macro_def.SelectedIndexChanged

        ' An index of -1 means the selection was cleared, for example after adding a macro, so it
        ' is not copied into the command box.
        If cmb_macro_def.SelectedIndex <> -1 Then

            cmb_macro_cmd.SelectedIndex = cmb_macro_def.SelectedIndex

        End If

    End Sub

    Private Sub cmd_firmware_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmd_firmware.SelectedIndexChanged

        ' The confirmation below is shown for any selection, even one that matches none of these
        ' names.
        If cmd_firmware.SelectedItem = "SDCM2" Then

            load_SDCM2_list()

        ElseIf cmd_firmware.SelectedItem = "BIM" Then

            load_BIM_list()

        ElseIf cmd_firmware.SelectedItem = "SDCM3" Then

            load_SDCM3_list()

        End If

        MsgBox("Macro list updated", 0 + 64, "Console")

    End Sub

    ''' <summary>
    ''' The embedded table is split at carriage returns into lines, then shown through
    ''' generate_macro_view.
    ''' </summary>
    Private Sub load_SDCM2_list()

        Dim data_SDCM2 As String = ""
        read_from_resource_SDCM2_table(data_SDCM2)

        Dim new_data_SDCM2 = data_SDCM2.Split(vbCr)

        generate_macro_view(new_data_SDCM2)

    End Sub

    Private Sub read_from_resource_SDCM2_table(ByRef data As String)

        ' Takes the first manifest resource whose name contains the text. If none matches,
        ' GetManifestResourceStream returns Nothing and the StreamReader constructor throws.
        Dim assembly As Reflection.Assembly = GetType(Console_SPECview).Assembly
        Dim resourcePath As String = ""

        Dim resources() As String = assembly.GetManifestResourceNames

        For i = 0 To resources.Length - 1
            If resources(i).Contains("SDCM2") Then

                resourcePath = resources(i)

                Exit For

            End If
        Next

        Using reader As New System.IO.StreamReader(assembly.GetManifestResourceStream(resourcePath))

            data = reader.ReadToEnd

        End Using


    End Sub

    Private Sub load_SDCM3_list()

        Dim data_SDCM3 As String = ""
        read_from_resource_SDCM3_table(data_SDCM3)

        Dim new_data_SDCM3 = data_SDCM3.Split(vbCr)

        generate_macro_view(new_data_SDCM3)

    End Sub

    Private Sub read_from_resource_SDCM3_table(ByRef data As String)

        ' Same lookup as the SDCM2 reader, matching names that contain "SDCM3".
        Dim assembly As Reflection.Assembly = GetType(Console_SPECview).Assembly
        Dim resourcePath As String = ""

        Dim resources() As String = assembly.GetManifestResourceNames

        For i = 0 To resources.Length - 1
            If resources(i).Contains("SDCM3") Then

                resourcePath = resources(i)

                Exit For

            End If
        Next

        Using reader As New System.IO.StreamReader(assembly.GetManifestResourceStream(resourcePath))

            data = reader.ReadToEnd

        End Using


    End Sub

    Private Sub load_BIM_list()

        Dim data_BIM As String = ""
        read_from_resource_BIM_table(data_BIM)

        Dim new_data_BIM = data_BIM.Split(vbCr)

        generate_macro_view(new_data_BIM)

    End Sub

    Private Sub read_from_resource_BIM_table(ByRef data As String)

        ' Same lookup, matching the first resource name that contains "BIM" anywhere.
        Dim assembly As Reflection.Assembly = GetType(Console_SPECview).Assembly
        Dim resourcePath As String = ""

        Dim resources() As String = assembly.GetManifestResourceNames

        For i = 0 To resources.Length - 1
            If resources(i).Contains("BIM") Then

                resourcePath = resources(i)

                Exit For

            End If
        Next

        Using reader As New System.IO.StreamReader(assembly.GetManifestResourceStream(resourcePath))

            data = reader.ReadToEnd

        End Using


    End Sub

End Class
