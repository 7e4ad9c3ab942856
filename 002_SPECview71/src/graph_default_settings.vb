' Holds the shared chart defaults for the spectrum views as module-level state: axis titles,
' tick-label number formats, per-spectrum line colours, auto-scaling flags and measurement
' counters. The one routine lets the user rename the chart. It applies the new text to whichever
' of the two chart controls the GUI form is currently using.
Imports System.Windows.Forms.DataVisualization.Charting
Imports ZedGraph


Module graph_default_settings
    '''''''''''''''''''''''''''''''''''''''''''''''''
    'Coloeurs
    'Dark and reference measurement
    'X-values ---> Wavelength (nm)


    Friend Const grace_period As Integer = 10
    Friend Const grid_count As Integer = 10


    Public bool_clear_always As Boolean = False

    Public bool_auto_color As Boolean = True
    Public rand As New Random()

    '' bool parameters for auto feed 
    Public bool_auto_x_axis_interval As Boolean = True
    Public bool_auto_y_axis_interval As Boolean = True
    Public bool_auto_x_axis_range As Boolean = True
    Public bool_auto_y_axis_range As Boolean = True
    Public bool_auto_x_axis_title As Boolean = True
    Public bool_auto_y_axis_title As Boolean = True
    Public bool_auto_x_axis_numbering_format As Boolean = True
    Public bool_auto_y_axis_numbering_format As Boolean = True

    Friend Const title_X_axis_wavelength As String = "Wavelength [nm]"
    Friend Const title_X_axis_pixel As String = "Pixel number"

    ''' <summary>
    ''' These are .NET fixed-point format strings that set how many decimals the tick labels show;
    ''' f2 turns 532.4567 into 532.46, while f0 shows whole pixel indexes.
    ''' </summary>
    Friend Const label_style_X_axis_wavelength As String = "f2"
    Friend Const label_style_X_axis_pixel As String = "f0"

    Friend Const title_Y_axis_dark As String = "Digital counts [cts]"
    Friend Const title_Y_axis_reference As String = "Digital counts [cts]"
    Friend Const title_Y_axis_sample As String = "Digital counts [cts]"
    Friend Const title_Y_axis_transmission As String = "Transmission [%]"
    Friend Const title_Y_axis_absorbance As String = "Absorbance [AU]"
    Friend Const title_Y_axis_irradiance As String = "Irradiance [mW/(m²nm)]"
    Friend Const title_Y_axis_gauss As String = "Y-values"
    Friend Const title_Y_axis_GDC As String = "Y-values"

    ''' <summary>
    ''' Count axes show one decimal, so 1234.56 appears as 1234.6.
    ''' </summary>
    Friend Const label_style_Y_axis_dark As String = "f1"
    Friend Const label_style_Y_axis_reference As String = "f1"
    Friend Const label_style_Y_axis_sample As String = "f1"
    Friend Const label_style_Y_axis_transmission As String = "f2"
    Friend Const label_style_Y_axis_absorbance As String = "f2"
    Friend Const label_style_Y_axis_irradiance As String = "f2"
    Friend Const label_style_Y_axis_gauss As String = "f2"
    Friend Const label_style_Y_axis_GDC As String = "f2"

    Friend dark_spectrum_color As Color = Color.Gray
    Friend reference_spectrum_color As Color = Color.Black
    Friend sample_spectrum_color As Color = Color.Blue
    Friend irradinace_spectrum_color As Color = Color.Brown
    Friend noise_spectrum_color As Color = Color.Pink
    Friend gauss_spectrum_color As Color = Color.Red
    Friend GDC_spectrum_color As Color = Color.DarkOrange

    ''' <summary>
    ''' This is also the default text offered in the rename dialog.
    ''' </summary>
    Friend Const graph_title As String = "SPECview 7"

    Friend count_of_dark_measurement_performed As Integer = 0
    Friend count_of_reference_measurement_performed As Integer = 0
    Friend count_of_sample_measurement_performed As Integer = 0
    Friend count_of_irradiance_measurement_performed As Integer = 0

    
    ''' <summary>
    ''' Prompts with an InputBox prefilled with graph_title rather than the current title, then
    ''' writes the answer to the active chart.
    ''' </summary>
    Friend Sub set_graph_title()
        Dim str As String = ""
        str = InputBox("Provide a new chart title",
                       "Set chart title", graph_title)
        If (GUI.bool_working_in_Mschart = True) Then
            ' InputBox returns an empty string on Cancel, so the length check keeps the old title;
            ' Titles(0) assumes the MSChart already has a title.
            If (str.Length > 0) Then
                GUI.Chart1.Titles(0).Text = str
            End If
        Else
            ' The same empty-string guard applies to the ZedGraph pane.
            If (str.Length > 0) Then
                GUI.zg1.GraphPane.Title.Text = str
            End If
        End If
    End Sub

End Module
