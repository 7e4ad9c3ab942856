' Declares the designer half of a Windows Forms dialog for viewing and editing the properties of
' an NIR spectrometer. Its controls are grouped by topic: five fit coefficients, ADC offset and
' range, temperature control, SC30 settings, the 1k block with its x-axis, defective pixels, type
' and serial number. Each group has its own flash or apply button. Every control is declared
' WithEvents, so other parts of the class can attach handlers through Handles clauses. The
' constructor calls InitializeComponent first, so no control may be touched before that call.
Imports System.Resources ' für die Resource file
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.IO
Imports System.IO.Ports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class spectrometer_properties
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose runs even if disposing the component
        ' container throws.
        Try
            ' The components container is only disposed on an explicit Dispose call, when
            ' disposing is True, and only if the designer actually created it. On the finalizer
            ' path, managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and child controls here, so this call must
            ' come last and must not be skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These five labels and the five text boxes below form pairs indexed 0 to 4, one pair per fit
    ''' coefficient, and Bt_flash_fit_nir acts on them as a set.
    ''' </summary>
    Friend WithEvents lb_fit_4_nir As System.Windows.Forms.Label
    Friend WithEvents lb_fit_3_nir As System.Windows.Forms.Label
    Friend WithEvents lb_fit_2_nir As System.Windows.Forms.Label
    Friend WithEvents lb_fit_1_nir As System.Windows.Forms.Label
    Friend WithEvents lb_fit_0_nir As System.Windows.Forms.Label
    Friend WithEvents tb_fit4_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_fit3_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_fit2_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_fit1_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_fit0_nir As System.Windows.Forms.TextBox
    Friend WithEvents Bt_flash_fit_nir As System.Windows.Forms.Button
    ''' <summary>
    ''' The ADC group pairs an offset text box with a range combo box, and bt_adc_nir applies both
    ''' together.
    ''' </summary>
    Friend WithEvents gb_ADC_nir As System.Windows.Forms.GroupBox
    Friend WithEvents bt_adc_nir As System.Windows.Forms.Button
    Friend WithEvents lb_offset_nir As System.Windows.Forms.Label
    Friend WithEvents tb_adc_offset_nir As System.Windows.Forms.TextBox
    Friend WithEvents cmb_adc_range_nir As System.Windows.Forms.ComboBox
    Friend WithEvents lb_range_nir As System.Windows.Forms.Label
    Friend WithEvents gb_temp_nir As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_temp_control_nir As System.Windows.Forms.ComboBox
    Friend WithEvents lb_nom_temp_nir As System.Windows.Forms.Label
    Friend WithEvents lb_control_nir As System.Windows.Forms.Label
    Friend WithEvents tb_nom_temp_nir As System.Windows.Forms.TextBox
    Friend WithEvents lb_i_nir As System.Windows.Forms.Label
    Friend WithEvents tb_i_nir As System.Windows.Forms.TextBox
    Friend WithEvents lb_p_nir As System.Windows.Forms.Label
    Friend WithEvents tb_p_nir As System.Windows.Forms.TextBox
    Friend WithEvents bt_temp_nir As System.Windows.Forms.Button
    Friend WithEvents gb_sc30_nir As System.Windows.Forms.GroupBox
    Friend WithEvents lb_sc30_flash_nir As System.Windows.Forms.Label
    Friend WithEvents bt_Sc30_flash_nir As System.Windows.Forms.Button
    Friend WithEvents gb_1kb_nir As System.Windows.Forms.GroupBox
    Friend WithEvents bt_flash_1k_nir As System.Windows.Forms.Button
    Friend WithEvents gb_1k_x_axis_nir As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_x_axis_nir As System.Windows.Forms.ComboBox
    Friend WithEvents lb_x_axis_in_nir As System.Windows.Forms.Label
    Friend WithEvents lb_x_max_nir As System.Windows.Forms.Label
    Friend WithEvents lb_x_min_nir As System.Windows.Forms.Label
    Friend WithEvents tb_x_max_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_x_min_nir As System.Windows.Forms.TextBox
    ''' <summary>
    ''' There are five defective-pixel text boxes, which matches the five semicolon-separated values
    ''' after DEFPIXEL in the NIR default comment line (all 0 there).
    ''' </summary>
    Friend WithEvents gb_Def_pix_nir As System.Windows.Forms.GroupBox
    Friend WithEvents lb_def_5_nir As System.Windows.Forms.Label
    Friend WithEvents lb_def_4_nir As System.Windows.Forms.Label
    Friend WithEvents lb_def_3_nir As System.Windows.Forms.Label
    Friend WithEvents lb_def_2_nir As System.Windows.Forms.Label
    Friend WithEvents lb_def_1_nir As System.Windows.Forms.Label
    Friend WithEvents tb_def5_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_def4_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_def3_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_def2_nir As System.Windows.Forms.TextBox
    Friend WithEvents tb_def1_nir As System.Windows.Forms.TextBox
    Friend WithEvents gb_type_nir As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_type_nir As System.Windows.Forms.ComboBox
    Friend WithEvents gb_serial_nir As System.Windows.Forms.GroupBox
    Friend WithEvents tb_serial_nir As System.Windows.Forms.TextBox
    Friend WithEvents bt_spec_prop As System.Windows.Forms.Button
    ''' <summary>
    ''' This group edits the SC30 minimum and maximum wavelength, factor and column width. The NIR
    ''' default line gives SC30minWavelength:909 and SC30maxWavelength:1860 as a reference pair.
    ''' </summary>
    Friend WithEvents gb_1k_sc30_nir As System.Windows.Forms.GroupBox
    Friend WithEvents lb_sc30_col_nir As System.Windows.Forms.Label
    Friend WithEvents tb_sc30_col_width_nir As System.Windows.Forms.TextBox
    Friend WithEvents lb_sc30_factor_nir As System.Windows.Forms.Label
    Friend WithEvents tb_sc30_factor_nir As System.Windows.Forms.TextBox
    Friend WithEvents lb_sc30_max_nir As System.Windows.Forms.Label
    Friend WithEvents tb_Sc30_max_wav_nir As System.Windows.Forms.TextBox
    Friend WithEvents lb_sc30_min_nir As System.Windows.Forms.Label
    Friend WithEvents tb_Sc30_min_wav_nir As System.Windows.Forms.TextBox

    ' FIELDS '''''''''''''''''''''''''''''''''''''''''''''''''

    Dim default_uv_vis_comment_line As String = _
    "UV/VIS-SYSTEM*Factor:0.65*COL:1__ROW:0__67000000;4_***_***" & _
    "Pelredex_GmbH********SDCM_VIS16*Sectio:00*NumberOfSubpixels:10_" & _
    "*minWavelength:350_*maxWavelength:1050*" & _
    "SC30_Staerke:0.08_SC30_Konvergenz:1.5_*SC30_Fuss:3__SC30minWavelength:330_" & _
    "*SC30maxWavelength:1080*SpectrometerType:T*" & _
    "**************************************************************************************************************************" & _
    "**************************************************************************************************************************" & _
    "**************************************************************************************************************************" & _
    "**************************************************************************************************************************" & _
    "*************************************************************************?F"

    ''' <summary>
    ''' The default NIR comment line is a run of key:value entries separated by asterisks, padded
    ''' with asterisks. Short values are filled out with underscores, for example "Staerke:0.5__".
    ''' It carries Factor:1.00, minWavelength:1100 and maxWavelength:1700. Unlike the UV/VIS default
    ''' above, it includes a DEFPIXEL entry. Keep the separators and padding intact when editing
    ''' values, so the positions of the later entries do not shift.
    ''' </summary>
    Dim default_nir_comment_line As String = _
    "224NIR-SYSTEM*Factor:1.00*COL:5__ROW:0__24000000************_" & _
    "Pelredex_GmbH********_NIR_P**Sectio:00*NumberOfSubpixels:10_" & _
    "*minWavelength:1100*maxWavelength:1700*" & _
    "SC30_Staerke:0.5__SC30_Konvergenz:1.5_*SC30_Fuss:3__SC30minWavelength:909_" & _
    "*SC30maxWavelength:1860*SpectrometerType:T*" & _
    "DEFPIXEL:0;0;0;0;0;**********************" & _
    "**************************************************************************************************************************" & _
    "**************************************************************************************************************************" & _
    "**************************************************************************************************************************" & _
    "*************************************************************************************************************************"

    ''' <summary>
    ''' The flag starts as False for each new form instance, so a fresh dialog never reports an
    ''' earlier flash.
    ''' </summary>
    Dim bool_flash_performed As Boolean = False

    ' METHODES ''''''''''''''''''''''''''''''''''''''''''''''''

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' An alle Initialisierungen nach dem InitializeComponent()-Aufruf anfügen.
    End Sub

End Class
