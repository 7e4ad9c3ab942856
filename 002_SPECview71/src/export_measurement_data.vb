' Gathers chart curves and acquisition settings into two shared DataTables and writes them out as
' tab-separated text, an Excel workbook with "Data" and "Parameters" sheets, the clipboard or an
' image file. For the MS Chart, the user ticks series in a checklist dialog and their points are
' copied as x/y column pairs into _data_to_export, while _paramter_to_export gains one column per
' measured series through append_parameters_to_datatable. For ZedGraph, the temporary graph
' database is copied whole, and the writers read parameters straight from the spectrometer
' objects. ask_user_for_location_to_save must run before any writer, because it sets filename and
' the filter index that every save routine reads. bool_save_completed is cleared when data is
' gathered for export and set again when a text, Excel or clipboard export finishes.
Imports ZedGraph
Imports System.Threading
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Runtime

Module export_measurement_data
    ''' <summary>
    ''' Built with an empty delegate; Sub New makes it a background thread, so it cannot keep the
    ''' process alive once the forms close.
    ''' </summary>
    Public thread_save_data As New Thread(Sub()
    End Sub)
    ''' <summary>
    ''' Column 0 ("Data-series") holds the row labels and each further column belongs to one
    ''' measured series. The fill routines write to fixed row indexes, so they must match the label
    ''' order built in initialize_export_data_datatable.
    ''' </summary>
    Friend _paramter_to_export As New DataTable
    ''' <summary>
    ''' In MS Chart mode this holds two Double columns (x, y) per selected series. In ZedGraph mode
    ''' it holds a copy of the temporary graph database.
    ''' </summary>
    Friend _data_to_export As New DataTable
    ''' <summary>
    ''' filename is the path chosen in ask_user_for_location_to_save; the text, Excel and image
    ''' writers all read it.
    ''' </summary>
    Friend filename, sampleY_c As String
    ''' <summary>
    ''' Starts True. It goes False when data is gathered for export and back to True after text,
    ''' Excel or clipboard output.
    ''' </summary>
    Friend bool_save_completed As Boolean = True
    ''' <summary>
    ''' The 1-based FilterIndex from the save dialog. The image savers map 1 to JPEG, 2 to PNG, 3 to
    ''' BMP and 4 to TIFF, so the filter string given to the dialog must list the formats in that
    ''' order.
    ''' </summary>
    Private _filter_index_save_image As Integer = 0
    ''' <summary>
    ''' Names of the series ticked in the checklist, in checked order. The MS Chart writers keep
    ''' only the parameter columns whose names contain one of these strings.
    ''' </summary>
    Private test_list_to_be_copied(-1) As String

    ''' <summary>
    ''' A module constructor runs once, before the first use of any member of the module.
    ''' </summary>
    Sub New()
        thread_save_data.IsBackground = True
        thread_save_data.Name = "Thread to save data as Text file or Excel file"
    End Sub

    ''' <summary>
    ''' DataTable.Reset drops all rows and columns, so the table is rebuilt from nothing. Simple
    ''' mode gets one label column with 14 rows (indexes 0–13); extended mode gets 20 rows (indexes
    ''' 0–19).
    ''' </summary>
    Public Sub initialize_export_data_datatable(ByVal simple_mode As Boolean)
        _paramter_to_export.Reset()
        _paramter_to_export.Columns.Add(New DataColumn("Data-series"))
        ' The blank rows at index 0 and 6 (and 12 in extended mode) are spacers. The fill routines
        ' count on them, for example row 7 being "Lagrange" in simple mode.
        If simple_mode = True Then
            _paramter_to_export.Rows.Add(New Object() {""})
            _paramter_to_export.Rows.Add(New Object() {"Spectrometer number"})
            _paramter_to_export.Rows.Add(New Object() {"Integration time"})
            _paramter_to_export.Rows.Add(New Object() {"Average scans"})
            _paramter_to_export.Rows.Add(New Object() {"Digital gain"})
            _paramter_to_export.Rows.Add(New Object() {"Analog gain"})
            _paramter_to_export.Rows.Add(New Object() {""})
            _paramter_to_export.Rows.Add(New Object() {"Lagrange"})
            _paramter_to_export.Rows.Add(New Object() {"SC30"})
            _paramter_to_export.Rows.Add(New Object() {"MOA"})
            _paramter_to_export.Rows.Add(New Object() {"Spline"})
            _paramter_to_export.Rows.Add(New Object() {"SC30T"})
            _paramter_to_export.Rows.Add(New Object() {"Alpha2"})
            _paramter_to_export.Rows.Add(New Object() {"Date"})
        Else
            _paramter_to_export.Rows.Add(New Object() {""})
            _paramter_to_export.Rows.Add(New Object() {"UV/VIS-Spectrometer number"})
            _paramter_to_export.Rows.Add(New Object() {"UV/VIS-Integration time"})
            _paramter_to_export.Rows.Add(New Object() {"UV/VIS-Average scans"})
            _paramter_to_export.Rows.Add(New Object() {"UV/VIS-Digital gain"})
            _paramter_to_export.Rows.Add(New Object() {"UV/VIS-Analog gain"})
            _paramter_to_export.Rows.Add(New Object() {""})
            _paramter_to_export.Rows.Add(New Object() {"NIR-Spectrometer number"})
            _paramter_to_export.Rows.Add(New Object() {"NIR-Integration time"})
            _paramter_to_export.Rows.Add(New Object() {"NIR-Average scans"})
            _paramter_to_export.Rows.Add(New Object() {"NIR-Digital gain"})
            _paramter_to_export.Rows.Add(New Object() {"NIR-Analog gain"})
            _paramter_to_export.Rows.Add(New Object() {""})
            _paramter_to_export.Rows.Add(New Object() {"Lagrange"})
            _paramter_to_export.Rows.Add(New Object() {"SC30"})
            _paramter_to_export.Rows.Add(New Object() {"MOA"})
            _paramter_to_export.Rows.Add(New Object() {"Spline"})
            _paramter_to_export.Rows.Add(New Object() {"SC30T"})
            _paramter_to_export.Rows.Add(New Object() {"Alpha2"})
            _paramter_to_export.Rows.Add(New Object() {"Date"})
        End If
    End Sub

    ''' <summary>
    ''' Both the data table and the selection list are emptied before the dialog opens, so a
    ''' cancelled dialog leaves nothing to export. The checklist is rebuilt with every MS Chart
    ''' series name, all unticked, and then shown modally.
    ''' </summary>
    Public Sub generate_list_of_available_curves()
        list_graph_series.cb_graph_list.Items.Clear()
        _data_to_export.Reset()
        ReDim test_list_to_be_copied(-1)
        For _counter_chart As Integer = 0 To GUI.Chart1.Series.Count - 1
            list_graph_series.cb_graph_list.Items.Add(GUI.Chart1.Series(_counter_chart).Name, False)
        Next
        list_graph_series.Text = "Select the series to be copied"
        list_graph_series.chb_check_all.CheckState = CheckState.Unchecked
        list_graph_series.uncheck_all_entries()

        list_graph_series.ShowDialog()

        ' Data is copied only when the user confirms with OK and at least one series is ticked.
        ' Otherwise bool_save_completed keeps its previous value.
        If list_graph_series.cb_graph_list.CheckedItems.Count >= 1 And list_graph_series.DialogResult = Windows.Forms.DialogResult.OK Then
            bool_save_completed = False
            populate_datatables_from_MSchart()
        End If
    End Sub

    ''' <summary>
    ''' Returns True and stores the path and filter index only when the user confirms. On cancel,
    ''' filename keeps whatever an earlier save left in it.
    ''' </summary>
    Public Function ask_user_for_location_to_save(ByVal filter_user As String) As Boolean
        Dim new_save_dialog As New SaveFileDialog()
        new_save_dialog.Filter = filter_user
        new_save_dialog.FilterIndex = 1
        ' With RestoreDirectory off, the folder the user browses to may remain the process's
        ' current directory after the dialog closes.
        new_save_dialog.RestoreDirectory = False
        If new_save_dialog.ShowDialog() = DialogResult.OK Then
            filename = new_save_dialog.FileName
            _filter_index_save_image = new_save_dialog.FilterIndex
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Walks the ticked items in the checklist's order. For each one it copies that series' points
    ''' into an array, appends them as a new column pair and records the name in
    ''' test_list_to_be_copied.
    ''' </summary>
    Friend Sub populate_datatables_from_MSchart()
        Dim data_points_from_graph(-1) As DataVisualization.Charting.DataPoint
        Dim counter As Integer = 0

        ' Sized to the ticked count, and counter runs from 0, so each slot gets exactly one name.
        ' For example, 3 ticked series give indexes 0–2.
        ReDim Preserve test_list_to_be_copied(list_graph_series.cb_graph_list.CheckedItems.Count - 1)
        'copies the data from graph to datatable
        For Each _checked_item As Object In list_graph_series.cb_graph_list.CheckedItems
            ' The array is sized to the exact point count so CopyTo fills it with no gaps. A
            ' series with no points gives an empty array and adds only empty columns.
            ReDim data_points_from_graph(GUI.Chart1.Series.Item(_checked_item.ToString).Points.Count - 1)
            GUI.Chart1.Series.Item(_checked_item.ToString).Points.CopyTo(data_points_from_graph, 0)
            append_data_to_data_table(data_points_from_graph, _checked_item.ToString)
            test_list_to_be_copied(counter) = _checked_item.ToString
            counter += 1
        Next
    End Sub

    ''' <summary>
    ''' Adds an x/y column pair once per series name, grows the row count to the longest series seen
    ''' so far, then writes the points. After the Reset in generate_list_of_available_curves each
    ''' ticked name is new, so the last two columns are the pair just added.
    ''' </summary>
    Private Sub append_data_to_data_table(ByRef data() As DataVisualization.Charting.DataPoint, ByRef chk_item As String)
        If _data_to_export.Columns.Contains(chk_item & "  (x values)") = False Then
            _data_to_export.Columns.Add(chk_item & "  (x values)", GetType(Double))
            Dim units_ydata As String = ""

            'data for absorbance and transmmission should be displayed in the same colum. Unit depends on the selected variable instead of the name of the series
            If chk_item.Contains("Sample") = True Then
                If GUI.bool_sampleRaw = True Then
                    units_ydata = "-Raw"
                ElseIf GUI.bool_transmission = True Then
                    units_ydata = "-Trans"
                ElseIf GUI.bool_absorbance = True Then
                    units_ydata = "-Abs"
                Else
                    units_ydata = "-Trans"
                End If
            End If
            _data_to_export.Columns.Add(chk_item & "  (y values" & units_ydata & ")", GetType(Double))
        End If

        'adds the table as per the data points
        If _data_to_export.Rows.Count < data.Length Then
            While _data_to_export.Rows.Count <> data.Length
                ' An empty value array adds a row whose cells are all DBNull.
                _data_to_export.Rows.Add(New Object() {})
            End While
        End If

        For i As Integer = 0 To data.Length - 1
            ' Columns.Count - 2 and Columns.Count - 1 address the x and y columns of the pair this
            ' call works on.
            _data_to_export.Rows(i)((_data_to_export.Columns.Count - 2)) = data(i).XValue
            ' Only the first Y value of each point is exported.
            _data_to_export.Rows(i)((_data_to_export.Columns.Count - 1)) = data(i).YValues(0)
        Next
    End Sub

    ''' <summary>
    ''' Adds a column named data_series(0), plus data_series(1) in divided view, then fills it from
    ''' the spectrometer state. When the clear setting is "Always", the table is rebuilt first, so
    ''' only this measurement's columns remain.
    ''' </summary>
    Public Sub append_parameters_to_datatable(ByVal simple_mode As Boolean, ByVal data_series() As String, ByVal dpt As data_processing_tools_status)
        If GUI.cb_clear_graph.SelectedItem = "Always" Then
            ' The rebuilt row layout follows GUI.bool_simple_mode.
            initialize_export_data_datatable(GUI.bool_simple_mode)
        End If
        Try
            _paramter_to_export.Columns.Add(data_series(0), GetType(String))
            If GUI.dividedView = True Then
                _paramter_to_export.Columns.Add(data_series(1), GetType(String))
            End If
        Catch ex As Exception
            _paramter_to_export.Columns.Remove(data_series(0))
            _paramter_to_export.Columns.Add(data_series(0), GetType(String))
            If GUI.dividedView = True Then
                _paramter_to_export.Columns.Remove(data_series(1))
                _paramter_to_export.Columns.Add(data_series(1), GetType(String))
            End If
        End Try


        If simple_mode = True Then
            append_parameters_to_datatable_Simple_mode(dpt)
        Else
            append_parameters_to_datatable_extended_mode(dpt)
        End If
    End Sub

    ''' <summary>
    ''' Fills simple-mode rows 1–5 and 7–13. Serial number, alpha2 and date go to column 1; the
    ''' other values go to the last column. The digital-gain cell stays empty when neither gain flag
    ''' is set.
    ''' </summary>
    Private Sub append_parameters_to_datatable_Simple_mode(ByVal dpt As data_processing_tools_status)
        'spec number
        _paramter_to_export.Rows(1)((1)) = GUI.instance_common_spectrometer.string_comment_line_properties.device_serial_no
        'integration time
        _paramter_to_export.Rows(2)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_common_spectrometer.integration_time.ToString()
        'average scan
        _paramter_to_export.Rows(3)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_common_spectrometer.average_scan.ToString()
        'digital gain
        If GUI.instance_common_spectrometer.low_digital_gain = True Then
            _paramter_to_export.Rows(4)((_paramter_to_export.Columns.Count - 1)) = "LOW"
        ElseIf GUI.instance_common_spectrometer.high_digital_gain = True Then
            _paramter_to_export.Rows(4)((_paramter_to_export.Columns.Count - 1)) = "HIGH"
        End If
        'analog gain
        _paramter_to_export.Rows(5)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_common_spectrometer.analog_gain.ToString()

        'lagrange
        If dpt.bool_Lagrange = True Then
            ' Each processing option becomes "ON" or "OFF" from the matching flag in dpt. Row 7
            ' through row 11 follow the label order Lagrange, SC30, MOA, Spline, SC30T.
            _paramter_to_export.Rows(7)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(7)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If
        'SC30
        If dpt.bool_SC30 = True Then
            _paramter_to_export.Rows(8)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(8)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If
        'MOA
        If dpt.bool_MOA = True Then
            _paramter_to_export.Rows(9)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(9)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If
        'Spline
        If dpt.bool_Spline = True Then
            _paramter_to_export.Rows(10)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(10)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If
        'SC30T
        If dpt.bool_SC30T = True Then
            _paramter_to_export.Rows(11)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(11)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If

        'alpha2
        _paramter_to_export.Rows(12)((1)) = GUI.sc30T_alpha2.ToString
        'date
        _paramter_to_export.Rows(13)((1)) = Now.Date.ToLongDateString
    End Sub

    ''' <summary>
    ''' Same pattern as simple mode over the 20-row layout: UV/VIS settings in rows 1–5, NIR
    ''' settings in rows 7–11, processing flags in rows 13–17, alpha2 in row 18 and the date in row
    ''' 19.
    ''' </summary>
    Private Sub append_parameters_to_datatable_extended_mode(ByVal dpt As data_processing_tools_status)
        'spec number
        _paramter_to_export.Rows(1)((1)) = GUI.instance_uv_vis_spectrometer.string_comment_line_properties.device_serial_no
        'integration time
        _paramter_to_export.Rows(2)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_uv_vis_spectrometer.integration_time.ToString()
        'average scan
        _paramter_to_export.Rows(3)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_uv_vis_spectrometer.average_scan.ToString()
        'digital gain
        If GUI.instance_uv_vis_spectrometer.low_digital_gain = True Then
            _paramter_to_export.Rows(4)((_paramter_to_export.Columns.Count - 1)) = "LOW"
        ElseIf GUI.instance_uv_vis_spectrometer.high_digital_gain = True Then
            _paramter_to_export.Rows(4)((_paramter_to_export.Columns.Count - 1)) = "HIGH"
        End If
        'analog gain
        _paramter_to_export.Rows(5)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_uv_vis_spectrometer.analog_gain.ToString()

        '-------------NIR spectrometer---------------------------
        'spec number
        _paramter_to_export.Rows(7)((1)) = GUI.instance_nir_spectrometer.string_comment_line_properties.device_serial_no
        'integration time
        _paramter_to_export.Rows(8)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_nir_spectrometer.integration_time.ToString()
        'average scan
        _paramter_to_export.Rows(9)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_nir_spectrometer.average_scan.ToString()
        'digital gain
        If GUI.instance_nir_spectrometer.low_digital_gain = True Then
            _paramter_to_export.Rows(10)((_paramter_to_export.Columns.Count - 1)) = "LOW"
        ElseIf GUI.instance_nir_spectrometer.high_digital_gain = True Then
            _paramter_to_export.Rows(10)((_paramter_to_export.Columns.Count - 1)) = "HIGH"
        End If
        'analog gain
        _paramter_to_export.Rows(11)((_paramter_to_export.Columns.Count - 1)) = GUI.instance_nir_spectrometer.analog_gain.ToString()

        'lagrange
        If dpt.bool_Lagrange = True Then
            _paramter_to_export.Rows(13)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(13)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If
        'SC30
        If dpt.bool_SC30 = True Then
            _paramter_to_export.Rows(14)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(14)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If
        'MOA
        If dpt.bool_MOA = True Then
            _paramter_to_export.Rows(15)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(15)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If
        'Spline
        If dpt.bool_Spline = True Then
            _paramter_to_export.Rows(16)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(16)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If
        'SC30T
        If dpt.bool_SC30T = True Then
            _paramter_to_export.Rows(17)((_paramter_to_export.Columns.Count - 1)) = "ON"
        Else
            _paramter_to_export.Rows(17)((_paramter_to_export.Columns.Count - 1)) = "OFF"
        End If

        'alpha2
        _paramter_to_export.Rows(18)((1)) = GUI.sc30T_alpha2.ToString
        'date
        _paramter_to_export.Rows(19)((1)) = Now.Date.ToLongDateString
    End Sub

    ''' <summary>
    ''' The copy has to be taken before the source is reset; the other order would export an empty
    ''' table. The reset, the measurement count set back to 1, and the cleared curve list together
    ''' start the graph afresh for the next acquisition.
    ''' </summary>
    Public Sub populate_datatables_from_ZED_graph()
        'copy the data from temp DB to data_to_export
        bool_save_completed = False

        _data_to_export = GUI.temporary_graph_database.Copy
        GUI.temporary_graph_database.Reset()
        GUI.continuous_measurement_count = 1
        'clear the graph and remove the legend
        GUI.zg1.GraphPane.CurveList.Clear()
        zed_add_legend_entry()
    End Sub

    ''' <summary>
    ''' Starts Excel through COM, fills a "Data" sheet from _data_to_export and a "Parameters" sheet
    ''' from the selected parameter columns, saves to filename, then shuts Excel down. When the
    ''' process it started can be identified, that process is also killed.
    ''' </summary>
    Sub excel_save_data_MSChart()
        ' The Excel process IDs from before and after CreateObject are compared. Any ID missing
        ' from the first list is taken as the instance started here; if several appear the last
        ' one wins, and if none appear the ID stays 0 and nothing is killed.
        Dim _running_process As Process() = Process.GetProcessesByName("excel")
        Dim app As Microsoft.Office.Interop.Excel.Application = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
        Dim workbook As Microsoft.Office.Interop.Excel.Workbook = app.Workbooks.Add()
        Dim chart As Microsoft.Office.Interop.Excel.Worksheet = CType(workbook.Sheets.Add(), Microsoft.Office.Interop.Excel.Worksheet)
        chart.Name = "Data"
        Dim parameters As Microsoft.Office.Interop.Excel.Worksheet = CType(workbook.Sheets.Add(), Microsoft.Office.Interop.Excel.Worksheet)
        parameters.Name = "Parameters"


        Dim _running_process_after As Process() = Process.GetProcessesByName("excel")
        Dim new_excel_process = 0
        For Each _added_process In _running_process_after
            If _running_process.Select(Function(p) p.Id).Contains(_added_process.Id) = False Then
                new_excel_process = _added_process.Id
            End If
        Next

        'add data
        For i As Integer = 0 To _data_to_export.Columns.Count - 1
            ' Row 1 holds the column names and data starts at row 2; Excel cells are 1-based,
            ' hence the +1 offsets. Every value is written as text via ToString.
            chart.Cells(1, i + 1) = _data_to_export.Columns(i).ColumnName
        Next
        For r As Integer = 0 To _data_to_export.Rows.Count - 1
            For c As Integer = 0 To _data_to_export.Columns.Count - 1
                chart.Cells(r + 2, c + 1) = _data_to_export.Rows(r)(c).ToString()
            Next
        Next

        'add parameters
        Dim counter_filled_column As Integer = 1

        parameters.Cells(1, 1) = _paramter_to_export.Columns(0).ColumnName
        For _prc = 0 To test_list_to_be_copied.Length - 1
            For i As Integer = 1 To _paramter_to_export.Columns.Count - 1
                If _paramter_to_export.Columns(i).ColumnName.Contains(test_list_to_be_copied(_prc)) Then
                    parameters.Cells(1, counter_filled_column + 1) = _paramter_to_export.Columns(i).ColumnName
                    counter_filled_column += 1
                End If
            Next
        Next

        ' The counter is reset for each row. The same loops and the same Contains test then put
        ' every value under the header written above.
        For r As Integer = 0 To _paramter_to_export.Rows.Count - 1
            counter_filled_column = 1
            parameters.Cells(r + 2, 1) = _paramter_to_export.Rows(r)(0).ToString()
            For _prc = 0 To test_list_to_be_copied.Length - 1
                For c As Integer = 1 To _paramter_to_export.Columns.Count - 1
                    If _paramter_to_export.Columns(c).ColumnName.Contains(test_list_to_be_copied(_prc)) Then
                        parameters.Cells(r + 2, counter_filled_column + 1) = _paramter_to_export.Rows(r)(c).ToString()
                        counter_filled_column += 1
                    End If
                Next
            Next
        Next
        ' The workbook is saved, closed and Excel is told to quit before any COM reference is
        ' released below.
        workbook.SaveAs(filename)
        workbook.Close()
        app.Quit()

        ' COM references are released, then finalizers run and a collection is forced, all before
        ' the kill, so no wrapper still points at the process when it ends. Only COM objects can be
        ' released; an Excel made without COM (Mono) has none and throws ArgumentException here.
        If Marshal.IsComObject(chart) Then Marshal.ReleaseComObject(chart)
        If Marshal.IsComObject(parameters) Then Marshal.ReleaseComObject(parameters)
        If Marshal.IsComObject(workbook) Then Marshal.ReleaseComObject(workbook)
        If Marshal.IsComObject(app) Then Marshal.ReleaseComObject(app)

        GC.WaitForPendingFinalizers()
        GC.Collect()

        'try to kill the excel process launced by this code

        bool_save_completed = True
        If new_excel_process <> 0 Then
            Process.GetProcessById(new_excel_process).Kill()
        End If
        MsgBox("Excel save operation completed at the location" & vbNewLine & filename, MsgBoxStyle.Information, "SPECview 7")
    End Sub

    ''' <summary>
    ''' Uses the same workbook and process handling as the MS Chart export. Here the Parameters
    ''' sheet is built straight from the spectrometer objects instead of _paramter_to_export.
    ''' </summary>
    Public Sub excel_save_data_ZED()
        Dim _running_process As Process() = Process.GetProcessesByName("excel")

        'save data to file
        Dim app As Microsoft.Office.Interop.Excel.Application = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
        Dim workbook As Microsoft.Office.Interop.Excel.Workbook = app.Workbooks.Add()
        Dim chart As Microsoft.Office.Interop.Excel.Worksheet = CType(workbook.Sheets.Add(), Microsoft.Office.Interop.Excel.Worksheet)
        chart.Name = "Data"
        Dim parameters As Microsoft.Office.Interop.Excel.Worksheet = CType(workbook.Sheets.Add(), Microsoft.Office.Interop.Excel.Worksheet)
        parameters.Name = "Parameters"


        Dim _running_process_after As Process() = Process.GetProcessesByName("excel")
        Dim new_excel_process = 0
        For Each _added_process In _running_process_after
            If _running_process.Select(Function(p) p.Id).Contains(_added_process.Id) = False Then
                new_excel_process = _added_process.Id
            End If
        Next
        'add data
        For i As Integer = 0 To _data_to_export.Columns.Count - 1
            chart.Cells(1, i + 1) = _data_to_export.Columns(i).ColumnName
        Next
        For r As Integer = 0 To _data_to_export.Rows.Count - 1
            For c As Integer = 0 To _data_to_export.Columns.Count - 1
                chart.Cells(r + 2, c + 1) = _data_to_export.Rows(r)(c).ToString()
            Next
        Next
        'add parameter
        If GUI.bool_simple_mode = True Then
            parameters.Cells(1, 1) = "Integration time"
            parameters.Cells(1, 2) = GUI.instance_common_spectrometer.integration_time.ToString()
            parameters.Cells(2, 1) = "Average scans"
            parameters.Cells(2, 2) = GUI.instance_common_spectrometer.average_scan.ToString()
            parameters.Cells(3, 1) = "Digital gain"
            ' The high gain flag is tested first, and the cell stays blank when neither flag is
            ' set.
            If GUI.instance_common_spectrometer.high_digital_gain = True Then
                parameters.Cells(3, 2) = "HIGH"
            ElseIf GUI.instance_common_spectrometer.low_digital_gain = True Then
                parameters.Cells(3, 2) = "LOW"
            End If
            parameters.Cells(4, 1) = "Analog gain"
            parameters.Cells(4, 2) = GUI.instance_common_spectrometer.analog_gain.ToString()
        ElseIf GUI.bool_extended_mode = True Then
            parameters.Cells(1, 2) = "UV/VIS"
            parameters.Cells(1, 3) = "NIR"

            parameters.Cells(2, 1) = "Integration time"
            parameters.Cells(2, 2) = GUI.instance_uv_vis_spectrometer.integration_time.ToString()
            parameters.Cells(2, 3) = GUI.instance_nir_spectrometer.integration_time.ToString()

            parameters.Cells(3, 1) = "Average scans"
            parameters.Cells(3, 2) = GUI.instance_uv_vis_spectrometer.average_scan.ToString()
            parameters.Cells(3, 3) = GUI.instance_nir_spectrometer.average_scan.ToString()

            parameters.Cells(4, 1) = "Digital gain"
            If GUI.instance_uv_vis_spectrometer.high_digital_gain = True Then
                parameters.Cells(4, 2) = "HIGH"
            ElseIf GUI.instance_uv_vis_spectrometer.low_digital_gain = True Then
                parameters.Cells(4, 2) = "LOW"
            End If
            If GUI.instance_nir_spectrometer.high_digital_gain = True Then
                parameters.Cells(4, 3) = "HIGH"
            ElseIf GUI.instance_nir_spectrometer.low_digital_gain = True Then
                parameters.Cells(4, 3) = "LOW"
            End If

            parameters.Cells(5, 1) = "Analog gain"
            parameters.Cells(5, 2) = GUI.instance_uv_vis_spectrometer.analog_gain.ToString()
            parameters.Cells(5, 3) = GUI.instance_nir_spectrometer.analog_gain.ToString()
        End If
        workbook.SaveAs(filename)
        workbook.Close()
        app.Quit()

        If Marshal.IsComObject(chart) Then Marshal.ReleaseComObject(chart)
        If Marshal.IsComObject(parameters) Then Marshal.ReleaseComObject(parameters)
        If Marshal.IsComObject(workbook) Then Marshal.ReleaseComObject(workbook)
        If Marshal.IsComObject(app) Then Marshal.ReleaseComObject(app)


        GC.WaitForPendingFinalizers()
        GC.Collect()

        'try to kill the excel process launced by this code
        bool_save_completed = True
        If new_excel_process <> 0 Then
            Process.GetProcessById(new_excel_process).Kill()
        End If
        MsgBox("Excel save operation completed at the location" & vbNewLine & filename, MsgBoxStyle.Information, "SPECview 7")
    End Sub

    ''' <summary>
    ''' Writes the parameter block, one blank line, then the data block, all tab-separated. The
    ''' parameter source depends on which chart is active. bool_save_completed is set True even when
    ''' the name is rejected.
    ''' </summary>
    Public Sub text_save_data()
        If filename.Length > 1 Then
            ' Append is False, so an existing file at that path is overwritten.
            Dim _stream_writer As New StreamWriter(filename, False)
            If GUI.bool_working_in_Mschart = True Then
                text_stream_writer_parameter_for_mschart(_stream_writer, _paramter_to_export)
            Else
                text_stream_writer_parameter_for_ZEDgraph(_stream_writer)
            End If
            _stream_writer.WriteLine()
            text_stream_writer_data(_stream_writer, _data_to_export)

            _stream_writer.Close()
            MsgBox("Text save operation completed at the location" & vbNewLine & filename, MsgBoxStyle.Information, "SPECview 7")
        Else
            MsgBox("Filename is not complete. Please try saving again", MsgBoxStyle.Information, "SPECview 7")
        End If
        bool_save_completed = True
    End Sub

    ''' <summary>
    ''' Writes a header line of column names, then one line per row. Each cell is followed by a tab,
    ''' so every line ends with a trailing tab. DBNull cells come out empty.
    ''' </summary>
    Private Sub text_stream_writer_data(ByRef ss As StreamWriter, ByRef data_table As DataTable)
        For _command_to_record = 0 To data_table.Columns.Count - 1
            ss.Write(data_table.Columns(_command_to_record).ColumnName & vbTab)
        Next
        ss.WriteLine()
        For _command_to_record = 0 To data_table.Rows.Count - 1
            For _command_number = 0 To data_table.Columns.Count - 1
                ss.Write(data_table.Rows(_command_to_record)(_command_number).ToString() & vbTab)
            Next
            ss.WriteLine()
        Next
    End Sub

    ''' <summary>
    ''' Uses the same column selection as the Excel path. The label column comes first, then, for
    ''' each name in test_list_to_be_copied, every parameter column whose name contains it. The
    ''' header line and each value line follow the same loops, so they line up.
    ''' </summary>
    Private Sub text_stream_writer_parameter_for_mschart(ByRef ss As StreamWriter, ByRef data_table As DataTable)
        ss.Write(CStr(_paramter_to_export.Columns(0).ColumnName & vbTab))
        For _prc = 0 To test_list_to_be_copied.Length - 1
            For _r = 1 To _paramter_to_export.Columns.Count - 1
                If _paramter_to_export.Columns(_r).ColumnName.Contains(test_list_to_be_copied(_prc)) Then
                    ss.Write(CStr(_paramter_to_export.Columns(_r).ColumnName & vbTab))
                End If
            Next
        Next
        ss.WriteLine()
        For _r = 0 To _paramter_to_export.Rows.Count - 1
            ss.Write(CStr(_paramter_to_export.Rows(_r)(0).ToString & vbTab))
            For _prc = 0 To test_list_to_be_copied.Length - 1
                For _c = 1 To _paramter_to_export.Columns.Count - 1
                    If _paramter_to_export.Columns(_c).ColumnName.Contains(test_list_to_be_copied(_prc)) Then
                        ss.Write(CStr(_paramter_to_export.Rows(_r)(_c).ToString() & vbTab))
                    End If
                Next
            Next
            ss.WriteLine()
        Next
    End Sub

    ''' <summary>
    ''' Writes the current spectrometer settings as label-tab-value lines. In extended mode the
    ''' header line starts with a tab so "UV/VIS" and "NIR" sit above their value columns.
    ''' </summary>
    Private Sub text_stream_writer_parameter_for_ZEDgraph(ByRef ss As StreamWriter)
        If GUI.bool_simple_mode = True Then
            ss.Write("Integration time" & vbTab & GUI.instance_common_spectrometer.integration_time.ToString() & vbNewLine)
            ss.Write("Average scans" & vbTab & GUI.instance_common_spectrometer.average_scan.ToString() & vbNewLine)
            ' The digital-gain line is left out when neither gain flag is set.
            If GUI.instance_common_spectrometer.high_digital_gain = True Then
                ss.Write("Digital gain" & vbTab & "HIGH" & vbNewLine)
            ElseIf GUI.instance_common_spectrometer.low_digital_gain = True Then
                ss.Write("Digital gain" & vbTab & "LOW" & vbNewLine)
            End If
            ss.Write("Analog gain" & vbTab & GUI.instance_common_spectrometer.analog_gain.ToString() & vbNewLine)
        ElseIf GUI.bool_extended_mode = True Then
            ss.Write(vbTab & "UV/VIS" & vbTab & "NIR" & vbNewLine)
            ss.Write("Integration time" & vbTab & GUI.instance_uv_vis_spectrometer.integration_time.ToString() & vbTab & GUI.instance_nir_spectrometer.integration_time.ToString() & vbNewLine)
            ss.Write("Average scans" & vbTab & GUI.instance_uv_vis_spectrometer.average_scan.ToString() & vbTab & GUI.instance_nir_spectrometer.average_scan.ToString() & vbNewLine)
            ' Both spectrometers' gain values are collected in one string so they share a single
            ' line, UV/VIS first and then NIR.
            Dim status_UV As String = ""
            If GUI.instance_uv_vis_spectrometer.high_digital_gain = True Then
                status_UV = "Digital gain" & vbTab & "HIGH"
            ElseIf GUI.instance_uv_vis_spectrometer.low_digital_gain = True Then
                status_UV = "Digital gain" & vbTab & "LOW"
            End If
            If GUI.instance_nir_spectrometer.high_digital_gain = True Then
                status_UV = status_UV & vbTab & "HIGH"
            ElseIf GUI.instance_nir_spectrometer.low_digital_gain = True Then
                status_UV = status_UV & vbTab & "LOW"
            End If
            ss.Write(status_UV & vbNewLine)
            ss.Write("Analog gain" & vbTab & GUI.instance_uv_vis_spectrometer.analog_gain.ToString() & vbTab & GUI.instance_nir_spectrometer.analog_gain.ToString() & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' The string case labels are compared numerically with the integer index. Any index outside
    ''' 1–4 saves nothing, yet the completion message is still shown.
    ''' </summary>
    Friend Sub save_image_MSchart()
        Select Case _filter_index_save_image
            Case "1"
                GUI.Chart1.SaveImage(filename, DataVisualization.Charting.ChartImageFormat.Jpeg)
            Case "2"
                GUI.Chart1.SaveImage(filename, DataVisualization.Charting.ChartImageFormat.Png)
            Case "3"
                GUI.Chart1.SaveImage(filename, DataVisualization.Charting.ChartImageFormat.Bmp)
            Case "4"
                GUI.Chart1.SaveImage(filename, DataVisualization.Charting.ChartImageFormat.Tiff)
        End Select
        MsgBox("Image save operation completed at the location" & vbNewLine & filename, MsgBoxStyle.Information, "SPECview 7")
    End Sub

    ''' <summary>
    ''' Renders the ZedGraph pane to an image and saves it in the format matching the filter index,
    ''' using the same 1–4 mapping as the MS Chart saver.
    ''' </summary>
    Friend Sub save_image_ZEDgraph()
        Select Case _filter_index_save_image
            Case "1"
                GUI.zg1.GraphPane.GetImage().Save(filename, Imaging.ImageFormat.Jpeg)
            Case "2"
                GUI.zg1.GraphPane.GetImage().Save(filename, Imaging.ImageFormat.Png)
            Case "3"
                GUI.zg1.GraphPane.GetImage().Save(filename, Imaging.ImageFormat.Bmp)
            Case "4"
                GUI.zg1.GraphPane.GetImage().Save(filename, Imaging.ImageFormat.Tiff)
        End Select
        MsgBox("Image save operation completed at the location" & vbNewLine & filename, MsgBoxStyle.Information, "SPECview 7")
    End Sub

    ''' <summary>
    ''' Draws the control at its current size into a bitmap and saves it beside the chosen file,
    ''' with "_parameters" added to the base name and an extension for the filter index. For
    ''' example, run.png with index 2 gives run_parameters.png in the same folder.
    ''' </summary>
    Private Sub draw_parameters(ByVal _control As Control)
        _control.CreateGraphics()
        Dim _bitmap_parameters As New Bitmap(_control.Width, _control.Height)
        _control.DrawToBitmap(_bitmap_parameters, _control.ClientRectangle)
        Dim filename_bitmap_parameter(-1) As String
        filename_bitmap_parameter = New String() {Path.Combine(Path.GetDirectoryName(filename), Path.GetFileNameWithoutExtension(filename))}
        Select Case _filter_index_save_image
            Case "1"
                _bitmap_parameters.Save(filename_bitmap_parameter(0) & "_parameters.jpg", Imaging.ImageFormat.Jpeg)
            Case "2"
                _bitmap_parameters.Save(filename_bitmap_parameter(0) & "_parameters.png", Imaging.ImageFormat.Png)
            Case "3"
                _bitmap_parameters.Save(filename_bitmap_parameter(0) & "_parameters.bmp", Imaging.ImageFormat.Bmp)
            Case "4"
                _bitmap_parameters.Save(filename_bitmap_parameter(0) & "_parameters.tiff", Imaging.ImageFormat.Tiff)
        End Select
    End Sub

    ''' <summary>
    ''' "All" rebuilds the parameter table. "Last" removes the final column only when its name
    ''' equals series_name. "Selection" removes the columns named exactly after ticked items, except
    ''' names containing "Gauss" or "GDC". "Always" and any other value change nothing here.
    ''' </summary>
    Friend Sub clear_parameters_data_table(ByRef bool_simple_mode As Boolean, ByVal case_clear As String, ByVal series_name As String)
        Select Case case_clear
            Case "All"
                initialize_export_data_datatable(bool_simple_mode)
            Case "Last"
                If series_name = _paramter_to_export.Columns(_paramter_to_export.Columns.Count - 1).ColumnName Then
                    ' This guard keeps column 0, the label column, from ever being removed.
                    If _paramter_to_export.Columns.Count - 1 > 0 Then
                        _paramter_to_export.Columns.RemoveAt(_paramter_to_export.Columns.Count - 1)
                    End If
                End If
            Case "Selection"
                For Each item As Object In list_graph_series.cb_graph_list.CheckedItems
                    If item.ToString.Contains("Gauss") = False And item.ToString.Contains("GDC") = False Then
                        If _paramter_to_export.Columns.Contains(item.ToString) Then
                            _paramter_to_export.Columns.Remove(item.ToString)
                        End If
                    End If
                Next
            Case "Always"

        End Select
    End Sub

    ''' <summary>
    ''' Builds the same layout as the text file: the parameter block, two blank lines, then the data
    ''' block. Parameter columns are chosen from the items currently ticked in the checklist rather
    ''' than from test_list_to_be_copied.
    ''' </summary>
    Friend Sub copy_to_clipboard()
        Dim str_clipboard As String = ""

        ''---------------------parameters table-------------------
        str_clipboard = str_clipboard & _paramter_to_export.Columns(0).ColumnName & vbTab
        For Each item As Object In list_graph_series.cb_graph_list.CheckedItems
            For j = 1 To _paramter_to_export.Columns.Count - 1
                If _paramter_to_export.Columns(j).ColumnName.Contains(item.ToString) Then
                    str_clipboard = str_clipboard & _paramter_to_export.Columns(j).ColumnName & vbTab
                End If
            Next
        Next
        str_clipboard = str_clipboard & vbNewLine
        For i = 0 To _paramter_to_export.Rows.Count - 1
            str_clipboard = str_clipboard & _paramter_to_export.Rows(i)(0).ToString & vbTab
            For Each item As Object In list_graph_series.cb_graph_list.CheckedItems
                For j = 1 To _paramter_to_export.Columns.Count - 1
                    If _paramter_to_export.Columns(j).ColumnName.Contains(item.ToString) Then
                        str_clipboard = str_clipboard & _paramter_to_export.Rows(i)(j).ToString & vbTab
                    End If
                Next
            Next
            str_clipboard = str_clipboard & vbNewLine
        Next
        str_clipboard = str_clipboard & vbNewLine & vbNewLine

        'data table------------------
        For i As Integer = 0 To _data_to_export.Columns.Count - 1
            str_clipboard = str_clipboard & _data_to_export.Columns(i).ColumnName & vbTab
        Next
        str_clipboard = str_clipboard & vbNewLine
        For r As Integer = 0 To _data_to_export.Rows.Count - 1
            For c As Integer = 0 To _data_to_export.Columns.Count - 1
                str_clipboard = str_clipboard & _data_to_export.Rows(r)(c).ToString() & vbTab
            Next
            str_clipboard = str_clipboard & vbNewLine
        Next
        ' With copy set to False, the text is not kept on the clipboard after the application
        ' exits.
        Clipboard.SetDataObject(str_clipboard, False)
        bool_save_completed = True
        MsgBox("Data copied to clipboard!", MsgBoxStyle.Information, "SPECview 7")
    End Sub

    ''' <summary>
    ''' Writes the temperature grid to "&lt;txt&gt;_temp_log.txt" in a fixed subfolder of the user's
    ''' personal documents folder, overwriting any earlier file. The subfolder must already exist,
    ''' because StreamWriter does not create directories.
    ''' </summary>
    Friend Sub auto_save_temperature_log(ByVal txt As String)
        Dim stream_writer_temperature As New StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\SPECview\" & txt & "_temp_log.txt")

        stream_writer_temperature.Write("Date" & vbTab & "Time" & vbTab & "Temperature [°C]" & vbNewLine)
        ' Stops one row short and skips the grid's final row, which is the empty new-row entry
        ' when the grid allows adding rows.
        For i As Integer = 0 To temperature_data_log.dgv_temperature_log.Rows.Count - 2
            For c As Integer = 0 To temperature_data_log.dgv_temperature_log.Columns.Count - 1
                stream_writer_temperature.Write(temperature_data_log.dgv_temperature_log.Rows(i).Cells(c).Value.ToString & vbTab)
            Next
            stream_writer_temperature.WriteLine()
        Next
        stream_writer_temperature.Close()
    End Sub

End Module
