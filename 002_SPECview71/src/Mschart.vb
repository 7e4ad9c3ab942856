' Prepares and fills the Windows Forms chart GUI.Chart1 for spectrometer measurements. Each
' mschart_format_for_* function sets the axis titles and label formats. Some of them also reset
' and then raise a per-type counter. Each one builds one name, or two in divided view, into the
' shared newseries array and creates and styles each series through
' Mschart_operations_before_plotting. Mschart_plot_data and Mschart_plot_data2 only fill series
' that already exist in the chart, so a format call that adds the series has to come first. The
' plot routines then replace non-finite values, set axis ranges and intervals, and copy the data
' into the data logger grid. newseries, max_point and min_point are module-level state that each
' call overwrites; the remaining routines set the X range, remove series and read chart values
' under the mouse.
Option Explicit On

Module Mschart

    ''' <summary>
    ''' Holds the highest and lowest points found by the last automatic Y-range step in
    ''' Mschart_axis_interval_normal or Mschart_axis_interval_normal2; each of those calls
    ''' overwrites them.
    ''' </summary>
    Dim max_point As DataVisualization.Charting.DataPoint
    Dim min_point As DataVisualization.Charting.DataPoint

    ''' <summary>
    ''' Two slots for the current series names: slot 0 always, slot 1 only in divided view. In
    ''' single view, slot 1 keeps whatever name an earlier divided-view call left there. The format
    ''' functions return this same array object, not a copy.
    ''' </summary>
    Dim newseries() As String = {"", ""}

    ''' <summary>
    ''' Keeps the most recent hit-test result taken by MSchart_value_at_mouse.
    ''' </summary>
    Private hit_result As DataVisualization.Charting.HitTestResult

    ''' <summary>
    ''' sets initially the range for the chartXaxis
    ''' </summary>
    ''' <param name="spectrometer_instance"></param>
    ''' <remarks></remarks>
    Public Sub set_chart_range(ByVal spectrometer_instance As spectrometer_communication)
        ' In pixel mode the axis runs from 0 to the pixel count itself, while
        ' Mschart_set_x_axis_min_max uses the count minus one. If neither axis flag is set, the
        ' axis is left unchanged.
        If GUI.bool_x_axis_in_pixel Then
            GUI.Chart1.ChartAreas(0).AxisX.Minimum = 0
            GUI.Chart1.ChartAreas(0).AxisX.Maximum = spectrometer_instance.general_properties._pixel_per_line
        ElseIf GUI.bool_x_axis_in_wavelength Then
            GUI.Chart1.ChartAreas(0).AxisX.Minimum = spectrometer_instance.format_converted_comment_line_properties.minimum_wavlength
            GUI.Chart1.ChartAreas(0).AxisX.Maximum = spectrometer_instance.format_converted_comment_line_properties.maxmum_wavlength
        End If
    End Sub

    ''' <summary>
    ''' sets initially the range for the chartXaxis
    ''' </summary>
    ''' <param name="uv_spectrometer_instance"></param>
    ''' <param name="nir_spectrometer_instance"></param>
    ''' <remarks></remarks>
    Public Sub set_chart_range(ByVal uv_spectrometer_instance As spectrometer_communication, nir_spectrometer_instance As spectrometer_communication)

        ' For two instruments the pixel axis spans both counts added together, e.g. 1024 + 512
        ' gives 0..1536. The wavelength axis runs from the first instrument's lowest wavelength to
        ' the second instrument's highest.
        If GUI.bool_x_axis_in_pixel Then
            GUI.Chart1.ChartAreas(0).AxisX.Minimum = 0
            GUI.Chart1.ChartAreas(0).AxisX.Maximum = uv_spectrometer_instance.general_properties._pixel_per_line + nir_spectrometer_instance.general_properties._pixel_per_line
        ElseIf GUI.bool_x_axis_in_wavelength Then
            GUI.Chart1.ChartAreas(0).AxisX.Minimum = uv_spectrometer_instance.format_converted_comment_line_properties.minimum_wavlength
            GUI.Chart1.ChartAreas(0).AxisX.Maximum = nir_spectrometer_instance.format_converted_comment_line_properties.maxmum_wavlength
        End If

    End Sub

    ''' <summary>
    ''' formats the Mschart for the dark measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function mschart_format_for_dark_measurement()

        ' The X axis is set first and then the dark-specific Y title and format; both are skipped
        ' when the matching auto flags in graph_default_settings are off.
        Mschart_X_axis_title_and_label()
        Mschart_Y_axis_title_and_label_dark()

        ' The reset comes before the increment, so the number appended below already reflects a
        ' cleared state.
        If graph_default_settings.bool_clear_always Then
            GUI.reset_measurement_counters()
        End If

        ' The counter gives each run its own series name, e.g. the third dark run becomes "Dark
        ' 3". A repeated name would refill the existing series instead of adding a new one.
        graph_default_settings.count_of_dark_measurement_performed += 1

        ' Divided view makes two series: blue and white VIS channels for a BAS kit, otherwise VIS
        ' and NIR. Each name is stored in newseries before it is passed on, because
        ' Mschart_operations_before_plotting compares against newseries(0) to decide whether to
        ' clear the chart.
        If GUI.dividedView Then
            If GUI.isBASkit Then
                newseries(0) = "VIS blue Dark " + graph_default_settings.count_of_dark_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(0))

                newseries(1) = "VIS white Dark " + graph_default_settings.count_of_dark_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(1))

            Else
                newseries(0) = "VIS Dark " + graph_default_settings.count_of_dark_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(0))

                newseries(1) = "NIR Dark " + graph_default_settings.count_of_dark_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(1))
            End If

        Else
            newseries(0) = "Dark " + graph_default_settings.count_of_dark_measurement_performed.ToString
            Mschart_operations_before_plotting(newseries(0))
        End If

        ' Without an As clause the function returns Object, here the module's own newseries array.
        Return newseries

    End Function

    ''' <summary>
    ''' sets the Y-axis Title and Label for the dark measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_dark()

        ' Auto flags guard both settings, so a title or format the user set by hand stays in place
        ' when auto mode is off.
        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Digital counts [cts]"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f1"
        End If

    End Sub

    ''' <summary>
    ''' formats the Mschart for the reference measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function mschart_format_for_reference_measurement()
        ' Stays empty unless the SC30T tool is active, so names differ only by this optional
        ' infix.
        Dim alpha2fraction As String = ""


        Mschart_X_axis_title_and_label()
        Mschart_Y_axis_title_and_label_reference()

        If graph_default_settings.bool_clear_always Then
            GUI.reset_measurement_counters()
        End If

        graph_default_settings.count_of_reference_measurement_performed += 1

        ' Example: with sc30T_alpha2 = 0.5 and a second reference run in single view, the name
        ' becomes "Reference SC30T 0.5 2".
        If GUI.status_of_data_processing_tools.bool_SC30T Then
            Dim alpha2fraction_str As String = GUI.sc30T_alpha2.ToString
            alpha2fraction = "SC30T " + alpha2fraction_str + " "
        End If

        ' Same naming scheme as the dark measurement, with the optional SC30T infix between the
        ' label and the counter.
        If GUI.dividedView Then
            If GUI.isBASkit Then
                newseries(0) = "VIS blue Reference " + alpha2fraction + graph_default_settings.count_of_reference_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(0))

                newseries(1) = "VIS white Reference " + alpha2fraction + graph_default_settings.count_of_reference_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(1))

            Else
                newseries(0) = "VIS Reference " + alpha2fraction + graph_default_settings.count_of_reference_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(0))

                newseries(1) = "NIR Reference " + alpha2fraction + graph_default_settings.count_of_reference_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(1))
            End If

        Else
            newseries(0) = "Reference " + alpha2fraction + graph_default_settings.count_of_reference_measurement_performed.ToString
            Mschart_operations_before_plotting(newseries(0))
        End If

        Return newseries

    End Function

    ''' <summary>
    ''' sets the Y-axis Title and Label for the reference measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_reference()

        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Digital counts [cts]"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f1"
        End If

    End Sub

    ''' <summary>
    ''' formats the Mschart for the irradiance measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function mschart_format_for_irradiance_measurement()
        ' alpha2fraction works as in the reference case; it stays empty unless SC30T is active.
        Dim alpha2fraction As String = ""
        Mschart_X_axis_title_and_label()
        Mschart_Y_axis_title_and_label_irradiance()

        If graph_default_settings.bool_clear_always Then
            GUI.reset_measurement_counters()
        End If

        graph_default_settings.count_of_irradiance_measurement_performed += 1

        If GUI.status_of_data_processing_tools.bool_SC30T Then
            Dim alpha2fraction_str As String = GUI.sc30T_alpha2.ToString
            alpha2fraction = "SC30T " + alpha2fraction_str + " "
        End If

        ' Irradiance has no BAS-kit branch; divided view always yields a VIS and a NIR series.
        If GUI.dividedView Then
            newseries(0) = "VIS Irradiance " + alpha2fraction + graph_default_settings.count_of_irradiance_measurement_performed.ToString
            Mschart_operations_before_plotting(newseries(0))

            newseries(1) = "NIR Irradiance " + alpha2fraction + graph_default_settings.count_of_irradiance_measurement_performed.ToString
            Mschart_operations_before_plotting(newseries(1))
        Else
            newseries(0) = "Irradiance " + alpha2fraction + graph_default_settings.count_of_irradiance_measurement_performed.ToString
            Mschart_operations_before_plotting(newseries(0))
        End If

        Return newseries

    End Function

    ''' <summary>
    ''' sets the Y-axis Title and Label for the irradiance measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_irradiance()

        If graph_default_settings.bool_auto_y_axis_title Then
            ' Irradiance values get two decimals on the Y labels, while the count-based
            ' measurements use one.
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Irradiance [mW/(m²nm)]"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f2"
        End If

    End Sub

    ''' <summary>
    ''' formats the Mschart for the sample measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function mschart_format_for_sample_measurement()
        Dim alpha2fraction As String = ""
        Mschart_X_axis_title_and_label()

        ' The Y label follows the selected sample mode, checked in order raw, transmission,
        ' absorbance. If no mode flag is set, it falls back to transmission.
        If GUI.bool_sampleRaw Then
            Mschart_Y_axis_title_and_label_sample_raw()
        ElseIf GUI.bool_transmission Then
            Mschart_Y_axis_title_and_label_sample_transmission()
        ElseIf GUI.bool_absorbance Then
            Mschart_Y_axis_title_and_label_sample_absorbance()
        Else                   'per default this option will be chosen
            Mschart_Y_axis_title_and_label_sample_transmission()
        End If

        If graph_default_settings.bool_clear_always Then
            GUI.reset_measurement_counters()
        End If

        ' Raised after the optional reset, like the other counters, so the name carries the new
        ' count.
        graph_default_settings.count_of_sample_measurement_performed = graph_default_settings.count_of_sample_measurement_performed + 1

        If GUI.status_of_data_processing_tools.bool_SC30T Then
            Dim alpha2fraction_str As String = GUI.sc30T_alpha2.ToString
            alpha2fraction = "SC30T " + alpha2fraction_str + " "
        End If

        If GUI.dividedView Then

            If GUI.isBASkit Then
                newseries(0) = "VIS blue Sample " + alpha2fraction + graph_default_settings.count_of_sample_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(0))

                newseries(1) = "VIS white Sample " + alpha2fraction + graph_default_settings.count_of_sample_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(1))

            Else
                newseries(0) = "VIS Sample " + alpha2fraction + graph_default_settings.count_of_sample_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(0))

                newseries(1) = "NIR Sample " + alpha2fraction + graph_default_settings.count_of_sample_measurement_performed.ToString
                Mschart_operations_before_plotting(newseries(1))

            End If

        Else
            newseries(0) = "Sample " + alpha2fraction + graph_default_settings.count_of_sample_measurement_performed.ToString
            Mschart_operations_before_plotting(newseries(0))

        End If
        ' After the sample series are set up, the transmission track bar is disabled.
        GUI.tbar_transmission.Enabled = False
        Return newseries
    End Function

    ''' <summary>
    ''' sets the Y-axis Title and Label for the sample measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_sample_raw()

        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Digital counts [cts]"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f1"
        End If

    End Sub

    ''' <summary>
    ''' sets the Y-axis Title and Label for the sample measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_sample_transmission()

        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Transmission [%]"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f2"
        End If

    End Sub
    ''' <summary>
    ''' sets the Y-axis Title and Label for the sample measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_sample_absorbance()

        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Absorbance [AU]"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f2"
        End If

    End Sub


    ''' <summary>
    ''' formats the Mschart for the Noise measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function mschart_format_for_Noise_measurement(ByVal snr_or_sd As Boolean)

        ' Noise names carry no counter, so repeated noise runs with the same flag reuse and refill
        ' the same series.
        Dim tmp As String = ""

        Mschart_X_axis_title_and_label()
        Mschart_Y_axis_title_and_label_Noise()

        If graph_default_settings.bool_clear_always Then
            GUI.reset_measurement_counters()
        End If

        ' This raises the dark-measurement counter, not a separate noise counter, so the next dark
        ' series number also moves on.
        graph_default_settings.count_of_dark_measurement_performed += 1

        ' False selects standard deviation ("SD") and True selects signal-to-noise ("SNR"). Both
        ' strings are also what the colour lookup in Mschart_operations_before_plotting matches.
        If snr_or_sd = False Then 'sd
            tmp = "SD"
        Else
            tmp = "SNR"
        End If

        If GUI.dividedView Then
            If GUI.isBASkit Then

                ' BAS-kit names for the noise series.
                newseries(0) = "VIS blue" + tmp
                Mschart_operations_before_plotting(newseries(0))

                newseries(1) = "VIS white " + tmp
                Mschart_operations_before_plotting(newseries(1))

            Else
                newseries(0) = "VIS " + tmp
                Mschart_operations_before_plotting(newseries(0))

                newseries(1) = "NIR " + tmp
                Mschart_operations_before_plotting(newseries(1))

            End If

        Else
            newseries(0) = tmp
            Mschart_operations_before_plotting(newseries(0))

        End If

        Return newseries

    End Function

    ''' <summary>
    ''' sets the Y-axis Title and Label for the Noise measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_Noise()

        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Digital counts [cts]"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f1"
        End If

    End Sub

    ''' <summary>
    ''' formats the Mschart for the gauss measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function mschart_format_for_gauss_measurement()

        ' Gauss neither resets nor raises a counter. The names are fixed apart from the NIR one,
        ' which carries the current dark counter value.
        Mschart_X_axis_title_and_label()
        Mschart_Y_axis_title_and_label_gauss()

        If GUI.dividedView Then
            newseries(0) = "VIS Gauss"
            Mschart_operations_before_plotting(newseries(0))

            newseries(1) = "NIR Gauss" + graph_default_settings.count_of_dark_measurement_performed.ToString
            Mschart_operations_before_plotting(newseries(1))

        Else
            newseries(0) = "Gauss"
            Mschart_operations_before_plotting(newseries(0))

        End If

        Return newseries

    End Function

    ''' <summary>
    ''' sets the Y-axis Title and Label for the gauss measurement
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_gauss()

        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Y-values"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f2"
        End If

    End Sub

    ''' <summary>
    ''' formats the Mschart for the differentiation
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function mschart_format_for_differentiation_measurement(ByVal tmp As String)

        ' The caller supplies the label in tmp; divided view prefixes it with "VIS " and "NIR ".
        ' The colour lookup then depends on whatever keywords that label contains.
        Mschart_X_axis_title_and_label()
        Mschart_Y_axis_title_and_label_differentiation()

        If GUI.dividedView Then

            newseries(0) = "VIS " + tmp
            Mschart_operations_before_plotting(newseries(0))

            newseries(1) = "NIR " + tmp
            Mschart_operations_before_plotting(newseries(1))

        Else
            newseries(0) = tmp
            Mschart_operations_before_plotting(newseries(0))

        End If

        Return newseries

    End Function

    ''' <summary>
    ''' sets the Y-axis Title and Label for the differentiation
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_differentiation()

        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Y-values"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f2"
        End If

    End Sub

    ''' <summary>
    ''' formats the Mschart for the GDC calculation
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function mschart_format_for_GDC_measurement()

        ' GDC uses fixed names with no counter, so each run refills the same series.
        Mschart_X_axis_title_and_label()
        Mschart_Y_axis_title_and_label_GDC()

        If GUI.dividedView Then
            newseries(0) = "VIS GDC"
            Mschart_operations_before_plotting(newseries(0))

            newseries(1) = "NIR GDC"
            Mschart_operations_before_plotting(newseries(1))

        Else
            newseries(0) = "GDC"
            Mschart_operations_before_plotting(newseries(0))

        End If

        Return newseries

    End Function

    ''' <summary>
    ''' sets the Y-axis Title and Label for the GDC calculation
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_Y_axis_title_and_label_GDC()

        If graph_default_settings.bool_auto_y_axis_title Then
            GUI.Chart1.ChartAreas(0).AxisY.Title = "Y-values"
        End If

        If graph_default_settings.bool_auto_y_axis_numbering_format Then
            GUI.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "f2"
        End If

    End Sub

    ''' <summary>
    ''' sets the X-axis Title and Label
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_X_axis_title_and_label()

        ' Both views apply the same settings. Wavelength mode gets "Wavelength [nm]" with two
        ' decimals; any other mode gets "Pixel number" with no decimals.
        If GUI.dividedView = False Then
            If graph_default_settings.bool_auto_x_axis_title = True Then
                If GUI.bool_x_axis_in_wavelength Then
                    GUI.Chart1.ChartAreas(0).AxisX.Title = "Wavelength [nm]"

                Else
                    GUI.Chart1.ChartAreas(0).AxisX.Title = "Pixel number"

                End If
            End If

            If graph_default_settings.bool_auto_x_axis_numbering_format = True Then
                If GUI.bool_x_axis_in_wavelength Then
                    GUI.Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "f2"

                Else
                    GUI.Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "f0"

                End If
            End If

        Else
            If graph_default_settings.bool_auto_x_axis_title = True Then
                If GUI.bool_x_axis_in_wavelength Then
                    GUI.Chart1.ChartAreas(0).AxisX.Title = "Wavelength [nm]"

                Else
                    GUI.Chart1.ChartAreas(0).AxisX.Title = "Pixel number"

                End If
            End If

            If graph_default_settings.bool_auto_x_axis_numbering_format = True Then
                If GUI.bool_x_axis_in_wavelength Then
                    GUI.Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "f2"

                Else
                    GUI.Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "f0"

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' adds series and sets properties for newly added series
    ''' </summary>
    ''' <param name="newseries"></param>
    ''' <remarks></remarks>
    Private Sub Mschart_operations_before_plotting(ByVal newseries As String)

        ' In divided view only the first series name, which contains "VIS", triggers the clear.
        ' The second series added right after is therefore kept alongside it.
        If GUI.cb_clear_graph.SelectedItem = "Always" Then

            If GUI.dividedView Then
                If newseries.Contains("VIS") AndAlso newseries = Mschart.newseries(0) Then
                    GUI.Chart1.Series.Clear()
                End If
            Else
                ' In single view, clear mode "Always" removes every series before the new one is
                ' added.
                GUI.Chart1.Series.Clear()
            End If

        End If

        ' FindByName gives no series when the name is absent, so Contains is False and the series
        ' is added. A name already present is reused as it is.
        If GUI.Chart1.Series.Contains(GUI.Chart1.Series.FindByName(newseries)) = False Then
            GUI.Chart1.Series.Add(newseries)
        End If

        ' Auto colour draws a new random RGB colour on every call, so a reused series changes
        ' colour too. Otherwise the name is checked against keywords in order and the first match
        ' wins. For example, "VIS Dark 2" gets the dark colour, and a name matching none keeps the
        ' chart's default colour.
        If graph_default_settings.bool_auto_color = True Then
            GUI.Chart1.Series(newseries).Color = Color.FromArgb(graph_default_settings.rand.Next(0, 256), graph_default_settings.rand.Next(0, 256), graph_default_settings.rand.Next(0, 256))

        ElseIf newseries.Contains("Dark") Then
            GUI.Chart1.Series(newseries).Color = graph_default_settings.dark_spectrum_color

        ElseIf newseries.Contains("Reference") Then
            GUI.Chart1.Series(newseries).Color = graph_default_settings.reference_spectrum_color

        ElseIf newseries.Contains("Sample") Then
            GUI.Chart1.Series(newseries).Color = graph_default_settings.sample_spectrum_color

        ElseIf newseries.Contains("Irradiance") Then
            GUI.Chart1.Series(newseries).Color = graph_default_settings.irradinace_spectrum_color

        ElseIf newseries.Contains("SNR") Or newseries.Contains("SD") Then
            GUI.Chart1.Series(newseries).Color = graph_default_settings.noise_spectrum_color

        ElseIf newseries.Contains("Gauss") Then
            GUI.Chart1.Series(newseries).Color = graph_default_settings.gauss_spectrum_color


        ElseIf newseries.Contains("GDC") Then
            GUI.Chart1.Series(newseries).Color = graph_default_settings.GDC_spectrum_color
        End If

        ' The chart fills these keywords for each point when hovered: series name, X value, and Y
        ' in general numeric format.
        GUI.Chart1.Series(newseries).ToolTip = "SERIES = #SERIESNAME \n X = #VALX \nY = #VALY{G}"

        ' With auto peak on, the series is drawn as an ordinary Line; otherwise it uses the
        ' FastLine type.
        If GUI.bool_auto_peak = True Then
            GUI.Chart1.Series(newseries).ChartType = DataVisualization.Charting.SeriesChartType.Line

        Else
            GUI.Chart1.Series(newseries).ChartType = DataVisualization.Charting.SeriesChartType.FastLine

        End If

    End Sub

    ''' <summary>
    ''' plots the incoming data series
    ''' </summary>
    ''' <param name="x_value">The x- value.</param>
    ''' <param name="y_value">The y- value.</param>
    ''' <param name="series_name">Name of the series.</param>
    ''' <remarks></remarks>
    Friend Sub Mschart_plot_data(ByRef x_value As Double(), ByRef y_value As Double(), ByRef series_name As String, ByVal wave_max As Double, ByVal wave_min As Double, ByVal pix_max As Integer, ByVal pix_min As Integer)

        ' Set when at least one non-finite value could not be averaged and was plotted as 0; it
        ' only decides whether the message box appears.
        Dim inf_or_nan_cont As Boolean = False
        'NaN approximation experimental

        Dim tmp_peaks() As Double = {}

        ' Points are written only when the series already exists, which is why a format call must
        ' add it first. Old points are cleared so the series holds just this data.
        If GUI.Chart1.Series.Contains(GUI.Chart1.Series.FindByName(series_name)) Then
            GUI.Chart1.Series(series_name).Points.Clear()

            ' The loop runs over y_value, so x_value must be at least as long as y_value.
            For i = 0 To y_value.Length - 1
                ' A NaN or infinite value is replaced by the mean of its raw neighbours, e.g. {2,
                ' NaN, 4} plots 3 in the middle.
                If (Double.IsInfinity(y_value(i)) Or Double.IsNaN(y_value(i))) Then
                    ' First and last points have only one neighbour, so they become 0. A neighbour
                    ' sum that is itself non-finite also gives 0. Neighbours are read from the raw
                    ' input, not from earlier replacements: {1, NaN, NaN, 5} plots 1, 0, 0, 5.
                    If i > 0 And i < y_value.Length - 1 Then
                        If Double.IsInfinity(y_value(i - 1) + y_value(i + 1)) Or Double.IsNaN(y_value(i - 1) + y_value(i + 1)) Then
                            GUI.Chart1.Series(series_name).Points.AddXY(x_value(i), 0)
                            inf_or_nan_cont = True
                        Else
                            GUI.Chart1.Series(series_name).Points.AddXY(x_value(i), (y_value(i - 1) + y_value(i + 1)) * 0.5)
                        End If
                    Else
                        GUI.Chart1.Series(series_name).Points.AddXY(x_value(i), 0)
                        inf_or_nan_cont = True
                    End If
                Else
                    GUI.Chart1.Series(series_name).Points.AddXY(x_value(i), y_value(i))
                End If
            Next
        End If

        ' Both branches set the axes the same way; the only difference is the message telling the
        ' user that values were replaced.
        If inf_or_nan_cont = False Then
            Mschart_axis_interval_normal(series_name, wave_max, wave_min, pix_max, pix_min)
        Else
            MsgBox("Some value(s) are infinity or not a number in Chart: set to middle or set to 0 (points without neighbourhood)", MsgBoxStyle.Information, "SPECview 7")
            Mschart_axis_interval_normal(series_name, wave_max, wave_min, pix_max, pix_min)
        End If

        ' The logger receives the raw arrays, so replaced points still show their original NaN or
        ' infinity and are coloured red there. False appends to the grid without clearing it.
        MSchart_data_logger(x_value, y_value, False)

        ' Copies the plotted Y values, including the replacements, and clamps negatives to 0
        ' before peak detection. An empty series gives ReDim(-1), an empty array.
        ReDim tmp_peaks(GUI.Chart1.Series(series_name).Points.Count - 1)

        For i = 0 To GUI.Chart1.Series(series_name).Points.Count - 1

            If GUI.Chart1.Series(series_name).Points(i).YValues(0) < 0 Then
                tmp_peaks(i) = 0
            Else
                tmp_peaks(i) = GUI.Chart1.Series(series_name).Points(i).YValues(0)
            End If
        Next

        ' Peak detection runs only in auto peak mode and never on a series whose name contains
        ' "Dark".
        If GUI.bool_auto_peak And Not series_name.Contains("Dark") Then
            GUI.detect_peaks(tmp_peaks)

        End If

    End Sub

    ''' <summary>
    ''' plots the incoming data: for divided view
    ''' </summary>
    ''' <param name="x_vis_value"></param>
    ''' <param name="y_vis_value"></param>
    ''' <param name="series_name"></param>
    ''' <remarks></remarks>
    Friend Sub Mschart_plot_data2(ByRef x_vis_value As Double(), ByRef y_vis_value As Double(),
                                 ByRef x_nir_value As Double(), ByRef y_nir_value As Double(),
                                 ByRef series_name() As String, ByVal addString As String,
                                 ByVal wave_max As Double, ByVal wave_min As Double,
                                 ByVal pix_max As Integer, ByVal pix_min As Integer)

        'NaN approximation experimental

        Dim inf_or_nan_cont As Boolean = False

        ' Divided-view version: each series name is the base name plus addString. The same
        ' replacement rules as in Mschart_plot_data apply to VIS and NIR separately.
        If GUI.Chart1.Series.Contains(GUI.Chart1.Series.FindByName(series_name(0) + addString)) Then
            GUI.Chart1.Series(series_name(0) + addString).Points.Clear()
            For i = 0 To y_vis_value.Length - 1
                If (Double.IsInfinity(y_vis_value(i)) Or Double.IsNaN(y_vis_value(i))) Then
                    If i > 0 And i < y_vis_value.Length - 1 Then
                        If Double.IsInfinity(y_vis_value(i - 1) + y_vis_value(i + 1)) Or Double.IsNaN(y_vis_value(i - 1) + y_vis_value(i + 1)) Then
                            GUI.Chart1.Series(series_name(0) + addString).Points.AddXY(x_vis_value(i), 0)
                            inf_or_nan_cont = True
                        Else
                            GUI.Chart1.Series(series_name(0) + addString).Points.AddXY(x_vis_value(i), (y_vis_value(i - 1) + y_vis_value(i + 1)) * 0.5)
                        End If
                    Else
                        GUI.Chart1.Series(series_name(0) + addString).Points.AddXY(x_vis_value(i), 0)
                        inf_or_nan_cont = True
                    End If
                Else
                    GUI.Chart1.Series(series_name(0) + addString).Points.AddXY(x_vis_value(i), y_vis_value(i))
                End If
            Next
        End If

        ' The NIR series is filled the same way. Its replacements set the same flag, so one
        ' message covers both series.
        If GUI.Chart1.Series.Contains(GUI.Chart1.Series.FindByName(series_name(1) + addString)) Then
            GUI.Chart1.Series(series_name(1) + addString).Points.Clear()
            For i = 0 To y_nir_value.Length - 1
                If (Double.IsInfinity(y_nir_value(i)) Or Double.IsNaN(y_nir_value(i))) Then
                    If i > 0 And i < y_nir_value.Length - 1 Then
                        If Double.IsInfinity(y_nir_value(i - 1) + y_nir_value(i + 1)) Or Double.IsNaN(y_nir_value(i - 1) + y_nir_value(i + 1)) Then
                            GUI.Chart1.Series(series_name(1) + addString).Points.AddXY(x_nir_value(i), 0)
                            inf_or_nan_cont = True
                        Else
                            GUI.Chart1.Series(series_name(1) + addString).Points.AddXY(x_nir_value(i), (y_nir_value(i - 1) + y_nir_value(i + 1)) * 0.5)
                        End If
                    Else
                        GUI.Chart1.Series(series_name(1) + addString).Points.AddXY(x_nir_value(i), 0)
                        inf_or_nan_cont = True
                    End If
                Else
                    GUI.Chart1.Series(series_name(1) + addString).Points.AddXY(x_nir_value(i), y_nir_value(i))
                End If
            Next
        End If

        If inf_or_nan_cont = False Then
            ' Axis ranges are computed over both series together in Mschart_axis_interval_normal2.
            Mschart_axis_interval_normal2(series_name, addString, wave_max, wave_min, pix_max, pix_min)
        Else
            MsgBox("Some value(s) are infinity or not a number: set to middle or set to 0 (points without neighbourhood)", MsgBoxStyle.Information, "SPECview 7")
            Mschart_axis_interval_normal2(series_name, addString, wave_max, wave_min, pix_max, pix_min)
        End If

        ' VIS data clears the logger grid first and NIR rows are appended after it, so the grid
        ' lists VIS rows followed by NIR rows. No peak detection runs in divided view.
        MSchart_data_logger(x_vis_value, y_vis_value, True)
        MSchart_data_logger(x_nir_value, y_nir_value, False)

    End Sub

    ''' <summary>
    ''' sets the normalintervall
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_axis_interval_normal(ByRef series_name As String, ByVal wave_max As Double, ByVal wave_min As Double, ByVal pix_max As Integer, ByVal pix_min As Integer)

        ' With auto X range, the axis takes the bounds passed by the caller, wavelength or pixel
        ' depending on the axis mode.
        If graph_default_settings.bool_auto_x_axis_range = True Then
            If GUI.bool_x_axis_in_wavelength Then
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = wave_max
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = wave_min

            Else
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = pix_max
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = pix_min
            End If
        End If

        If graph_default_settings.bool_auto_y_axis_range = True Then

            ' Finds the points with the largest and smallest first Y value. Non-finite inputs were
            ' already replaced when plotting, so these limits are finite.
            max_point = GUI.Chart1.Series(series_name).Points.FindMaxByValue
            min_point = GUI.Chart1.Series(series_name).Points.FindMinByValue

            GUI.Chart1.ChartAreas(0).AxisY.Maximum = max_point.YValues(0)
            GUI.Chart1.ChartAreas(0).AxisY.Minimum = min_point.YValues(0)

        End If

        Dim temp As Double

        If graph_default_settings.bool_auto_x_axis_interval Then
            ' The interval is one tenth of the axis span, rounded. Example: 200..1100 nm gives 90.
            ' Math.Round rounds halves to even, so a span of 5 gives 0.5, which rounds to 0, and 1
            ' is used instead so the interval is never zero.
            temp = Math.Round(Math.Abs(GUI.Chart1.ChartAreas(0).AxisX.Maximum - GUI.Chart1.ChartAreas(0).AxisX.Minimum) / 10)

            If temp = 0 Then
                GUI.Chart1.ChartAreas(0).AxisX.Interval = 1
            Else
                GUI.Chart1.ChartAreas(0).AxisX.Interval = temp
            End If
        End If

        If graph_default_settings.bool_auto_y_axis_interval Then
            ' Same rule for Y: counts from 0 to 65535 give 6553.5, which rounds to the even 6554.
            temp = Math.Round(Math.Abs(GUI.Chart1.ChartAreas(0).AxisY.Maximum - GUI.Chart1.ChartAreas(0).AxisY.Minimum) / 10)

            If temp = 0 Then
                GUI.Chart1.ChartAreas(0).AxisY.Interval = 1
            Else
                GUI.Chart1.ChartAreas(0).AxisY.Interval = temp
            End If

        End If

    End Sub

    ''' <summary>
    ''' sets the normal intervall: for divided view
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_axis_interval_normal2(ByRef series_name() As String, ByVal addString As String, ByVal wave_max As Double, ByVal wave_min As Double, ByVal pix_max As Integer, ByVal pix_min As Integer)

        ' X range handling matches the single-series routine.
        If graph_default_settings.bool_auto_x_axis_range = True Then
            If GUI.bool_x_axis_in_wavelength Then
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = wave_max
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = wave_min

            Else
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = pix_max
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = pix_min

            End If
        End If

        If graph_default_settings.bool_auto_y_axis_range = True Then

            ' The Y limits cover both series: the larger of the two maxima and the smaller of the
            ' two minima. Example: VIS max 3000 and NIR max 4200 set the axis maximum to 4200.
            ' max_point and min_point end up holding the winning points.
            max_point = GUI.Chart1.Series(series_name(0) + addString).Points.FindMaxByValue
            min_point = GUI.Chart1.Series(series_name(0) + addString).Points.FindMinByValue

            Dim max_point_2 = GUI.Chart1.Series(series_name(1) + addString).Points.FindMaxByValue
            Dim min_point_2 = GUI.Chart1.Series(series_name(1) + addString).Points.FindMinByValue

            If max_point.YValues(0) < max_point_2.YValues(0) Then
                GUI.Chart1.ChartAreas(0).AxisY.Maximum = max_point_2.YValues(0)
                max_point = max_point_2
            Else
                GUI.Chart1.ChartAreas(0).AxisY.Maximum = max_point.YValues(0)
            End If

            If min_point.YValues(0) > min_point_2.YValues(0) Then
                GUI.Chart1.ChartAreas(0).AxisY.Minimum = min_point_2.YValues(0)
                min_point = min_point_2
            Else
                GUI.Chart1.ChartAreas(0).AxisY.Minimum = min_point.YValues(0)
            End If
        End If

        Dim temp As Double

        ' Intervals use the same one-tenth rule with the fallback to 1 as in
        ' Mschart_axis_interval_normal.
        If graph_default_settings.bool_auto_x_axis_interval Then

            temp = Math.Round(Math.Abs(GUI.Chart1.ChartAreas(0).AxisX.Maximum - GUI.Chart1.ChartAreas(0).AxisX.Minimum) / 10)

            If temp = 0 Then
                GUI.Chart1.ChartAreas(0).AxisX.Interval = 1
            Else
                GUI.Chart1.ChartAreas(0).AxisX.Interval = temp
            End If

        End If

        If graph_default_settings.bool_auto_y_axis_interval Then
            temp = Math.Round(Math.Abs(GUI.Chart1.ChartAreas(0).AxisY.Maximum - GUI.Chart1.ChartAreas(0).AxisY.Minimum) / 10)

            If temp = 0 Then
                GUI.Chart1.ChartAreas(0).AxisY.Interval = 1
            Else
                GUI.Chart1.ChartAreas(0).AxisY.Interval = temp
            End If

        End If

    End Sub

    ''' <summary>
    ''' sets the invalid interval
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_axis_interval_invalid(ByRef series_name As String, ByVal wave_max As Double, ByVal wave_min As Double, ByVal pix_max As Integer, ByVal pix_min As Integer)


        ' X range handling matches the other interval routines.
        If graph_default_settings.bool_auto_x_axis_range = True Then
            If GUI.bool_x_axis_in_wavelength Then
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = wave_max
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = wave_min

            Else
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = pix_max
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = pix_min

            End If
        End If

        If graph_default_settings.bool_auto_y_axis_range = True Then

            ' Copies the plotted Y values into an array and sorts them. Double sorting places NaN
            ' and negative infinity at the front and positive infinity at the end, so the two
            ' scans below skip them from either side.
            Dim sorted_point(-1) As Double
            ReDim sorted_point(GUI.Chart1.Series(series_name).Points.Count - 1)

            For i = 0 To GUI.Chart1.Series(series_name).Points.Count - 1        'reading value from the source yvalue(0)
                sorted_point(i) = GUI.Chart1.Series(series_name).Points(i).YValues(0)
            Next
            Array.Sort(sorted_point)

            ' If every value is NaN or Inf, neither loop finds a value, and the Y limits are left
            ' as they are.
            Dim min_y As Double = GUI.Chart1.ChartAreas(0).AxisY.Minimum
            Dim max_y As Double = GUI.Chart1.ChartAreas(0).AxisY.Maximum
            ' Scans upward for the first finite value. Example: {NaN, -Inf, 1, 5, +Inf} gives
            ' min_y = 1.
            For i = 0 To sorted_point.Length - 1
                If Not (Double.IsInfinity(sorted_point(i)) Or Double.IsNaN(sorted_point(i))) Then
                    min_y = sorted_point(i)
                    Exit For
                End If
            Next                                                                    'writing value to min_y

            ' Scans downward for the last finite value; in the same example max_y = 5.
            For i = sorted_point.Length - 1 To 0 Step -1
                If Not (Double.IsInfinity(sorted_point(i)) Or Double.IsNaN(sorted_point(i))) Then
                    max_y = sorted_point(i)
                    Exit For
                End If
            Next                                                                    'writing value to max_y

            GUI.Chart1.ChartAreas(0).AxisY.Maximum = max_y
            GUI.Chart1.ChartAreas(0).AxisY.Minimum = min_y

        End If

        ' The X interval is one tenth of the current axis span, rounded.
        If graph_default_settings.bool_auto_x_axis_interval Then
            GUI.Chart1.ChartAreas(0).AxisX.Interval = Math.Round(Math.Abs(GUI.Chart1.ChartAreas(0).AxisX.Maximum - GUI.Chart1.ChartAreas(0).AxisX.Minimum) / 10)

        End If

        ' The Y interval uses the same one-tenth rule on the Y limits just set.
        If graph_default_settings.bool_auto_y_axis_interval Then

            GUI.Chart1.ChartAreas(0).AxisY.Interval = Math.Round(Math.Abs(GUI.Chart1.ChartAreas(0).AxisY.Maximum - GUI.Chart1.ChartAreas(0).AxisY.Minimum) / 10)
        End If

    End Sub

    ''' <summary>
    ''' sets the X- axis max and min and interval new
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Mschart_set_x_axis_min_max()
        ' In wavelength mode, simple mode uses the single common instrument. Extended mode spans
        ' from the UV-VIS minimum to the NIR maximum. If neither mode flag is set, the limits stay
        ' as they were.
        If GUI.bool_x_axis_in_wavelength Then

            If GUI.bool_simple_mode Then
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = GUI.instance_common_spectrometer.format_converted_comment_line_properties.minimum_wavlength
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = GUI.instance_common_spectrometer.format_converted_comment_line_properties.maxmum_wavlength
            ElseIf GUI.bool_extended_mode Then
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = GUI.instance_uv_vis_spectrometer.format_converted_comment_line_properties.minimum_wavlength
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = GUI.instance_nir_spectrometer.format_converted_comment_line_properties.maxmum_wavlength

            End If

        ElseIf GUI.bool_x_axis_in_pixel Then
            ' Pixel limits are indices: 0 to count minus one, e.g. 2048 pixels give 0..2047. In
            ' extended mode both instruments' last indices are dropped, e.g. 1024 + 512 - 2 =
            ' 1534.
            If GUI.bool_simple_mode Then
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = 0

                GUI.Chart1.ChartAreas(0).AxisX.Maximum = GUI.instance_common_spectrometer.general_properties._pixel_per_line - 1
            ElseIf GUI.bool_extended_mode Then
                GUI.Chart1.ChartAreas(0).AxisX.Minimum = 0
                GUI.Chart1.ChartAreas(0).AxisX.Maximum = GUI.instance_uv_vis_spectrometer.general_properties._pixel_per_line + _
                                                    GUI.instance_nir_spectrometer.general_properties._pixel_per_line - 2
            End If

        End If

        ' The interval here is not rounded, e.g. 0..2047 gives 204.7.
        GUI.Chart1.ChartAreas(0).AxisX.Interval = (GUI.Chart1.ChartAreas(0).AxisX.Maximum - GUI.Chart1.ChartAreas(0).AxisX.Minimum) / 10

    End Sub

    ''' <summary>
    ''' removes selected series from the Chart
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub remove_series_from_MSchart()
        Dim tmp As Object

        ' Each checked entry's text is a series name, because
        ' generate_list_of_available_curves_MSchart filled the list from Chart1's series names.
        For Each tmp In list_graph_series.cb_graph_list.CheckedItems
            GUI.Chart1.Series.Remove(GUI.Chart1.Series(tmp.ToString))
        Next

    End Sub

    ''' <summary>
    ''' clears all Mschart
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub clear_all_ms_chart()
        GUI.Chart1.Series.Clear()

    End Sub

    ''' <summary>
    ''' clears last Mschart
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub clear_last_ms_chart(ByRef temp As String)

        ' Removes the most recently added series, which is last in the collection. Its name is
        ' returned through the ByRef temp; on an empty chart temp is left unchanged and only a
        ' message is shown.
        If GUI.Chart1.Series.Count >= 1 Then
            temp = GUI.Chart1.Series(GUI.Chart1.Series.Count - 1).Name
            GUI.Chart1.Series.RemoveAt(GUI.Chart1.Series.Count - 1)


        Else
            MsgBox("Chart is empty", MsgBoxStyle.Information, "SPECview 7")
        End If

    End Sub

    ''' <summary>
    ''' opens a form where all available curves of MSchart are listed and only the selected series will be deleted
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub generate_list_of_available_curves_MSchart()
        ' The list is rebuilt from the chart on every call, and every entry starts unchecked.
        list_graph_series.cb_graph_list.Items.Clear()

        For i = 0 To GUI.Chart1.Series.Count - 1
            list_graph_series.cb_graph_list.Items.Add(GUI.Chart1.Series(i).Name, False)
        Next

        list_graph_series.Text = "Select the series to be deleted"

        list_graph_series.chb_check_all.CheckState = CheckState.Unchecked
        list_graph_series.uncheck_all_entries()

        ' ShowDialog blocks until the form closes; its result is read from
        ' list_graph_series.DialogResult.
        list_graph_series.ShowDialog()

        ' Series are removed only when the dialog closed with OK and at least one entry is
        ' checked.
        If list_graph_series.cb_graph_list.CheckedItems.Count >= 1 And list_graph_series.DialogResult = DialogResult.OK Then
            remove_series_from_MSchart()

        End If

    End Sub

    ''' <summary>
    ''' Determines the x and y value at the given mouse's position at the graph on the MouseMove event.
    ''' </summary>
    ''' <param name="sender">The instance form/picturebox which sent the event e.g. Form1 or Form1.pictureBox</param>
    ''' <param name="e">The EventArgs e from MouseMove event arguments</param>
    ''' <returns>The given mouse's position x and y values at the graph converted to string</returns>
    ''' <remarks></remarks>
    Friend Function MSchart_value_at_mouse(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) As String

        ' HitTest is called late-bound on sender, so the sender must be the chart control itself.
        hit_result = CType(sender.HitTest(e.X, e.Y), DataVisualization.Charting.HitTestResult)

        ' An ArgumentException from the conversion below is swallowed. In that case, or when the
        ' pointer is outside the plot area, data points and grid lines, the function returns
        ' Nothing.
        Try
            ' this ChartElementType refers to MouseMove event
            If hit_result.ChartElementType = DataVisualization.Charting.ChartElementType.PlottingArea Or hit_result.ChartElementType = DataVisualization.Charting.ChartElementType.DataPoint Or hit_result.ChartElementType = DataVisualization.Charting.ChartElementType.Gridlines Then

                ' Pixel positions are shifted by the chart's location, converted to axis values
                ' and formatted with "#.#". That format drops a leading zero and prints nothing
                ' for values that round to 0, e.g. 0.04 becomes "".
                MSchart_value_at_mouse = GUI.Chart1.ChartAreas(0).AxisX.PixelPositionToValue(e.X - GUI.Chart1.Location.X).ToString("#.#") + " , " + GUI.Chart1.ChartAreas(0).AxisY.PixelPositionToValue(e.Y - GUI.Chart1.Location.Y).ToString("#.#")


            End If

        Catch ex As ArgumentException
        End Try

    End Function

    ''' <summary>
    ''' sends the plotted average curve data coordinates to variable_logger to add it to the datagridview
    ''' </summary>
    ''' <param name="x">The series x-vector array</param>
    ''' <param name="y">The series y-vector array</param>
    ''' <param name="doClear">True = clears dgv before adding new values</param>
    ''' <remarks></remarks>
    Private Sub MSchart_data_logger(ByVal x() As Double, ByVal y() As Double, ByVal doClear As Boolean)
        ' With doClear True, the existing rows are removed first; Mschart_plot_data2 uses this for
        ' its VIS call only.
        If doClear = True Then

            data_logger.dgv_data_logger.Rows.Clear()
        End If

        ' Each x,y pair becomes one row of two strings. The loop runs over x, so y must be at
        ' least as long. Rows whose y is NaN or infinite are painted red.
        For i = 0 To x.Length - 1
            Dim row_index As Integer = data_logger.dgv_data_logger.Rows.Add(New Object() {x(i).ToString, y(i).ToString})
            If (Double.IsInfinity(y(i)) Or Double.IsNaN(y(i))) Then
                data_logger.dgv_data_logger.Rows(row_index).DefaultCellStyle.BackColor = Color.Red
            End If
        Next
    End Sub


End Module
