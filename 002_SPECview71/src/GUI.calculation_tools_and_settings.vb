' Handlers behind the form's calculation toolbar and settings menu: Gaussian fit, GDC, peak
' marking, first and second numerical derivatives, and the settings for continuous timing,
' SC30/SC30T, cut-off wavelength, split view and BASkit. Each calculation follows the same path: a
' picker dialog (gauss_list_series) fills x and y arrays and sets a flag, the calculation runs
' only when that flag is True, and the result is plotted onto current_data_series. That series is
' rebuilt by an Mschart formatting call only when bool_working_in_Mschart is set. Peak marking
' chains a moving average, a windowed standard deviation and find_peak_indices, then anchors
' callouts on the last series of Chart1. The settings handlers mostly write form-level fields that
' are read elsewhere, such as cut_off_wavelength, sc30T_alpha2, continuouswaitTime, isBASkit and
' dividedView.
Imports System.Globalization
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each value is rounded to at most two decimals, both for the status bar event and for the
    ''' three result text boxes.
    ''' </summary>
    Private Sub show_gauss_results(ByVal subpixel As Single, ByVal fwhm As Single, ByVal area As Single)
        RaiseEvent event_update_status_bar("|Max index: " & subpixel.ToString("0.##") & "|" & Space(5) & "|FWHM: " & fwhm.ToString("0.##") & "|" & Space(5) & "|Area: " & area.ToString("0.##") & "|")

        gauss_fit_results.tb_sub_pixel.Text = subpixel.ToString("0.##")
        gauss_fit_results.tb_fwhm.Text = fwhm.ToString("0.##")
        gauss_fit_results.tb_area.Text = area.ToString("0.##")

        ' Modal, so the click handler that called this does not return until the result window is
        ' closed.
        gauss_fit_results.ShowDialog()
    End Sub

    Private Sub tbar_gauss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbar_gauss.Click
        Dim y_val() As Single = {}
        Dim x_val() As Single = {}
        Dim bool_perform_calc As Boolean = False

        ' The empty arrays and the False flag are handed to the picker; if the flag is still False
        ' afterwards, nothing is calculated, plotted or shown.
        show_curve_list_for_gauss(y_val, x_val, bool_perform_calc)

        Dim fwhm As Single = 0
        Dim area As Single = 0
        Dim subpixel As Single = 0

        If bool_perform_calc Then
            ' fwhm, area and subpixel start at 0 and are displayed exactly as this call leaves
            ' them.
            call_gauss_dll(x_val, y_val, fwhm, area, subpixel)
            plot_gauss_fit_on_MSchart(y_val, x_val)
            show_gauss_results(subpixel, fwhm, area)

        End If
    End Sub

    Private Sub tbar_gdc_settings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbar_gdc_settings.Click
        GDC_settings_dialog.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' call_GDC_dll rewrites y_val in place, and the result is then plotted against the unchanged
    ''' x_val.
    ''' </summary>
    Private Sub tbar_GDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbar_GDC.Click
        Dim y_val() As Single = {}
        Dim x_val() As Single = {}
        Dim bool_perform_calc As Boolean = False

        show_curve_list_for_gdc(y_val, x_val, bool_perform_calc)

        If bool_perform_calc Then
            call_GDC_dll(y_val, y_val.Length)
            plot_GDC_fit_on_MSchart(y_val, x_val)
        End If
    End Sub

    ''' <summary>
    ''' Optionally smooths the data through a native routine, shifts it so its smallest value is
    ''' about 1, runs the native GDC with the slit kernel fGDC_slit, then shifts it back. Each
    ''' native call gets the array's first element together with array_length.
    ''' </summary>
    Private Sub call_GDC_dll(ByRef input_array() As Single, ByVal array_length As Integer)
        Dim exit_status As Integer = 0

        ' Reloaded first so that iGDC_smooth_algo, iGDC_smooth_width, fGDC_slit and the other GDC
        ' fields reflect the current dialog values before they are read below.
        GDC_settings_dialog.reload_GDC_param()

        ' Any algorithm value other than 1 or 2 leaves the data unsmoothed and exit_status at 0.
        ' Case 1 smooths only while bool_GDC_moving_average is False.
        Select Case iGDC_smooth_algo
            Case 1
                If bool_GDC_moving_average = False Then
                    exit_status = SafeNativeMethods.smooth_ma(input_array(0), array_length, iGDC_smooth_width)
                End If
            Case 2
                exit_status = SafeNativeMethods.smooth_ft(input_array(0), array_length, iGDC_smooth_width)
        End Select

        ' A smoothing error is reported, but the shift and the GDC step still run.
        If exit_status < 0 Then
            MsgBox("Error in GDC" & vbNewLine & "Check GDC settings")
        End If

        ' The minimum is found by scaling each value by 1e9 into Int64, growing the array by one
        ' element per pass, and sorting ascending. For {3.2, 5.0, 4.1}, the first sorted entry is
        ' about 3.2e9.
        Dim m_array_64() As Int64 = {}
        For index As Integer = 0 To input_array.Length - 1
            ReDim Preserve m_array_64(index)
            m_array_64(index) = input_array(index) * 1.0E+9F
        Next

        Array.Sort(m_array_64)
        ' With a minimum of 3.2, the shift is 2.2, and the subtraction below moves the smallest
        ' sample to about 1.0.
        Dim forward_shift_value As Single = CSng(m_array_64(0) / (10 ^ 9)) - 1 ' this value is for shifting the X data closer to zero

        For index As Integer = 0 To input_array.Length - 1
            input_array(index) = input_array(index) - forward_shift_value
        Next

        ' The native GDC runs only when the kernel is shorter than the data. The odd-length
        ' message is reached only when the two lengths are equal, because shorter kernels take the
        ' first branch. iGDC_slit_len is passed separately from fGDC_slit.Length.
        If fGDC_slit.Length < input_array.Length Then
            Try
                exit_status = SafeNativeMethods.GDC(input_array(0), array_length, fGDC_slit(0), iGDC_slit_len, iGDC_iter)
            Catch ex As DllNotFoundException
                MsgBox("GDC DLL not found", MsgBoxStyle.Exclamation, module_name)
            End Try
        ElseIf fGDC_slit.Length > input_array.Length Then
            MsgBox("ERROR: GDC- Gauss kernel size is greater than the input array length", MsgBoxStyle.Exclamation, module_name)
        ElseIf (fGDC_slit.Length Mod 2) = 0 Then
            MsgBox("ERROR: GDC- Gauss kernel size should be odd", MsgBoxStyle.Exclamation, module_name)
        End If

        ' When GDC did not run, this check sees the smoothing status instead.
        If exit_status < 0 Then
            MsgBox("Error in GDC")
        End If

        ' Undoes the forward shift, so the output returns to the input's range. It also runs when
        ' GDC was skipped, in which case the net change is only float rounding.
        For index As Integer = 0 To input_array.Length - 1
            input_array(index) = input_array(index) + forward_shift_value
        Next
    End Sub

    ''' <summary>
    ''' Lists every Chart1 series name unchecked and shows the picker modally. Only OK with exactly
    ''' one checked series loads data; cancelling, or checking zero or several series, leaves the
    ''' arrays empty and the flag False.
    ''' </summary>
    Private Sub show_curve_list_for_gdc(ByRef y_val() As Single, ByRef x_val() As Single, ByRef bool_perform_calc As Boolean)
        gauss_list_series.cb_graph_list.Items.Clear()

        For index As Integer = 0 To Chart1.Series.Count - 1
            gauss_list_series.cb_graph_list.Items.Add(Chart1.Series(index).Name, False)
        Next

        gauss_list_series.Text = "GDC - Select a series"
        gauss_list_series.uncheck_all_entries()
        gauss_list_series.ShowDialog()

        If gauss_list_series.cb_graph_list.CheckedItems.Count = 1 And gauss_list_series.DialogResult = Windows.Forms.DialogResult.OK Then
            ' populate_data_from_MSchart_for_math returns the Y values and receives x_val to fill
            ' with the matching X values.
            y_val = gauss_list_series.populate_data_from_MSchart_for_math(gauss_list_series.cb_graph_list.CheckedItems(0), x_val) ' remember both x and y data are sent 
            bool_perform_calc = True
        End If
    End Sub

    Private Sub plot_GDC_fit_on_MSchart(ByRef y_val() As Single, ByRef x_val() As Single)
        ' current_data_series is replaced only in MSchart mode. Otherwise the plot goes to the
        ' series that is already current.
        If bool_working_in_Mschart Then
            current_data_series = Mschart.mschart_format_for_GDC_measurement()
        End If

        ' Both arrays stay Nothing if y_val is empty, since the loop that sizes them never runs.
        ' x_val must hold at least as many points as y_val.
        Dim x_plot() As Double
        Dim y_plot() As Double
        For index As Integer = 0 To y_val.Length - 1
            ReDim Preserve x_plot(index)
            ReDim Preserve y_plot(index)

            x_plot(index) = x_val(index)
            y_plot(index) = y_val(index)
        Next

        ' Only the first entry of current_data_series receives the plot.
        plot(current_data_series(0), x_plot, y_plot)
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        peak.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The two menu items act as a radio pair: each click sets bool_auto_peak and checks one item
    ''' while unchecking the other.
    ''' </summary>
    Private Sub peak_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles peak_on.Click
        bool_auto_peak = True

        peak_on.CheckState = CheckState.Checked
        peak_off.CheckState = CheckState.Unchecked
    End Sub

    Private Sub peak_off_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles peak_off.Click
        bool_auto_peak = False
        ' Removes any peak callouts already drawn when auto-peak is switched off.
        Chart1.Annotations.Clear()

        peak_on.CheckState = CheckState.Unchecked
        peak_off.CheckState = CheckState.Checked
    End Sub

    ''' <summary>
    ''' The moving average and the standard deviation use the same window, peak_smoothing_wd, so
    ''' both bands are centred on the same points. find_peak_indices scales the arrays it receives
    ''' in place, so after this call the elements of y have been multiplied by 1000.
    ''' </summary>
    Friend Sub detect_peaks(ByVal y() As Double)
        Dim y_avg() As Double = special_function.smoothing_moa(y, peak_smoothing_wd)
        Dim y_sd() As Double = smoothing_SD(y, peak_smoothing_wd)

        Dim peak_index() As Integer = {}
        Try
            peak_index = find_peak_indices(y, y_avg, y_sd, peak_sigma)
        Catch ex As Exception
            ' Any error is shown in full, and peak_index stays empty.
            MsgBox(ex.ToString, MsgBoxStyle.Critical, module_name)
        End Try

        Chart1.Annotations.Clear()

        ' The first instance is replaced on every pass, so each peak gets its own annotation
        ' object.
        Dim peak_index_annotation As CalloutAnnotation = New CalloutAnnotation
        For index As Integer = 0 To peak_index.Length - 1
            peak_index_annotation = New CalloutAnnotation
            ' Peaks are placed on the last series in Chart1, so the indices must be valid for that
            ' series. If find_peak_indices throws, peak_index stays empty and the annotations are just cleared.
            peak_index_annotation.AnchorDataPoint = Chart1.Series(Chart1.Series.Count - 1).Points(peak_index(index))
            ' The callout shows the X value of the anchored point to two decimals.
            peak_index_annotation.Text = "X = " & Chart1.Series(Chart1.Series.Count - 1).Points(peak_index(index)).XValue.ToString("0.00")
            Chart1.Annotations.Add(peak_index_annotation)
        Next
    End Sub

    ''' <summary>
    ''' Returns one sample standard deviation per point, taken over a window centred on that point
    ''' and clipped at the array ends. For width 5 (band_width 2), index 0 uses indices 0–2 and
    ''' index 5 uses 3–7. An even width only produces a message, and execution continues.
    ''' </summary>
    Friend Function smoothing_SD(ByRef input_y_data() As Double, ByVal smoothing_width As Integer) As Double()
        Dim element As Integer = input_y_data.Length

        If (smoothing_width Mod 2) = 0 Then
            MsgBox("Smoothing width should be odd integer", MsgBoxStyle.Information)
        End If

        Dim band_width = (smoothing_width - 1) / 2 ' works on odd window_size values only

        Dim y_sd(element - 1) As Double
        For index As Integer = 0 To element - 1
            Dim temp_arr() As Double = {}
            ' Clipping means edge points are computed from fewer samples than interior points.
            Dim lwr_index As Integer = Math.Max(0, index - band_width)
            Dim hgr_index As Integer = Math.Min(index + band_width, element - 1)

            ' The window is copied into temp_arr, so the in-place scaling inside
            ' calculate_standard_deviation never touches input_y_data.
            ReDim Preserve temp_arr(hgr_index - lwr_index)
            Dim m_index As Integer = 0
            For index2 As Integer = lwr_index To hgr_index
                temp_arr(m_index) = input_y_data(index2)
                m_index += 1
            Next

            ' A one-point window (width 1) divides 0 by 0 in Single arithmetic and gives NaN
            ' rather than an error; find_peak_indices later turns NaN into 0.
            y_sd(index) = calculate_standard_deviation(temp_arr, temp_arr.Length)
        Next

        smoothing_SD = y_sd
    End Function

    ''' <summary>
    ''' Sample standard deviation (n − 1) with the result returned as Object. Values are multiplied
    ''' by 1000 in place and accumulated in Single, and the result is divided back. For {1,2,3}:
    ''' scaled {1000,2000,3000}, avg 2000, squared sum 2e6, /2 = 1e6, sqrt 1000, /1000 = 1.
    ''' </summary>
    Private Function calculate_standard_deviation(ByVal vector() As Double, ByVal elements As Integer)
        Dim avg As Single = 0
        Dim sd As Single = 0

        Dim temp As Integer = 1000
        For index As Integer = 0 To elements - 1
            vector(index) *= temp
        Next

        For index As Integer = 0 To elements - 1
            avg += vector(index)
        Next

        avg = avg / elements
        sd = 0

        For index As Integer = 0 To elements - 1
            sd += (avg - vector(index)) ^ 2
        Next

        calculate_standard_deviation = Math.Sqrt(sd / (elements - 1)) / temp
    End Function

    ''' <summary>
    ''' Sets NaN and infinity to 0 in all three arrays and scales them by 1000. It keeps indices
    ''' that lie above both smooth + sigma·SD and a raised global mean, groups consecutive kept
    ''' indices into runs, and returns the highest-valued index of each run. All three arrays are
    ''' changed in place and must be at least as long as input_y_data.
    ''' </summary>
    Friend Function find_peak_indices(ByVal input_y_data() As Double, ByVal input_y_smooth() As Double, ByVal input_y_SD() As Double, ByVal sigma As Single) As Integer()
        Dim index_array() As Integer = {}
        Dim peak_index_array() As Integer = {}

        Dim index_count As Integer = 0
        ' These are Long, so each Double assigned to them is rounded to a whole number. The ×1000
        ' scaling keeps three decimals through that rounding.
        Dim y As Long = 0
        Dim higher_band As Long = 0
        Dim temp_factor As Integer = 1000
        Dim avg_y As Long = 0

        For index As Integer = 0 To input_y_data.Length - 1
            If (Double.IsInfinity(input_y_data(index)) Or Double.IsNaN(input_y_data(index))) Then
                input_y_data(index) = 0
            End If

            If (Double.IsInfinity(input_y_smooth(index)) Or Double.IsNaN(input_y_smooth(index))) Then
                input_y_smooth(index) = 0
            End If

            If (Double.IsInfinity(input_y_SD(index)) Or Double.IsNaN(input_y_SD(index))) Then
                input_y_SD(index) = 0
            End If
        Next

        For index As Integer = 0 To input_y_data.Length - 1
            input_y_data(index) *= temp_factor
            input_y_SD(index) *= temp_factor
            input_y_smooth(index) *= temp_factor

            avg_y += input_y_data(index)
        Next

        ' The total is rounded back to Long after every addition. The mean minus 1 is then raised
        ' by the fraction peak_sigma_to_avg: mean 5000 gives 4999, and a factor of 0.2 raises it
        ' to 5998.8, stored as 5999.
        avg_y = (avg_y / (input_y_data.Length)) - 1

        '-------------avg_y is a reference variable-------
        avg_y += avg_y * peak_sigma_to_avg
        '-------------avg_y is a reference variable-------

        For index As Integer = 0 To input_y_data.Length - 1
            y = input_y_data(index)
            ' With smooth 2.0 and SD 0.1 (scaled to 2000 and 100) and sigma 3, the band is 2300. A
            ' raw 2.5 (2500) is kept only if it also exceeds avg_y.
            higher_band = (input_y_smooth(index) + input_y_SD(index) * sigma)

            If (y > higher_band And y > avg_y) Then
                ReDim Preserve index_array(index_count)
                index_array(index_count) = index
                index_count += 1
            End If
        Next

        ' Appends a trailing 0 so that the loop, which emits the previous element, also emits the
        ' last real index. {10,11,12,20} becomes {10,11,12,20,0}, which produces "10⇥11⇥12" on one
        ' line and "20" on the next, each followed by a line break.
        ReDim Preserve index_array(index_array.Length)
        Dim main_str As String = ""
        ' Tab joins indices that are neighbours; a line break closes a run. With no hits the array
        ' is just {0}, this loop never runs, and an empty array is returned.
        For index As Integer = 1 To index_array.Length - 1
            If index_array(index) - index_array(index - 1) = 1 Then
                main_str = main_str & index_array(index - 1).ToString & vbTab
            Else
                main_str = main_str & index_array(index - 1).ToString & vbNewLine
            End If
        Next


        Dim str_arr1() As String = main_str.Split(vbNewLine)

        Dim y_new_value() As Long = {}
        Dim index_new_value() As Integer = {}

        ' The "- 2" bound skips the piece after the final line break, so each run yields exactly
        ' one peak.
        For index As Integer = 0 To str_arr1.Length - 2
            ReDim Preserve peak_index_array(index)

            Dim str_arr2() As String = str_arr1(index).Split(vbTab)
            For index2 As Integer = 0 To str_arr2.Length - 1
                ' Resizing to index2 each time trims both arrays to the current run's length,
                ' dropping entries left over from a longer earlier run.
                ReDim Preserve y_new_value(index2)
                ReDim Preserve index_new_value(index2)
                ' The value is scaled by temp_factor a second time here. Only the ordering within
                ' the run matters to max_value_find.
                y_new_value(index2) = input_y_data(Convert.ToInt32(str_arr2(index2))) * temp_factor
                index_new_value(index2) = Convert.ToInt32(str_arr2(index2))
            Next

            peak_index_array(index) = max_value_find(y_new_value, index_new_value)
        Next

        find_peak_indices = peak_index_array
    End Function

    ''' <summary>
    ''' Because the comparison is strict, the first occurrence of the maximum wins: values {5,9,9}
    ''' with indices {10,11,12} return 11.
    ''' </summary>
    Private Function max_value_find(ByRef arr() As Long, ByRef arr_index() As Integer) As Integer
        Dim index As Integer = arr_index(0)
        Dim temp_value As Long = arr(0)
        For n As Integer = 0 To arr.Length - 1
            If arr(n) > temp_value Then
                temp_value = arr(n)

                index = arr_index(n)
            End If
        Next

        max_value_find = index
    End Function

    Private Sub ContinuousModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbar_continuous_settings.Click
        timing_block.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Busy-waits until time_interval milliseconds have passed or bool_continuous_mode is cleared,
    ''' then sets time_complete. The countdown text is marshalled to the UI through Invoke only when
    ''' this runs off the UI thread; on the UI thread the loop spins without updates.
    ''' </summary>
    Private Sub timing_maintainence(ByVal time_interval As Long, ByRef time_complete As Boolean)
        Dim sw1 As Stopwatch = New Stopwatch
        sw1.Start()
        Do
            If InvokeRequired Then
                Invoke(New deleg_text_update_delegeate(AddressOf event_handling_subroutine.timing_update), "Time remaining for next measurement = " & (time_interval - sw1.ElapsedMilliseconds).ToString & " ms")
            End If
        Loop While Not (sw1.ElapsedMilliseconds >= time_interval Or bool_continuous_mode = False)
        time_complete = True
        sw1.Stop()
    End Sub

    ''' <summary>
    ''' The same picker flow as the GDC one, with a generic title. It also returns the chosen series
    ''' name, which stays Nothing when no single series is confirmed.
    ''' </summary>
    Private Function show_curve_list_for_differentiation(ByRef y_val() As Single, ByRef x_val() As Single, ByRef bool_perform_calc As Boolean) As String
        gauss_list_series.cb_graph_list.Items.Clear()

        For index As Integer = 0 To Chart1.Series.Count - 1
            gauss_list_series.cb_graph_list.Items.Add(Chart1.Series(index).Name, False)
        Next

        gauss_list_series.Text = "Select a series"
        gauss_list_series.uncheck_all_entries()
        gauss_list_series.ShowDialog()

        If gauss_list_series.cb_graph_list.CheckedItems.Count = 1 And gauss_list_series.DialogResult = Windows.Forms.DialogResult.OK Then
            y_val = gauss_list_series.populate_data_from_MSchart_for_math(gauss_list_series.cb_graph_list.CheckedItems(0), x_val) ' remember both x and y data are sent 
            bool_perform_calc = True
            show_curve_list_for_differentiation = gauss_list_series.cb_graph_list.CheckedItems(0).ToString
        End If
    End Function

    Private Sub plot_diff_on_MSchart(ByRef y_val() As Single, ByRef x_val() As Single, ByVal tmp_str As String)
        If bool_working_in_Mschart Then
            ' tmp_str, such as "f'(Spectrum1)", is passed to the formatting call for the new
            ' series.
            current_data_series = Mschart.mschart_format_for_differentiation_measurement(tmp_str)
        End If

        Dim x_plot() As Double
        Dim y_plot() As Double
        For index As Integer = 0 To y_val.Length - 1
            ReDim Preserve x_plot(index)
            ReDim Preserve y_plot(index)

            x_plot(index) = x_val(index)
            y_plot(index) = y_val(index)
        Next

        plot(current_data_series(0), x_plot, y_plot)
    End Sub

    Private Sub tbar_1_diff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbar_1_diff.Click
        Dim y_val() As Single = {}
        Dim x_val() As Single = {}
        Dim bool_perform_calc As Boolean = False

        Dim str As String = "f'("
        ' The label wraps the picked series name, for example "f'(Spectrum1)". When nothing is
        ' picked, Nothing concatenates as an empty string.
        str &= show_curve_list_for_differentiation(y_val, x_val, bool_perform_calc) & ")"

        If bool_perform_calc Then
            ' The window size comes from the form-level differentiation_window_size set in the
            ' differentiation settings.
            Dim y_prime() As Single = numerical_differentiation(x_val, y_val, differentiation_window_size)
            plot_diff_on_MSchart(y_prime, x_val, str)
        End If
    End Sub

    Private Sub tbar_2_diff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbar_2_diff.Click
        Dim y_val() As Single = {}
        Dim x_val() As Single = {}
        Dim bool_perform_calc As Boolean = False
        Dim str As String = "f''("

        str &= show_curve_list_for_differentiation(y_val, x_val, bool_perform_calc) & ")"

        If bool_perform_calc Then
            Dim y_prime() As Single = numerical_differentiation(x_val, y_val, differentiation_window_size)
            ' The second derivative applies the same stencil to y_prime. Points within two band
            ' widths of either end therefore draw on the zero edge values of the first pass.
            Dim y_prm_prm() As Single = numerical_differentiation(x_val, y_prime, differentiation_window_size)

            plot_diff_on_MSchart(y_prm_prm, x_val, str)
        End If
    End Sub

    ''' <summary>
    ''' For a list of input values, the routine calculates the numerically differentiated value- and appends it to index values
    ''' </summary>
    ''' <param name="x">Input list of X values</param>
    ''' <param name="y">Input list of Y values</param>
    ''' <param name="window_size">Differentiation window size- in no of data points</param>
    ''' <returns>Output list of Y' values (m_y_prime)</returns>
    Private Function numerical_differentiation(ByVal x() As Single, ByVal y() As Single, ByVal window_size As Integer) As Single()
        ' The step is taken from the first two X values only, so spacing is treated as uniform; at
        ' least two points are required. For y = x² with step 1 at x = 2, the 3-point case gives
        ' (−1 + 9)/2 = 4.
        Dim del_x As Single = x(1) - x(0)
        Dim band_width As Integer = (window_size - 1) / 2 ' works on odd window_size values only

        Dim m_y_prime() As Single = {}
        ReDim m_y_prime(y.Length - 1)

        ' Only points at least band_width from each end are computed. With window 5 and 100
        ' points, indices 2–97 are filled and 0, 1, 98 and 99 stay 0. A window other than 3, 5, 7
        ' or 9 leaves every value 0.
        For m_index As Integer = band_width To x.Length - (1 + band_width)
            Select Case window_size
                Case 3
                    m_y_prime(m_index) = (-y(m_index - 1) + y(m_index + 1)) / (2 * del_x)
                Case 5
                    m_y_prime(m_index) = (y(m_index - 2) - 8 * y(m_index - 1) + 8 * y(m_index + 1) - y(m_index + 2)) / (12 * del_x)
                Case 7
                    m_y_prime(m_index) = (-y(m_index - 3) + 9 * y(m_index - 2) - 45 * y(m_index - 1) + 45 * y(m_index + 1) - 9 * y(m_index + 2) + y(m_index + 3)) / (60 * del_x)
                Case 9
                    m_y_prime(m_index) = (3 * y(m_index - 4) - 32 * y(m_index - 3) + 168 * y(m_index - 2) - 672 * y(m_index - 1) + 672 * y(m_index + 1) - 168 * y(m_index + 2) + 32 * y(m_index + 3) - 3 * y(m_index + 4)) / (840 * del_x)
                Case Else

            End Select
        Next

        numerical_differentiation = m_y_prime
    End Function

    Private Sub tbar_diff_settings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbar_diff_settings.Click
        diff_settings.ShowDialog(Me)
    End Sub

    Private Sub SC30SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SC30SettingsToolStripMenuItem.Click
        SC30_settings.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' An empty reply or Cancel fails TryParse and shows the integer message. In every rejected
    ''' case cut_off_wavelength keeps its previous value; 950 and 1100 themselves are accepted.
    ''' </summary>
    Private Sub tbar_cutoff_wavelength_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbar_cutoff_wavelength.Click
        Dim err_flag As String = InputBox("Enter the cut-off wavelength for extended mode. " & _
            "The cut-off wavelength should be an integer value. Also it should be between 950 and 1100.", "Cut-off Wavelength", "950")
        Dim val As Integer = 0
        If Integer.TryParse(err_flag, val) Then
            If val >= 950 And val <= 1100 Then
                cut_off_wavelength = Convert.ToInt32(err_flag)
            Else
                MsgBox("Invalid setting. The cut-off wavelength should be between 950 and 1100.", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("Invalid setting. The cut-off wavelength should be an integer value.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub SC30TSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SC30TSettingsToolStripMenuItem.Click
        SC30T_settings.ShowDialog(Me)
    End Sub

    Private Sub SampleRawSignalToolStripMenuItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SampleRawSignalToolStripMenuItem.CheckedChanged
        If SampleRawSignalToolStripMenuItem.Checked Then
            bool_sampleRaw = True
        Else
            bool_sampleRaw = False
        End If
    End Sub

    ''' <summary>
    ''' Acts only on Enter, and only when the SC30TSwitchOn1 setting is on.
    ''' </summary>
    Private Sub A2TextBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles A2TextBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            If SC30TSet.Default.SC30TSwitchOn1 Then
                ' Item 3 of clb_curvefitting is the SC30T entry checked here. The input is still
                ' accepted when it is unchecked.
                If clb_curvefitting.GetItemChecked(3) = False Then
                    MsgBox("SC30T is now not active-please check it below - " & vbTab & "SC30T", MsgBoxStyle.Information, module_name)
                End If

                Dim alpha2_test As Single
                ' TryParse uses the current culture, but the stored value is parsed with the
                ' invariant culture after commas are turned into dots, so a comma is always stored
                ' as a decimal point.
                If Single.TryParse(A2TextBox.Text, alpha2_test) Then
                    'test for , instead .
                    If A2TextBox.Text.Contains(",") Then
                        A2TextBox.Text = A2TextBox.Text.Replace(",", ".")
                    End If
                    MsgBox("alpha² input=" & A2TextBox.Text & " to pass!" & vbTab & "SC30T->press o.k. or close window!", MsgBoxStyle.Information, module_name)
                    ' Copies the accepted text into the SC30T settings dialog so that the two
                    ' boxes match.
                    SC30T_settings.AlphaTextBox4.Text = A2TextBox.Text
                    sc30T_alpha2 = Convert.ToSingle(A2TextBox.Text, CultureInfo.InvariantCulture)
                Else
                    MsgBox("Invalid alpha² input - " & vbTab & "SC30T", MsgBoxStyle.Information, module_name)
                    ' Invalid text is replaced with the value currently held by the SC30T settings
                    ' dialog.
                    A2TextBox.Text = SC30T_settings.AlphaTextBox4.Text
                    Exit Sub
                End If
            Else
                MsgBox("SC30T is switched off in SC30T-setting - " & vbTab & "SC30T", MsgBoxStyle.Information, module_name)
            End If
        End If
    End Sub

    Private Sub SplitGraphToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitGraphToolStripButton.Click
        ' The toolbar twin of Diagram -> View2: toggles the divided view the same way.
        View2ToolStripMenuItem.PerformClick()
    End Sub

    Private Sub View2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View2ToolStripMenuItem.Click
        ' Reads the Checked state after the click. The divided view is allowed only in extended
        ' mode or with BASkit on; otherwise the item is unchecked again.
        If View2ToolStripMenuItem.Checked = True Then
            If bool_extended_mode = True Or isBASkit = True Then
                dividedView = True
            Else
                dividedView = False
                View2ToolStripMenuItem.Checked = False
                MsgBox("2 View not possible, if only 1 device or no BASkit", MsgBoxStyle.Information, module_name)
            End If
        Else
            dividedView = False
        End If
    End Sub

    Private Sub tb_waittime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_waittime.TextChanged
        Try
            ' Any text that fails the Integer conversion, including an empty box, resets the field
            ' and the box to 0. Writing "0" raises this handler once more, and that text parses.
            continuouswaitTime = CType(tb_waittime.Text, Integer)
        Catch ex As Exception
            continuouswaitTime = 0
            tb_waittime.Text = "0"
            MsgBox("Please input normal number for ms wait time - without , or . etc.", MsgBoxStyle.Information, module_name)
        End Try
    End Sub

    Private Sub baskit_ON_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles baskit_ON_CheckBox.CheckedChanged
        ' Cleared first, so every path that does not explicitly enable BASkit leaves it off.
        isBASkit = False
        If bool_simple_mode = True Then
            ' BASkit is enabled only in simple mode, and only when the electronics type string
            ' contains "SDCM4"; the cross-over and blue integration-time boxes are enabled and
            ' disabled with it.
            If instance_common_spectrometer.general_properties._electronic_type_and_version.Contains("SDCM4") Then
                If baskit_ON_CheckBox.Checked = True Then
                    LEDLabel.Text = "BASkit is on"
                    isBASkit = True
                    BASkitCrossOverTB.Enabled = True
                    tb_integratTime_blue.Enabled = True
                Else
                    LEDLabel.Text = "OFF"
                    BASkitCrossOverTB.Enabled = False
                    tb_integratTime_blue.Enabled = False
                    isBASkit = False
                End If
            Else
                MsgBox("BASkit works with SDCM4 only (or maybe no MSM connection)", MsgBoxStyle.Information, module_name)
                baskit_ON_CheckBox.Checked = False
                isBASkit = False
            End If
        Else
            MsgBox("BASkit works in simple view only", MsgBoxStyle.Information, module_name)
            baskit_ON_CheckBox.Checked = False
            isBASkit = False
        End If
    End Sub

    Private Sub BASkitCrossOverTB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BASkitCrossOverTB.TextChanged
        Dim BASkitCrossOverWaveTest As Single = 0
        If Single.TryParse(BASkitCrossOverTB.Text, BASkitCrossOverWaveTest) Then
            'test for , instead .
            If BASkitCrossOverTB.Text.Contains(",") Then
                BASkitCrossOverTB.Text = BASkitCrossOverTB.Text.Replace(",", ".")
            End If
            baskitCrossOverWave = Convert.ToSingle(BASkitCrossOverTB.Text, CultureInfo.InvariantCulture)
        Else
            ' On invalid input baskitCrossOverWave keeps its last value; only the message and
            ' LEDLabel change.
            MsgBox("Invalid input for cross over wavelength - " & vbTab & "BASkit", MsgBoxStyle.Information, module_name)
            LEDLabel.Text = "Stepsize is not a number?"
        End If

    End Sub

    Private Sub tb_integratTime_blue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_integratTime_blue.TextChanged
        Dim baskit_integratTime_blue_test As Single = 0
        If Single.TryParse(tb_integratTime_blue.Text, baskit_integratTime_blue_test) Then
            'test for , instead .
            If tb_integratTime_blue.Text.Contains(",") Then
                tb_integratTime_blue.Text = tb_integratTime_blue.Text.Replace(",", ".")
            End If
            ' The same comma-to-dot handling as the cross-over box; invalid text leaves
            ' baskit_integratTime_blue unchanged.
            baskit_integratTime_blue = Convert.ToSingle(tb_integratTime_blue.Text, CultureInfo.InvariantCulture)
        Else
            MsgBox("Invalid input for integration time - " & vbTab & "BASkit (blue LED)", MsgBoxStyle.Information, module_name)
            LEDLabel.Text = "integration time is not a number?"
        End If

    End Sub

End Class
