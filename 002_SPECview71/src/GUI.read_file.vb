' Reads a saved measurement file through the import_measurement_data helpers and draws every curve
' it holds in Chart1, and also releases the form's components on disposal. After the user picks a
' file and ReadFile loads it, each curve gets a series named after it with a "_Read" suffix. The
' x-axis mode is chosen from the data, and the y-axis label from the curve and axis names. The
' curve's x and y arrays are then handed to Mschart_plot_data. Any failure is reported in a
' message box, and the button states are refreshed afterwards in every case.
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class GUI
    Inherits System.Windows.Forms.Form

#Region "Define Variables"
    '/////////////////////////////////////////////////////////////////////////////
    '// Variables
    '/////////////////////////////////////////////////////////////////////////////

    'Required by the Windows Form Designer
#End Region

#Region "Read and Write Files"
    '----------------------------------------------------------
    '
    '   Read a file and plot it in whatever "x axis" is currently in use
    '
    '   Note: this does not use the arrays mentioned in import_measurement_data.vb (It wasn't updated yet after new format)
    '
    '-------------------------------------------------------
    Private Sub ReadFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReadFileToolStripMenuItem.Click
        Try
            ' Nothing is read or plotted when this returns False, but the button refresh after the
            ' Try block still runs.
            If (import_measurement_data.ask_user_for_location_to_read) Then
                '--------------------------------------------------
                '
                '    Read the File
                '
                '-------------------------------------------------
                Call import_measurement_data.ReadFile()

                '--------------------------------------------------------------------------
                '
                '    Things mainly used for r1-r2 in y-axis
                '
                ' -----------------------------------------------------------------------
                Dim m As Integer = 0
                ' These starting values are replaced on each pass of the loop before they are
                ' used.
                Dim n As Integer = 1

                Dim title_string As String = ""

                ' These flags put the form into Mschart, simple, undivided mode before any series
                ' is drawn.
                bool_working_in_Mschart = True

                '----------------------------------------------------------------------------------------
                '
                '   Setting for plotting in Mschart starting from here
                '
                '------------------------------------------------------------------------------------------
                Dim i As Integer
                bool_simple_mode = True
                dividedView = False


                '----------------------------------------------------------------------------------------
                '
                '   Palce the curvename into series name and plot them
                '
                '------------------------------------------------------------------------------------------
                For i = 0 To import_measurement_data.getCurveNumbers - 1
                    ' The suffix keeps read curves apart from other series, so a curve "Dark"
                    ' becomes "Dark_Read". Reading the same file again reuses the existing series
                    ' instead of adding a duplicate.
                    title_string = import_measurement_data.getCurveNames(i) & "_Read"

                    ' This slot is overwritten on each pass, so after the loop it holds only the
                    ' last curve's name.
                    current_data_series(0) = title_string

                    ' if the series are not in the chart, Then add them
                    If Not (Chart1.Series.Contains(Chart1.Series.FindByName(title_string))) Then
                        ' FindByName returns Nothing for an unknown name, so Contains is False and
                        ' the series is created.
                        Chart1.Series.Add(title_string)
                    End If

                    '----------------------------------------------------------------------------------------
                    '
                    '   Change the y-axis label with proper unit
                    '   Only work for three data series
                    '
                    '
                    '        The Y-axis conditions are a little too complicated
                    '
                    '------------------------------------------------------------------------------------------
                    If (import_measurement_data.getMaxWave() > import_measurement_data.getMeasDataLength(0)) Then
                        ' If the largest x value exceeds the point count, the x values are taken
                        ' as wavelengths, otherwise as pixel indices. For example, a maximum of
                        ' 1100 over 1024 points gives wavelength, while 1023 over 1024 points
                        ' gives pixel. Only the length of array 0 is used for every curve.
                        bool_x_axis_in_wavelength = True
                        bool_x_axis_in_pixel = False
                    Else
                        bool_x_axis_in_wavelength = False
                        bool_x_axis_in_pixel = True
                    End If
                    Mschart.Mschart_X_axis_title_and_label()

                    ' The checks are tested in order, so a name containing both "Dark" and
                    ' "Sample" gets the dark label.
                    If (title_string.Contains("Dark")) Then
                        Mschart.Mschart_Y_axis_title_and_label_dark()

                    ElseIf (title_string.Contains("Reference")) Then
                        Mschart.Mschart_Y_axis_title_and_label_reference()

                    ElseIf (title_string.Contains("Sample")) Then

                        Dim k As Integer
                        Dim temptest As String
                        ' Every axis name is checked without stopping at a match, so the last
                        ' matching name decides the label.
                        For k = 0 To import_measurement_data.getAxesNamesNumber - 1
                            temptest = import_measurement_data.getAxesNames(k)

                            If (temptest.Contains("Raw")) Then
                                Mschart.Mschart_Y_axis_title_and_label_sample_raw()

                            ElseIf (temptest.Contains("Trans")) Then
                                Mschart.Mschart_Y_axis_title_and_label_sample_transmission()

                            ElseIf (temptest.Contains("Abs")) Then
                                Mschart.Mschart_Y_axis_title_and_label_sample_absorbance()

                            End If


                        Next
                    End If


                    '---------------------------------------------------------------------------
                    '
                    '   Set Default setting for plotting 
                    '
                    '---------------------------------------------------------------------------
                    Chart1.Series(title_string).Color = Color.FromArgb(graph_default_settings.rand.Next(0, 256), graph_default_settings.rand.Next(0, 256), graph_default_settings.rand.Next(0, 256))
                    Chart1.Series(title_string).ChartType = SeriesChartType.Line

                    ' The arrays are interleaved per curve, with x at index 2i and y at 2i+1. For
                    ' example, curve 1 uses arrays 2 and 3.
                    m = 2 * i
                    n = 2 * i + 1

                    Call Mschart.Mschart_plot_data(import_measurement_data.getMeasData(m), import_measurement_data.getMeasData(n), title_string, import_measurement_data.getMaxWave(), import_measurement_data.getMinWave(), import_measurement_data.getMeasDataLength(m), 0)


                    ' Invalidate followed by Update repaints the chart at once, so each curve
                    ' appears as soon as it is plotted.
                    Chart1.Invalidate()
                    Chart1.Update()

                Next

            End If

        Catch ex As Exception
            ' An exception ends the loop early, and any series already added stay in the chart.
            MsgBox("Error in Choosing File to read in: " & ex.ToString, MsgBoxStyle.Exclamation)

        End Try

        ' This sits outside the Try block, so it runs after success, cancellation or failure
        ' alike.
        Call Load_gui_defaults.buttons_after_x_axis_change()

    End Sub

#End Region


    Private Sub tbar_dark_DisplayStyleChanged(sender As Object, e As EventArgs) Handles tbar_dark.DisplayStyleChanged

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are released only on an explicit dispose. The Finally block makes
            ' sure the base form is disposed even if this step throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
