' Provides the SC30T settings dialog, where the user sets alpha² by hand or computes it, registers
' an A-matrix file with its wavelength range, and switches SC30T options; all of these values are
' stored in SC30TSet.Default. On Load, setSc30TWrap picks the wrapper and the controls are filled
' from stored settings. On OK, check_input_values branches on the checked radio button and saves.
' The alpha² calculation reads a reference curve with ReadRefSampleSpectrum_FileXY and passes it,
' with the search range and the device returned by MSMInstance, to
' special_function.sc30T_calcAlpha2. setSc30TWrap and MSMInstance choose the device in the same
' order: simple mode uses the common spectrometer, and extended mode prefers UV-VIS over NIR.
Imports System.IO
Imports System.Globalization
Imports System.Math

Public Class SC30T_settings
    ''' <summary>
    ''' Wrapper used by calcAlphaButton_Click; it is set once in Load. If setSc30TWrap fails inside
    ''' its Try, this stays Nothing, and the dataset check in calcAlphaButton_Click then throws into
    ''' that handler's own Catch.
    ''' </summary>
    Dim mysc30Twrap As SC30TWrapper
    ''' <summary>
    ''' Picks the wrapper that belongs to whichever spectrometer instance exists. When none matches,
    ''' it shows a message and falls back to a new SC30TWrapper, so later calls still have an object
    ''' to work on.
    ''' </summary>
    Private Sub setSc30TWrap()
        Dim showmessage As Boolean = False
        Try
            ' Simple mode looks only at the common instance. Extended mode tries UV-VIS first and
            ' then NIR, so with both connected the VIS wrapper wins. If neither mode flag is set,
            ' that also counts as no instance.
            If GUI.bool_simple_mode Then
                If Not GUI.instance_common_spectrometer Is Nothing Then
                    mysc30Twrap = GUI.ComSC30T
                Else
                    showmessage = True
                End If
            ElseIf GUI.bool_extended_mode Then
                If Not GUI.instance_uv_vis_spectrometer Is Nothing Then
                    mysc30Twrap = GUI.VIS_SC30T
                ElseIf Not GUI.instance_nir_spectrometer Is Nothing Then
                    mysc30Twrap = GUI.NIR_SC30T
                Else
                    showmessage = True
                End If
            Else
                showmessage = True
            End If
            If showmessage Then
                MsgBox("No MSM instance-maybe MSM not connected? (SC30T)", MsgBoxStyle.Critical, "SPECview 7")
                mysc30Twrap = New SC30TWrapper()
            End If
        Catch ex As Exception
            MsgBox("Error: MSM?: " + ex.ToString + "- MSM_Instance (SC30T)", MsgBoxStyle.Exclamation, "SPECview 7")
        End Try
    End Sub

    ''' <summary>
    ''' setSc30TWrap runs first so the wrapper exists before any button can use it; the remaining
    ''' steps copy stored settings into the controls.
    ''' </summary>
    Private Sub SC30T_settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setSc30TWrap()
        AlphaTextBox4.Text = GUI.sc30T_alpha2.ToString
        AMatrixTB.Text = SC30TSet.Default.AMatrixName
        startsetDelimiterCB()
        doNormCheckBox.Checked = SC30TSet.Default.AMatrix_doNorm
        ' Written with the invariant culture (decimal point), which matches how the values are
        ' parsed back when saved: commas are turned into points and then converted with the
        ' invariant culture.
        startWaveTextBox.Text = SC30TSet.Default.AMatrixStartWave.ToString(CultureInfo.InvariantCulture)
        endWaveTextBox.Text = SC30TSet.Default.AMatrixEndWave.ToString(CultureInfo.InvariantCulture)
        'set ToolTip
        ToolTip1.SetToolTip(AlphaDirectRadioButton2, "For Direct input of alpha value manually")
        ToolTip1.SetToolTip(AlphaTextBox4, "Direct input of alpha value")
        ' Setting index 0 raises calctypeComboBox_SelectedIndexChanged, which shows the
        ' min/max/step fields because the index is not 3.
        calctypeComboBox.SelectedIndex = 0
        ToolTip1.SetToolTip(CalcAlphaRadioButton1, "For calculation of alpha² value automatically")
        ToolTip1.SetToolTip(MinAlphaTextBox1, "Start value for calculation of alpha² value")
        ToolTip1.SetToolTip(MaxAlphaTextBox2, "End value for calculation of alpha² value")
        ToolTip1.SetToolTip(StepsizeTextBox3, "Stepsize for calculation of alpha² value")
        ToolTip1.SetToolTip(calctypeComboBox, "Feature for calculation of alpha² value")
        ToolTip1.SetToolTip(TransmCheckBox, "check, if reference sample spectrum is in transmission")
        ToolTip1.SetToolTip(calcAlphaButton, "Automatic calculation of alpha value")
        ToolTip1.SetToolTip(SC30T_Amat_RadioButton, "For change of A-matrix specially!")
        ToolTip1.SetToolTip(AMatrixTB, "path name  of A-Matrix")
        ToolTip1.SetToolTip(delimiterComboBox, "select sign for value partition in A-Matrix")
        ToolTip1.SetToolTip(doNormCheckBox, "check if A-Matrix is without normation")
        ToolTip1.SetToolTip(StartAPixTB, "Pixel of 1. value from A-Matrix-only for calc. of wavelelength")
        ToolTip1.SetToolTip(EndAPixTB, "Pixel of of last value from  A-Matrix-only for calc. of wavelelength")
        ToolTip1.SetToolTip(startWaveTextBox, "Wavelength of first Pix from A-Matrix: is necessary")
        ToolTip1.SetToolTip(endWaveTextBox, "Wavelength of of end Pix from  A-Matrix: is necessary")
        ToolTip1.SetToolTip(calcWaveButton, "Calculation of your dec. pixel input for start and end to wavelength")
        ToolTip1.SetToolTip(AmatrixP0TB, "Pixel to Wav: Polyn. factor P0 of MSM from values of A-Matrix-only for calc. of wavelelength")
        ToolTip1.SetToolTip(AmatrixP1TB, "Pixel to Wav: Polyn. factor P1 of MSM from values of A-Matrix-only for calc. of wavelelength")
        ToolTip1.SetToolTip(AmatrixP2TB, "Pixel to Wav: Polyn. factor P2 of MSM from values of A-Matrix-only for calc. of wavelelength")
        ToolTip1.SetToolTip(AmatrixP3TB, "Pixel to Wav: Polyn. factor P3 of MSM from values of A-Matrix-only for calc. of wavelelength")
        '--------------
        SC30T_SW_CheckBox.Checked = SC30TSet.Default.SC30TSwitchOn1
        Auto_A_SelectCheckBox.Checked = SC30TSet.Default.AutoAMat_Select
        doFactorizeCheckBox.Checked = SC30TSet.Default.DoFactorize
        cleanMinTransCheckBox.Checked = SC30TSet.Default.CleanMinSample
        percTransmTextBox.Text = SC30TSet.Default.MinSampleTransm_val.ToString(CultureInfo.InvariantCulture)
        cleanMaxSampleTransmCheckBox.Checked = SC30TSet.Default.MaxSampleTransm
        NegativeRefCheckBox.Checked = SC30TSet.Default.ExcludeNegRef
        ToolTip1.SetToolTip(SC30T_SW_CheckBox, "Please ckeck it, you want SC30T available, otherwise SC30T is switched off")
        ToolTip1.SetToolTip(Auto_A_SelectCheckBox, "Please ckeck it, if you want the selection of A-Matrix automatically, otherwise the A-Matrix from settings is taken!")
        ToolTip1.SetToolTip(doFactorizeCheckBox, "Please ckeck it, factorizing is necessary")
        ToolTip1.SetToolTip(cleanMinTransCheckBox, "Please ckeck it, to clean min Sample values ")
        ToolTip1.SetToolTip(percTransmTextBox, "Input of min. Sample values (Transm.)")
        ToolTip1.SetToolTip(cleanMaxSampleTransmCheckBox, "Please check it, to limit max. Sample values (Transmission)")
        ToolTip1.SetToolTip(NegativeRefCheckBox, "Please check it, to exclude negative reference val. in sample measurement")
    End Sub

    Private Sub OKButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton1.Click
        DialogResult = DialogResult.OK
        ' DialogResult takes the answer to this question, but check_input_values below runs
        ' whichever button the user presses.
        DialogResult = MsgBox("Transmit ckecked settings?", MsgBoxStyle.Question, "SPECview 7")
        check_input_values()
        Me.Close()
    End Sub

    Private Sub CancelButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton2.Click
        ' Nothing is written to SC30TSet here; only check_input_values assigns or saves settings.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the start and end wavelengths and the detector, and writes each valid value into
    ''' SC30TSet.Default at once, even when another check fails. It is declared without a return
    ''' type, so it returns Object holding a Boolean, which the caller compares with True; that
    ''' value is True only if all three checks pass.
    ''' </summary>
    Private Function SetPar_AMatrix()
        Dim checkOK As Boolean = True
        Dim tmp As Single = 0
        If startWaveTextBox.Text.Equals("") Then
            MsgBox("No Start Wave input value from A!-Input Startpixel in decimal and press Calc Start-End-Wave-Btn! - Save A-Matrix", MsgBoxStyle.Critical)
            checkOK = False
        Else
            ' TryParse tests the text in the current culture. The stored value is then parsed with
            ' the invariant culture after commas become points, so "450,5" and "450.5" both end up
            ' as 450.5.
            If Not Single.TryParse(startWaveTextBox.Text, tmp) Then
                MsgBox("Invalid A-Matrix Start Wave - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                checkOK = False
            Else
                If startWaveTextBox.Text.Contains(",") Then
                    startWaveTextBox.Text = startWaveTextBox.Text.Replace(",", ".")
                End If
                ' The Single is converted to Decimal before it is assigned to the setting.
                SC30TSet.Default.AMatrixStartWave = CDec(Convert.ToSingle(startWaveTextBox.Text, CultureInfo.InvariantCulture))
            End If
        End If
        If endWaveTextBox.Text.Equals("") Then
            MsgBox("No End Wave input from A!-Input Endpixel in decimal and press Calc Start-End-Wave-Btn! - Save A-Matrix", MsgBoxStyle.Critical)
            checkOK = False
        Else
            If Not Single.TryParse(endWaveTextBox.Text, tmp) Then
                MsgBox("Invalid A-Matrix End Wave - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                checkOK = False
            Else
                If endWaveTextBox.Text.Contains(",") Then
                    endWaveTextBox.Text = endWaveTextBox.Text.Replace(",", ".")
                End If
                SC30TSet.Default.AMatrixEndWave = CDec(Convert.ToSingle(endWaveTextBox.Text, CultureInfo.InvariantCulture))
            End If
        End If

        ' The detector counts as invalid when nothing is selected or the item's text is empty.
        Dim electr = detectorComboBox1.SelectedItem
        If electr Is Nothing OrElse String.IsNullOrEmpty(electr.ToString) Then
            MsgBox("Invalid A-Matrix reference set to Detector - please select in ComboBox" + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
            checkOK = False
        Else
            SC30TSet.Default.AMatrix_Electr = electr.ToString
        End If
        ' On success, automatic A-matrix selection is turned off in both the checkbox and the
        ' setting, so this manually set matrix is the one used.
        If checkOK Then
            MsgBox("Automatic A-Matrix Selection to Sensor Electronic is switched off, so this set A-Matrix is taken!" + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
            Auto_A_SelectCheckBox.Checked = False
            SC30TSet.Default.AutoAMat_Select = False
        End If
        Return checkOK
    End Function

    ''' <summary>
    ''' Persists every pending change in SC30TSet.Default, including values assigned by a branch in
    ''' which some other field failed to parse.
    ''' </summary>
    Private Sub SaveInSettings()
        SC30TSet.Default.Save()
        MsgBox("settings saved after new start- " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
    End Sub

    ''' <summary>
    ''' Branches in a fixed priority: direct alpha first (which always exits), then calculated
    ''' alpha, then the A-matrix, then the switch options. If calculated alpha is checked while
    ''' calctypeComboBox is at index 3, no branch stores anything.
    ''' </summary>
    Private Sub check_input_values()
        Dim tmp_check_input As Single = 0
        ' An invalid direct value exits without storing anything. A valid value is copied to
        ' GUI.sc30T_alpha2 and to the Alpha2 setting, but this branch does not call
        ' SaveInSettings, so it is assigned in memory only.
        If AlphaDirectRadioButton2.Checked Then
            If Not Single.TryParse(AlphaTextBox4.Text, tmp_check_input) Then
                MsgBox("Invalid alpha input - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                Exit Sub
            Else
                If AlphaTextBox4.Text.Contains(",") Then
                    AlphaTextBox4.Text = AlphaTextBox4.Text.Replace(",", ".")
                End If
                GUI.sc30T_alpha2 = Convert.ToSingle(AlphaTextBox4.Text, CultureInfo.InvariantCulture)
                SC30TSet.Default.Alpha2 = CDec(GUI.sc30T_alpha2)
            End If
            Exit Sub
        End If
        ' This note appears for every branch except direct alpha input.
        MsgBox("Important note: Connection to the MSM in SpecView before is necesary!" + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
        If CalcAlphaRadioButton1.Checked Then
            ' The four fields are checked one at a time. A bad field only shows a message, and the
            ' valid ones are still stored and saved below.
            If calctypeComboBox.SelectedIndex < 3 Then
                If Not Single.TryParse(MinAlphaTextBox1.Text, tmp_check_input) Then
                    MsgBox("Invalid minimum alpha input - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                Else
                    If MinAlphaTextBox1.Text.Contains(",") Then
                        MinAlphaTextBox1.Text = MinAlphaTextBox1.Text.Replace(",", ".")
                    End If
                    SC30TSet.Default.minAlpha2 = CDec(Convert.ToSingle(MinAlphaTextBox1.Text, CultureInfo.InvariantCulture))
                End If
                If Not Single.TryParse(MaxAlphaTextBox2.Text, tmp_check_input) Then
                    MsgBox("Invalid maximum alpha input - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                Else
                    If MaxAlphaTextBox2.Text.Contains(",") Then
                        MaxAlphaTextBox2.Text = MaxAlphaTextBox2.Text.Replace(",", ".")
                    End If
                    SC30TSet.Default.maxAlpha2 = CDec(Convert.ToSingle(MaxAlphaTextBox2.Text, CultureInfo.InvariantCulture))
                End If
                If Not Single.TryParse(StepsizeTextBox3.Text, tmp_check_input) Then
                    MsgBox("Invalid input for stepsize - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                Else
                    If StepsizeTextBox3.Text.Contains(",") Then
                        StepsizeTextBox3.Text = StepsizeTextBox3.Text.Replace(",", ".")
                    End If
                    SC30TSet.Default.stepsize = CDec(Convert.ToSingle(StepsizeTextBox3.Text, CultureInfo.InvariantCulture))
                End If
                If Not Single.TryParse(AlphaTextBox4.Text, tmp_check_input) Then
                    MsgBox("Invalid alpha² input - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                Else
                    If AlphaTextBox4.Text.Contains(",") Then
                        AlphaTextBox4.Text = AlphaTextBox4.Text.Replace(",", ".")
                    End If
                    GUI.sc30T_alpha2 = Convert.ToSingle(AlphaTextBox4.Text, CultureInfo.InvariantCulture)
                    SC30TSet.Default.Alpha2 = CDec(GUI.sc30T_alpha2)
                End If
                SaveInSettings()
                Exit Sub
            End If
        ElseIf SC30T_Amat_RadioButton.Checked Then
            Try
                ' The chosen file is copied into the application base directory unless a file with
                ' the same name is already there. Only the bare file name goes into AMatrixName,
                ' and exceptions from the copy are caught below.
                Dim AMname As String = AMatrixTB.Text
                If AMname.Equals("") Then
                    MsgBox("No filename input - Save A-Matrix", MsgBoxStyle.Critical)
                Else
                    Dim strfilename As String = Path.GetFileName(AMatrixTB.Text)
                    Dim destPath As String = AppDomain.CurrentDomain.BaseDirectory & strfilename
                    ' An existing file of that name is not overwritten; the setting still points
                    ' to that name, so the copy already there stays in use.
                    If Not IO.File.Exists(destPath) Then
                        File.Copy(AMatrixTB.Text, destPath, True)
                    Else
                        MsgBox("A-matrix exists else - " + strfilename + "(SC30T)", MsgBoxStyle.Information, "SPECview 7")
                    End If
                    SC30TSet.Default.AMatrixName = strfilename
                    ' The delimiter and doNorm values are assigned before validation, but
                    ' SaveInSettings runs only when SetPar_AMatrix returns True.
                    setSC30TSetting_Delimiter()
                    SC30TSet.Default.AMatrix_doNorm = doNormCheckBox.Checked
                    If SetPar_AMatrix() = True Then
                        SaveInSettings()
                        Dim startendw As String = "Star-t/End-Wave= " + SC30TSet.Default.AMatrixStartWave.ToString + vbTab + SC30TSet.Default.AMatrixEndWave.ToString
                        MsgBox("new A-matrix saved- " + startendw + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                        MsgBox("new A-matrix read- " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                    End If
                End If
            Catch ex As Exception
                MsgBox("Error in AMatrix values:" + ex.ToString, MsgBoxStyle.Exclamation)
            End Try
        ElseIf SWonoffRadioButton.Checked Then
            ' The checkbox states are stored without any check. The minimum transmission is stored
            ' only if it parses, and the settings are saved either way.
            SC30TSet.Default.SC30TSwitchOn1 = SC30T_SW_CheckBox.Checked
            SC30TSet.Default.DoFactorize = doFactorizeCheckBox.Checked
            SC30TSet.Default.AutoAMat_Select = Auto_A_SelectCheckBox.Checked

            SC30TSet.Default.CleanMinSample = cleanMinTransCheckBox.Checked
            If Not Single.TryParse(percTransmTextBox.Text, tmp_check_input) Then
                MsgBox("Invalid min.Sample (Transm.in %) input - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
            Else
                If percTransmTextBox.Text.Contains(",") Then
                    percTransmTextBox.Text = percTransmTextBox.Text.Replace(",", ".")
                End If
                SC30TSet.Default.MinSampleTransm_val = CDec(Convert.ToSingle(percTransmTextBox.Text, CultureInfo.InvariantCulture))
            End If
            SC30TSet.Default.MaxSampleTransm = cleanMaxSampleTransmCheckBox.Checked
            SC30TSet.Default.ExcludeNegRef = NegativeRefCheckBox.Checked
            SaveInSettings()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Asks for a file through the special_function helper and copies the path into
    ''' refSampleTextBox only if the file exists; ReadRefSampleSpectrum_FileXY reads from that text
    ''' box.
    ''' </summary>
    Private Sub refSampleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refSampleButton.Click
        Try
            Dim filename As String = ""
            filename = special_function.ask_user_for_locationFile_to_read("ReferenceFile")
            If filename.Equals("") Then
                MsgBox("No filename input - Reference Sample File for comparison to calculate alpha value", MsgBoxStyle.Critical)
            Else
                If IO.File.Exists(filename) Then
                    refSampleTextBox.Text = filename
                Else
                    Dim Reffilename As String = Path.GetFileName(filename)
                    MsgBox("No file: " & Reffilename & " found - Reference Sample File", MsgBoxStyle.Critical)
                End If
            End If
        Catch ex As Exception
            MsgBox("Error in Choosing RefWave File: " + ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Order of steps: require a dataset in the wrapper, read the reference curve, parse the search
    ''' range unless the index is 3, run the calculation, then judge the result against the range.
    ''' </summary>
    Private Sub calcAlphaButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calcAlphaButton.Click
        Try
            If Not mysc30Twrap.dataset_isAvailable() Then
                MsgBox("No Dataset (A-Matrix) available-Maybe no MSM connection?" + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                noteCalcAlpaLb.Text = "Maybe no MSM connection, please do it before"
                Exit Sub
            Else
                MsgBox("Sample measurement (wavelength) without SC30T is taken - MSM_Input Spectrum for alpha²(SC30T) calculation", MsgBoxStyle.Information, "SPECview 7")
            End If
            'get Ref-Sample-Spectrum from file
            Dim XRefWave As Single() = {} 'array of pixel in float -from Startpix to Endpix
            Dim YRefWave As Single() = {}  'array of wav in float -from StartWav to EndWav
            Dim sizeXYRefArray As Integer = 0
            ' The reader returns 1 on success; any other value stops the calculation here.
            If Not ReadRefSampleSpectrum_FileXY(XRefWave, YRefWave, sizeXYRefArray) = 1 Then
                MsgBox("Error in Read sample Ref Spectrum - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                Exit Sub
            End If
            Dim tmp As Single = 0
            Dim MinAlpha2 As Single = 0
            Dim MaxAlpha2 As Single = 0
            Dim stepsizeAlpha2 As Single = 0
            Dim Alpha2 As Single = 0
            ' With index 3 the range stays at 0/0/0. A field that fails to parse also leaves its
            ' variable at 0, and the calculation still runs with that 0.
            If calctypeComboBox.SelectedIndex < 3 Then
                If Not Single.TryParse(MinAlphaTextBox1.Text, tmp) Then
                    MsgBox("Invalid minimum alpha² input - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                    noteCalcAlpaLb.Text = "Minimum alpha² is not a number"
                Else
                    If MinAlphaTextBox1.Text.Contains(",") Then
                        MinAlphaTextBox1.Text = MinAlphaTextBox1.Text.Replace(",", ".")
                    End If
                    MinAlpha2 = Convert.ToSingle(MinAlphaTextBox1.Text, CultureInfo.InvariantCulture)
                End If
                If Not Single.TryParse(MaxAlphaTextBox2.Text, tmp) Then
                    MsgBox("Invalid maximum alpha² input - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                    noteCalcAlpaLb.Text = "Maximum alpha² is not a number?"
                Else
                    If MaxAlphaTextBox2.Text.Contains(",") Then
                        MaxAlphaTextBox2.Text = MaxAlphaTextBox2.Text.Replace(",", ".")
                    End If
                    MaxAlpha2 = Convert.ToSingle(MaxAlphaTextBox2.Text, CultureInfo.InvariantCulture)
                End If
                If Not Single.TryParse(StepsizeTextBox3.Text, tmp) Then
                    MsgBox("Invalid input for stepsize - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                    noteCalcAlpaLb.Text = "Stepsize is not a number?"
                Else
                    If StepsizeTextBox3.Text.Contains(",") Then
                        StepsizeTextBox3.Text = StepsizeTextBox3.Text.Replace(",", ".")
                    End If
                    stepsizeAlpha2 = Convert.ToSingle(StepsizeTextBox3.Text, CultureInfo.InvariantCulture)
                End If
            End If
            ' MSMInstance() returns Nothing, after showing its own message, when no spectrometer
            ' instance exists.
            Alpha2 = special_function.sc30T_calcAlpha2(mysc30Twrap, MSMInstance(), MinAlpha2, MaxAlpha2, stepsizeAlpha2, XRefWave, YRefWave, calctypeComboBox.SelectedIndex)
            If calctypeComboBox.SelectedIndex < 3 Then
                'Check if Alpha is less of limit values
                If Alpha2 <= MinAlpha2 Or Alpha2 >= MaxAlpha2 Then
                    noteCalcAlpaLb.Text = "alpha² at limits!"
                    MsgBox("alpha² at limits, change limits and repeat it or maybe alpha² calc. not right?", MsgBoxStyle.Information, "SPECview 7")
                ElseIf Alpha2 > MinAlpha2 Then
                    noteCalcAlpaLb.Text = "Alpha² calculated: " + Alpha2.ToString + "!"
                Else
                    MsgBox("Can´t calculate Alpha² value - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                    Alpha2 = 0
                End If
                ' The result only goes into AlphaTextBox4. It is stored when OK runs
                ' check_input_values and that routine parses this text box.
                AlphaTextBox4.Text = Alpha2.ToString
            Else
                AlphaTextBox4.Text = Alpha2.ToString
                noteCalcAlpaLb.Text = "Alpha² direct calc.(middle value): " + Alpha2.ToString
                MsgBox("SC30T: Alpha2 is middle value=" + Alpha2.ToString + "(Min-Max=)" + MinAlpha2.ToString + "-" + MaxAlpha2.ToString + " - Alpha²*I saved in- " + SaveFileDialog1.FileName, MsgBoxStyle.Information, "SPECview 7")
                ' For index 3 the min/max boxes are refilled with the local MinAlpha2/MaxAlpha2
                ' values as they stand after the calculation call.
                MinAlphaTextBox1.Text = MinAlpha2.ToString
                MaxAlphaTextBox2.Text = MaxAlpha2.ToString
            End If
        Catch ex As Exception
            MsgBox("Error " + ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 after a successful read and 0 for a missing file or an exception; XRef, YRef and
    ''' RefSize are passed back ByRef. The data series are taken as interleaved, so curve k has X in
    ''' series 2k and Y in series 2k+1.
    ''' </summary>
    Private Function ReadRefSampleSpectrum_FileXY(ByRef XRef As Single(), ByRef YRef As Single(), ByRef RefSize As Integer) As Integer
        ReadRefSampleSpectrum_FileXY = 0
        Dim filename As String = "?"
        filename = refSampleTextBox.Text
        Dim refFile As String = Path.GetFileName(filename)
        noteCalcAlpaLb.Text = "try to read " + refFile
        RefSize = 0
        If IO.File.Exists(filename) Then
            Try
                Dim worksheets_names As New List(Of String)
                Dim curve_names As New List(Of String)
                Dim all_data_series_data As New List(Of List(Of Double))
                ' The extension test uses Contains on the whole path, and ".xls" also matches
                ' ".xlsx". For an unsupported extension the lists stay empty, the result is still
                ' set to 1, and then indexing series 0 throws into the Catch, which resets the
                ' result to 0.
                If filename.Contains(".txt") Then
                    special_function.ReadTxtFileData(filename, worksheets_names, curve_names, all_data_series_data)
                ElseIf filename.Contains(".xlsx") Or filename.Contains(".xls") Then
                    special_function.ReadExcelFileData(filename, worksheets_names, curve_names, all_data_series_data)
                Else
                    MsgBox("No support for read in file " & refFile & ", file extension must be .txt or .xlsx!" & "", MsgBoxStyle.Information)
                End If
                ReadRefSampleSpectrum_FileXY = 1
                noteCalcAlpaLb.Text = refFile + " was read!"
                Dim select_spectra As Integer = 0
                Dim xRefwave As Integer
                Dim yRefwave As Integer
                ' A choice is offered only when the file holds more than one worksheet name.
                ' Answering No, or checking zero or several entries in the list dialog, keeps
                ' curve 0.
                If worksheets_names.Count > 1 Then
                    MsgBox("In file" + refFile + " there are more curves than 1-please select the reference curve", MsgBoxStyle.Information)
                    Dim dialog_result As DialogResult = MessageBox.Show("Selection=Yes, Selection of 1.curve=No", "Selection of reference curve for comparision in file" & refFile & "!", MessageBoxButtons.YesNo)
                    If dialog_result = Windows.Forms.DialogResult.Yes Then
                        ' Display the form as a modal dialog box.
                        list_graph_series.cb_graph_list.Items.Clear()
                        For i = 0 To worksheets_names.Count - 1
                            list_graph_series.cb_graph_list.Items.Add(worksheets_names(i))
                        Next
                        list_graph_series.Text = "Select the series to be copied as Reference"
                        list_graph_series.chb_check_all.CheckState = System.Windows.Forms.CheckState.Unchecked
                        list_graph_series.uncheck_all_entries()

                        list_graph_series.ShowDialog()
                        If list_graph_series.cb_graph_list.CheckedItems.Count = 0 Or list_graph_series.cb_graph_list.CheckedItems.Count > 1 Then
                            MsgBox("1. curve as the reference curve is taken cause wrong selection!", MsgBoxStyle.Information)
                        Else
                            select_spectra = list_graph_series.cb_graph_list.CheckedIndices(0)
                        End If
                    End If
                End If
                ' Example: selecting curve 1 reads X from series 2 and Y from series 3.
                xRefwave = 2 * select_spectra
                yRefwave = 2 * select_spectra + 1
                ' Each Double goes through a string and back to Single; CStr and Single.Parse both
                ' use the current culture, so the round trip stays consistent.
                XRef = Array.ConvertAll(Of Double, Single)(all_data_series_data(xRefwave).ToArray(), Function(v As Double) Single.Parse(CStr(v)))
                YRef = Array.ConvertAll(Of Double, Single)(all_data_series_data(yRefwave).ToArray(), Function(v As Double) Single.Parse(CStr(v)))
                ' RefSize is the length of the X series only.
                RefSize = all_data_series_data(xRefwave).Count
            Catch ex As Exception
                MsgBox("Error in read" + refFile + " ->" + ex.ToString, MsgBoxStyle.Exclamation)
                ReadRefSampleSpectrum_FileXY = 0
            End Try
        Else
            MsgBox("File " + filename + " not found! - Read SC30T_ReadRefSampleSpectrum", MsgBoxStyle.Critical)
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Converts a pixel to a wavelength with the cubic p0 + p1·pix + p2·pix² + p3·pix³, computed in
    ''' Double and then cast to Single. For example, p0=300, p1=0.5, p2=p3=0 and pix=100 give 350.
    ''' </summary>
    Private Function GetWav(ByVal pix As Single, ByVal p0 As Double, _
                            ByVal p1 As Double, ByVal p2 As Double, _
                            ByVal p3 As Double) As Single
        GetWav = CType(p0 + p1 * CType(pix, Double) + _
            p2 * Pow(CType(pix, Double), 2) + _
            p3 * Pow(CType(pix, Double), 3), Single)
    End Function

    ''' <summary>
    ''' Uses the same cubic as GetWav, with the fit coefficients of the current spectrometer;
    ''' MSMInstance() is called once for each coefficient.
    ''' </summary>
    Private Function GetWavMSM(ByVal pix As Single) As Single
        Dim p0 As Double = MSMInstance().general_properties._fit_0
        Dim p1 As Double = MSMInstance().general_properties._fit_1
        Dim p2 As Double = MSMInstance().general_properties._fit_2
        Dim p3 As Double = MSMInstance().general_properties._fit_3
        GetWavMSM = CType(p0 + p1 * CType(pix, Double) + _
                          p2 * Pow(CType(pix, Double), 2) + _
                          p3 * Pow(CType(pix, Double), 3), Single)
    End Function

    ''' <summary>
    ''' Inverse of GetWavMSM by search. Each whole pixel i starts an inner walk in subpixsteps that
    ''' continues while the wavelength error stays within wavemaxdiff and does not grow. The first
    ''' rise in error ends both loops. Example with 300+0.5·pix, target 350, step 0.5 and tolerance
    ''' 1: the walk from 98 passes errors 1, 0.75, 0.5, 0.25, 0, rises at 100.5, and returns 100.
    ''' The result is 0 if no pixel comes within the tolerance.
    ''' </summary>
    Private Function GetPixMSM(ByVal wav_s As Single, ByVal total_pixels As Integer, ByVal subpixsteps As Single, ByVal wavemaxdiff As Single) As Single
        Dim value_correct As Boolean = False
        Dim returnval As Single = 0.0
        Dim pixIndex As Single = 0
        Dim i As Integer = 0
        Dim act_diff As Single = 1.0

        While (pixIndex < total_pixels) AndAlso Not value_correct
            act_diff = Abs(wav_s - GetWavMSM(i))
            Dim prev_diff = act_diff
            pixIndex = i
            While (act_diff <= wavemaxdiff) AndAlso (act_diff <= prev_diff) AndAlso Not value_correct
                act_diff = Abs(wav_s - GetWavMSM(pixIndex))
                If (act_diff <= prev_diff) Then
                    prev_diff = act_diff
                    returnval = pixIndex
                Else
                    value_correct = True
                End If
                pixIndex = pixIndex + subpixsteps
            End While
            i += 1
        End While

        Return returnval
    End Function

    ''' <summary>
    ''' Fits y = a·x² + b·x + c through three points and returns the vertex x = −b/(2a). Example:
    ''' (0,0), (1,1), (2,0) give a=−1 and b=2, so the result is 1. Repeated X values or collinear
    ''' points (a=0) yield an infinite or NaN result, since Single division does not throw.
    ''' </summary>
    Private Function getHighPoint(ByVal p1 As PointF, ByVal p2 As PointF, ByVal p3 As PointF) As Single
        Dim a As Single = 0
        Dim b As Single = 0
        a = (p1.X * (p3.Y - p2.Y) + p2.X * (p1.Y - p3.Y) + p3.X * (p2.Y - p1.Y)) / ((p1.X - p2.X) * (p1.X - p3.X) * (p2.X - p3.X))
        b = (p2.Y - p1.Y) / (p2.X - p1.X) - a * (p1.X + p2.X)
        Return (-b / (2 * a))
    End Function

    ''' <summary>
    ''' The stored delimiter is the letter "t" for tab, not a tab character, and this must stay in
    ''' step with setSC30TSetting_Delimiter. Any other stored value leaves the combo box unchanged.
    ''' </summary>
    Private Sub startsetDelimiterCB()
        If SC30TSet.Default.AMatrixDelimiter = "t" Then
            delimiterComboBox.SelectedItem = "Tabstop"
        ElseIf SC30TSet.Default.AMatrixDelimiter = "," Then
            delimiterComboBox.SelectedItem = "Comma"
        End If
    End Sub
    Private Sub setSC30TSetting_Delimiter()
        ' SelectedItem is an Object compared with a string. With nothing selected, neither branch
        ' matches and the stored delimiter keeps its old value.
        If delimiterComboBox.SelectedItem = "Tabstop" Then
            SC30TSet.Default.AMatrixDelimiter = "t"c
        ElseIf delimiterComboBox.SelectedItem = "Comma" Then
            SC30TSet.Default.AMatrixDelimiter = ","c
        End If
    End Sub

    Private Sub ChooseAMatrixButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseAMatrixButton.Click
        ' This only fills the text box; the file is copied when OK runs the A-matrix branch of
        ' check_input_values.
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = DialogResult.OK Then
            Dim strfilename As String = OpenFileDialog1.FileName
            AMatrixTB.Text = strfilename
        End If
    End Sub
    'Pixel to wavelength
    Private Sub calcWaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calcWaveButton.Click
        Dim tmp As Single = 0
        Dim fac_p0 As Double = 0
        Dim checkOK As Boolean = True
        Dim StartPix As Single = 0
        Dim EndPix As Single = 0
        Dim p0 As Double = 0
        Dim p1 As Double = 0
        Dim p2 As Double = 0
        Dim p3 As Double = 0
        If AmatrixP0TB.Text.Equals("") Then
            MsgBox("No P0?-(Pix to Wav)", MsgBoxStyle.Critical)
            checkOK = False
        Else
            If Not Single.TryParse(AmatrixP0TB.Text, fac_p0) Then
                MsgBox("Invalid Polynom Par.0 from A-matrix- " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                checkOK = False
            Else
                p0 = Convert.ToDouble(AmatrixP0TB.Text)
            End If
        End If
        If AmatrixP1TB.Text.Equals("") Then
            MsgBox("No P1?-(Pix to Wav)", MsgBoxStyle.Critical)
            checkOK = False
        Else
            If Not Single.TryParse(AmatrixP1TB.Text, fac_p0) Then
                MsgBox("Invalid Polynom Par.1 from A-matrix- " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                checkOK = False
            Else
                p1 = Convert.ToDouble(AmatrixP1TB.Text)
            End If
        End If
        If AmatrixP2TB.Text.Equals("") Then
            MsgBox("No P2?-(Pix to Wav)", MsgBoxStyle.Critical)
            checkOK = False
        Else
            If Not Single.TryParse(AmatrixP2TB.Text, fac_p0) Then
                MsgBox("Invalid Polynom Par.2 from A-matrix- " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                checkOK = False
            Else
                p2 = Convert.ToDouble(AmatrixP2TB.Text)
            End If
        End If
        If AmatrixP3TB.Text.Equals("") Then
            MsgBox("No P3?-(Pix to Wav)", MsgBoxStyle.Information)
            AmatrixP3TB.Text = "0"
        End If
        If Not Single.TryParse(AmatrixP3TB.Text, fac_p0) Then
            MsgBox("Invalid Polynom Par.3 from A-matrix- " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
            checkOK = False
        Else
            p3 = Convert.ToDouble(AmatrixP3TB.Text)
        End If

        'Start and end pixel
        If checkOK Then
            If StartAPixTB.Text.Equals("") Then
                MsgBox("No Start Pixel input of 1. value from A!", MsgBoxStyle.Critical)
                checkOK = False
                ' The start pixel is set to "0", but checkOK is already False, so no conversion
                ' follows.
                StartAPixTB.Text = "0"
            Else
                If Not Single.TryParse(StartAPixTB.Text, tmp) Then
                    MsgBox("Invalid A-Matrix Start - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                    checkOK = False
                Else
                    StartPix = Convert.ToSingle(StartAPixTB.Text)
                End If
            End If
            If EndAPixTB.Text.Equals("") Then
                MsgBox("No End Pixel input of last value from A!", MsgBoxStyle.Critical, "Save A-Matrix")
                checkOK = False
            Else
                If Not Single.TryParse(EndAPixTB.Text, tmp) Then
                    MsgBox("Invalid A-Matrix End - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                    checkOK = False
                Else
                    EndPix = Convert.ToSingle(EndAPixTB.Text)
                End If
            End If
        End If
        'pixel -> wav
        If checkOK Then
            Dim StartWav As Single = GetWav(StartPix, p0, p1, p2, p3)
            Dim EndWav As Single = GetWav(EndPix, p0, p1, p2, p3)
            startWaveTextBox.Text = StartWav.ToString
            endWaveTextBox.Text = EndWav.ToString
            ' CInt rounds half to even, so a start pixel of 10.5 is shown as 10 and 11.5 as 12.
            StartAPixTB.Text = CStr(CInt(StartPix))
            EndAPixTB.Text = CStr(CInt(EndPix))
        End If
    End Sub
    ''' <summary>
    ''' Chooses the device in the same order as setSc30TWrap. It returns Nothing when no instance
    ''' exists; if neither mode flag is set, it returns Nothing without showing any message.
    ''' </summary>
    Private Function MSMInstance() As spectrometer_communication
        MSMInstance = Nothing
        Dim mynomeasdone As Boolean = False
        Try
            If GUI.bool_simple_mode Then
                If Not GUI.instance_common_spectrometer Is Nothing Then
                    MSMInstance = GUI.instance_common_spectrometer
                Else
                    mynomeasdone = True
                End If
            ElseIf GUI.bool_extended_mode Then
                If Not GUI.instance_uv_vis_spectrometer Is Nothing Then
                    MSMInstance = GUI.instance_uv_vis_spectrometer
                ElseIf Not GUI.instance_nir_spectrometer Is Nothing Then
                    MSMInstance = GUI.instance_nir_spectrometer
                Else
                    mynomeasdone = True
                End If
            End If
            If mynomeasdone Then
                MsgBox("No MSM instance-maybe MSM not connected?", MsgBoxStyle.Critical, "MSM_Instance (SC30T)")
                Exit Function
            End If
        Catch ex As Exception
            MsgBox("Error : no MSM?: " + ex.ToString, MsgBoxStyle.Exclamation, "MSM_Instance (SC30T)")
        End Try
    End Function
    'input as begin
    Private Function getSampleOutput(ByVal withSC30T As Boolean) As Single()
        ' Chooses one of six MSM arrays by three flags: raw versus processed (GUI.bool_sampleRaw),
        ' absorbance versus transmission (TransmCheckBox), and with or without SC30T. For a
        ' Nothing array the message is shown, and Array.ConvertAll below then throws
        ' ArgumentNullException.
        Dim output_spectrum As Double()
        If GUI.bool_sampleRaw Then
            If withSC30T Then
                output_spectrum = MSMInstance().rawsample_output_with_SC30T
            Else
                output_spectrum = MSMInstance().rawsample_output_from_spectrometer_restructured
            End If
        Else
            If Not TransmCheckBox.Checked Then
                If withSC30T Then
                    output_spectrum = MSMInstance().absorbance_output_with_SC30T
                Else
                    output_spectrum = MSMInstance().absorbance_output_from_spectrometer_restructured
                End If
            Else
                If withSC30T Then
                    output_spectrum = MSMInstance().transmission_output_with_SC30T
                Else
                    output_spectrum = MSMInstance().transmission_output_from_spectrometer_restructured
                End If
            End If
        End If
        If output_spectrum Is Nothing Then
            MsgBox("No Sample Spectrum from MSM available, please measure sample (without Sc30T) before in wavelength! - MSM_Input Spectrum", MsgBoxStyle.Critical, "SPECview 7")
        End If
        getSampleOutput = Array.ConvertAll(Of Double, Single)(output_spectrum, Function(v As Double) Single.Parse(CStr(v)))
    End Function

    Private Sub calctypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calctypeComboBox.SelectedIndexChanged
        ' Index 3 hides the range fields, which matches calcAlphaButton_Click skipping their
        ' parsing for that index.
        If calctypeComboBox.SelectedIndex = 3 Then
            Label1.Hide()
            MinAlphaTextBox1.Hide()
            Label2.Hide()
            MaxAlphaTextBox2.Hide()
            Label3.Hide()
            StepsizeTextBox3.Hide()
        Else
            Label1.Show()
            MinAlphaTextBox1.Show()
            Label2.Show()
            MaxAlphaTextBox2.Show()
            Label3.Show()
            StepsizeTextBox3.Show()
        End If
    End Sub
    Private Sub A2ViewCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A2ViewCheckBox.CheckedChanged
        ' The alpha text is copied to the main window only at the moment the box is checked; later
        ' edits appear there only after it is checked again.
        If A2ViewCheckBox.Checked Then
            GUI.SC30TGroupBox.Visible = True
            GUI.SC30T_A2Label.Visible = True
            GUI.A2TextBox.Text = AlphaTextBox4.Text
            GUI.A2TextBox.Visible = True
        Else
            GUI.SC30TGroupBox.Visible = False
            GUI.SC30T_A2Label.Visible = False
            GUI.A2TextBox.Visible = False
        End If
    End Sub

    Private Sub percTransmTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles percTransmTextBox.TextChanged
        Dim perc As Single
        ' Parsed with the invariant culture after commas become points; text that does not parse
        ' leaves the absorbance label as it was.
        If Not Single.TryParse(percTransmTextBox.Text.Replace(",", "."), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, perc) Then
            Exit Sub
        End If
        ' Converts percent transmission to absorbance with A = −log10(T/100): 10 % gives 1 and 1 %
        ' gives 2, while 0 % gives log10(0) = −∞ and so shows +Infinity.
        Dim absorb As Single = CSng(-Math.Log10(perc / 100))
        Max_AU_Val.Text = absorb.ToString(CultureInfo.InvariantCulture)
    End Sub
End Class
