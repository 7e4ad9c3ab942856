<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SC30T_settings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CalcAlphaRadioButton1 = New System.Windows.Forms.RadioButton()
        Me.AlphaDirectRadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MinAlphaTextBox1 = New System.Windows.Forms.TextBox()
        Me.MaxAlphaTextBox2 = New System.Windows.Forms.TextBox()
        Me.StepsizeTextBox3 = New System.Windows.Forms.TextBox()
        Me.AlphaTextBox4 = New System.Windows.Forms.TextBox()
        Me.OKButton1 = New System.Windows.Forms.Button()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.AMatrixLabel = New System.Windows.Forms.Label()
        Me.AMatrixTB = New System.Windows.Forms.TextBox()
        Me.EndLabel = New System.Windows.Forms.Label()
        Me.delimLabel = New System.Windows.Forms.Label()
        Me.StartLabel = New System.Windows.Forms.Label()
        Me.StartAPixTB = New System.Windows.Forms.TextBox()
        Me.EndAPixTB = New System.Windows.Forms.TextBox()
        Me.doNormCheckBox = New System.Windows.Forms.CheckBox()
        Me.calcAlphaButton = New System.Windows.Forms.Button()
        Me.noteCalcAlpaLb = New System.Windows.Forms.Label()
        Me.AmatNoteLabel = New System.Windows.Forms.Label()
        Me.AP0Label = New System.Windows.Forms.Label()
        Me.AmatrixP0TB = New System.Windows.Forms.TextBox()
        Me.AP1Label = New System.Windows.Forms.Label()
        Me.AP2Label = New System.Windows.Forms.Label()
        Me.AmatrixP1TB = New System.Windows.Forms.TextBox()
        Me.AmatrixP2TB = New System.Windows.Forms.TextBox()
        Me.SC30T_Amat_RadioButton = New System.Windows.Forms.RadioButton()
        Me.AP3Label = New System.Windows.Forms.Label()
        Me.AmatrixP3TB = New System.Windows.Forms.TextBox()
        Me.ChooseAMatrixButton = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.delimiterComboBox = New System.Windows.Forms.ComboBox()
        Me.refSampleButton = New System.Windows.Forms.Button()
        Me.refSampleTextBox = New System.Windows.Forms.TextBox()
        Me.refSampleLabel = New System.Windows.Forms.Label()
        Me.stLabel = New System.Windows.Forms.Label()
        Me.resLabel = New System.Windows.Forms.Label()
        Me.startWaveLabel = New System.Windows.Forms.Label()
        Me.endWaveLabel = New System.Windows.Forms.Label()
        Me.startWaveTextBox = New System.Windows.Forms.TextBox()
        Me.endWaveTextBox = New System.Windows.Forms.TextBox()
        Me.calcWaveButton = New System.Windows.Forms.Button()
        Me.SWonoffRadioButton = New System.Windows.Forms.RadioButton()
        Me.doFactorizeCheckBox = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TransmCheckBox = New System.Windows.Forms.CheckBox()
        Me.calctypeComboBox = New System.Windows.Forms.ComboBox()
        Me.detectorComboBox1 = New System.Windows.Forms.ComboBox()
        Me.SC30T_SW_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Auto_A_SelectCheckBox = New System.Windows.Forms.CheckBox()
        Me.A2ViewCheckBox = New System.Windows.Forms.CheckBox()
        Me.cleanMaxSampleTransmCheckBox = New System.Windows.Forms.CheckBox()
        Me.cleanMinTransCheckBox = New System.Windows.Forms.CheckBox()
        Me.percTransmTextBox = New System.Windows.Forms.TextBox()
        Me.percTransmLabel = New System.Windows.Forms.Label()
        Me.MinAbsorbLabel = New System.Windows.Forms.Label()
        Me.Max_AU_Val = New System.Windows.Forms.Label()
        Me.NegativeRefCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(425, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Minimum Alpha²"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(425, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Maximum Alpha²"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(425, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Step size"
        '
        'CalcAlphaRadioButton1
        '
        Me.CalcAlphaRadioButton1.AutoSize = True
        Me.CalcAlphaRadioButton1.Location = New System.Drawing.Point(32, 72)
        Me.CalcAlphaRadioButton1.Name = "CalcAlphaRadioButton1"
        Me.CalcAlphaRadioButton1.Size = New System.Drawing.Size(104, 21)
        Me.CalcAlphaRadioButton1.TabIndex = 3
        Me.CalcAlphaRadioButton1.Text = "Calc.  Alpha"
        Me.CalcAlphaRadioButton1.UseVisualStyleBackColor = True
        '
        'AlphaDirectRadioButton2
        '
        Me.AlphaDirectRadioButton2.AutoSize = True
        Me.AlphaDirectRadioButton2.Checked = True
        Me.AlphaDirectRadioButton2.Location = New System.Drawing.Point(32, 37)
        Me.AlphaDirectRadioButton2.Name = "AlphaDirectRadioButton2"
        Me.AlphaDirectRadioButton2.Size = New System.Drawing.Size(141, 21)
        Me.AlphaDirectRadioButton2.TabIndex = 4
        Me.AlphaDirectRadioButton2.TabStop = True
        Me.AlphaDirectRadioButton2.Text = "Direct Input Alpha"
        Me.AlphaDirectRadioButton2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(425, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 17)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Alpha²"
        '
        'MinAlphaTextBox1
        '
        Me.MinAlphaTextBox1.Location = New System.Drawing.Point(537, 72)
        Me.MinAlphaTextBox1.Name = "MinAlphaTextBox1"
        Me.MinAlphaTextBox1.Size = New System.Drawing.Size(47, 22)
        Me.MinAlphaTextBox1.TabIndex = 6
        Me.MinAlphaTextBox1.Text = "0.1"
        '
        'MaxAlphaTextBox2
        '
        Me.MaxAlphaTextBox2.Location = New System.Drawing.Point(539, 101)
        Me.MaxAlphaTextBox2.Name = "MaxAlphaTextBox2"
        Me.MaxAlphaTextBox2.Size = New System.Drawing.Size(47, 22)
        Me.MaxAlphaTextBox2.TabIndex = 7
        Me.MaxAlphaTextBox2.Text = "2.5"
        '
        'StepsizeTextBox3
        '
        Me.StepsizeTextBox3.Location = New System.Drawing.Point(539, 129)
        Me.StepsizeTextBox3.Name = "StepsizeTextBox3"
        Me.StepsizeTextBox3.Size = New System.Drawing.Size(47, 22)
        Me.StepsizeTextBox3.TabIndex = 8
        Me.StepsizeTextBox3.Text = "0.1"
        '
        'AlphaTextBox4
        '
        Me.AlphaTextBox4.Location = New System.Drawing.Point(539, 38)
        Me.AlphaTextBox4.Name = "AlphaTextBox4"
        Me.AlphaTextBox4.Size = New System.Drawing.Size(47, 22)
        Me.AlphaTextBox4.TabIndex = 9
        Me.AlphaTextBox4.Text = "0.85"
        '
        'OKButton1
        '
        Me.OKButton1.Location = New System.Drawing.Point(20, 606)
        Me.OKButton1.Name = "OKButton1"
        Me.OKButton1.Size = New System.Drawing.Size(75, 23)
        Me.OKButton1.TabIndex = 10
        Me.OKButton1.Text = "O.K."
        Me.OKButton1.UseVisualStyleBackColor = True
        '
        'CancelButton2
        '
        Me.CancelButton2.Location = New System.Drawing.Point(101, 606)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton2.TabIndex = 11
        Me.CancelButton2.Text = "Cancel"
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'AMatrixLabel
        '
        Me.AMatrixLabel.AutoSize = True
        Me.AMatrixLabel.Location = New System.Drawing.Point(32, 251)
        Me.AMatrixLabel.Name = "AMatrixLabel"
        Me.AMatrixLabel.Size = New System.Drawing.Size(59, 17)
        Me.AMatrixLabel.TabIndex = 38
        Me.AMatrixLabel.Text = "A-Matrix"
        '
        'AMatrixTB
        '
        Me.AMatrixTB.Location = New System.Drawing.Point(97, 246)
        Me.AMatrixTB.Name = "AMatrixTB"
        Me.AMatrixTB.Size = New System.Drawing.Size(489, 22)
        Me.AMatrixTB.TabIndex = 39
        '
        'EndLabel
        '
        Me.EndLabel.AutoSize = True
        Me.EndLabel.Location = New System.Drawing.Point(201, 398)
        Me.EndLabel.Name = "EndLabel"
        Me.EndLabel.Size = New System.Drawing.Size(55, 17)
        Me.EndLabel.TabIndex = 40
        Me.EndLabel.Text = "End Pix"
        '
        'delimLabel
        '
        Me.delimLabel.AutoSize = True
        Me.delimLabel.Location = New System.Drawing.Point(32, 287)
        Me.delimLabel.Name = "delimLabel"
        Me.delimLabel.Size = New System.Drawing.Size(63, 17)
        Me.delimLabel.TabIndex = 41
        Me.delimLabel.Text = "Delimiter"
        '
        'StartLabel
        '
        Me.StartLabel.AutoSize = True
        Me.StartLabel.Location = New System.Drawing.Point(32, 398)
        Me.StartLabel.Name = "StartLabel"
        Me.StartLabel.Size = New System.Drawing.Size(60, 17)
        Me.StartLabel.TabIndex = 42
        Me.StartLabel.Text = "Start Pix"
        '
        'StartAPixTB
        '
        Me.StartAPixTB.Location = New System.Drawing.Point(97, 395)
        Me.StartAPixTB.Name = "StartAPixTB"
        Me.StartAPixTB.Size = New System.Drawing.Size(100, 22)
        Me.StartAPixTB.TabIndex = 43
        '
        'EndAPixTB
        '
        Me.EndAPixTB.Location = New System.Drawing.Point(262, 395)
        Me.EndAPixTB.Name = "EndAPixTB"
        Me.EndAPixTB.Size = New System.Drawing.Size(100, 22)
        Me.EndAPixTB.TabIndex = 45
        '
        'doNormCheckBox
        '
        Me.doNormCheckBox.AutoSize = True
        Me.doNormCheckBox.Checked = True
        Me.doNormCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.doNormCheckBox.Location = New System.Drawing.Point(214, 289)
        Me.doNormCheckBox.Name = "doNormCheckBox"
        Me.doNormCheckBox.Size = New System.Drawing.Size(84, 21)
        Me.doNormCheckBox.TabIndex = 46
        Me.doNormCheckBox.Text = "do Norm"
        Me.doNormCheckBox.UseVisualStyleBackColor = True
        '
        'calcAlphaButton
        '
        Me.calcAlphaButton.Location = New System.Drawing.Point(414, 157)
        Me.calcAlphaButton.Name = "calcAlphaButton"
        Me.calcAlphaButton.Size = New System.Drawing.Size(172, 24)
        Me.calcAlphaButton.TabIndex = 47
        Me.calcAlphaButton.Text = "Calculate Alpha²- Value"
        Me.calcAlphaButton.UseVisualStyleBackColor = True
        '
        'noteCalcAlpaLb
        '
        Me.noteCalcAlpaLb.AutoSize = True
        Me.noteCalcAlpaLb.Location = New System.Drawing.Point(32, 157)
        Me.noteCalcAlpaLb.Name = "noteCalcAlpaLb"
        Me.noteCalcAlpaLb.Size = New System.Drawing.Size(21, 17)
        Me.noteCalcAlpaLb.TabIndex = 48
        Me.noteCalcAlpaLb.Text = "->"
        '
        'AmatNoteLabel
        '
        Me.AmatNoteLabel.AutoSize = True
        Me.AmatNoteLabel.Location = New System.Drawing.Point(32, 220)
        Me.AmatNoteLabel.Name = "AmatNoteLabel"
        Me.AmatNoteLabel.Size = New System.Drawing.Size(21, 17)
        Me.AmatNoteLabel.TabIndex = 49
        Me.AmatNoteLabel.Text = "->"
        '
        'AP0Label
        '
        Me.AP0Label.AutoSize = True
        Me.AP0Label.Location = New System.Drawing.Point(32, 433)
        Me.AP0Label.Name = "AP0Label"
        Me.AP0Label.Size = New System.Drawing.Size(49, 17)
        Me.AP0Label.TabIndex = 51
        Me.AP0Label.Text = "Pol P0"
        '
        'AmatrixP0TB
        '
        Me.AmatrixP0TB.Location = New System.Drawing.Point(95, 428)
        Me.AmatrixP0TB.Name = "AmatrixP0TB"
        Me.AmatrixP0TB.Size = New System.Drawing.Size(100, 22)
        Me.AmatrixP0TB.TabIndex = 52
        '
        'AP1Label
        '
        Me.AP1Label.AutoSize = True
        Me.AP1Label.Location = New System.Drawing.Point(207, 433)
        Me.AP1Label.Name = "AP1Label"
        Me.AP1Label.Size = New System.Drawing.Size(49, 17)
        Me.AP1Label.TabIndex = 54
        Me.AP1Label.Text = "Pol P1"
        '
        'AP2Label
        '
        Me.AP2Label.AutoSize = True
        Me.AP2Label.Location = New System.Drawing.Point(380, 433)
        Me.AP2Label.Name = "AP2Label"
        Me.AP2Label.Size = New System.Drawing.Size(49, 17)
        Me.AP2Label.TabIndex = 55
        Me.AP2Label.Text = "Pol P2"
        '
        'AmatrixP1TB
        '
        Me.AmatrixP1TB.Location = New System.Drawing.Point(262, 428)
        Me.AmatrixP1TB.Name = "AmatrixP1TB"
        Me.AmatrixP1TB.Size = New System.Drawing.Size(100, 22)
        Me.AmatrixP1TB.TabIndex = 56
        '
        'AmatrixP2TB
        '
        Me.AmatrixP2TB.Location = New System.Drawing.Point(435, 428)
        Me.AmatrixP2TB.Name = "AmatrixP2TB"
        Me.AmatrixP2TB.Size = New System.Drawing.Size(100, 22)
        Me.AmatrixP2TB.TabIndex = 57
        '
        'SC30T_Amat_RadioButton
        '
        Me.SC30T_Amat_RadioButton.AutoSize = True
        Me.SC30T_Amat_RadioButton.Location = New System.Drawing.Point(32, 196)
        Me.SC30T_Amat_RadioButton.Name = "SC30T_Amat_RadioButton"
        Me.SC30T_Amat_RadioButton.Size = New System.Drawing.Size(134, 21)
        Me.SC30T_Amat_RadioButton.TabIndex = 58
        Me.SC30T_Amat_RadioButton.TabStop = True
        Me.SC30T_Amat_RadioButton.Text = "Set new A-Matrix"
        Me.SC30T_Amat_RadioButton.UseVisualStyleBackColor = True
        '
        'AP3Label
        '
        Me.AP3Label.AutoSize = True
        Me.AP3Label.Location = New System.Drawing.Point(380, 461)
        Me.AP3Label.Name = "AP3Label"
        Me.AP3Label.Size = New System.Drawing.Size(49, 17)
        Me.AP3Label.TabIndex = 59
        Me.AP3Label.Text = "Pol P3"
        '
        'AmatrixP3TB
        '
        Me.AmatrixP3TB.Location = New System.Drawing.Point(435, 458)
        Me.AmatrixP3TB.Name = "AmatrixP3TB"
        Me.AmatrixP3TB.Size = New System.Drawing.Size(100, 22)
        Me.AmatrixP3TB.TabIndex = 60
        '
        'ChooseAMatrixButton
        '
        Me.ChooseAMatrixButton.Location = New System.Drawing.Point(495, 276)
        Me.ChooseAMatrixButton.Name = "ChooseAMatrixButton"
        Me.ChooseAMatrixButton.Size = New System.Drawing.Size(89, 45)
        Me.ChooseAMatrixButton.TabIndex = 61
        Me.ChooseAMatrixButton.Text = "Choose A-Matrix"
        Me.ChooseAMatrixButton.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'delimiterComboBox
        '
        Me.delimiterComboBox.FormattingEnabled = True
        Me.delimiterComboBox.Items.AddRange(New Object() {"Tabstop", "Comma"})
        Me.delimiterComboBox.Location = New System.Drawing.Point(97, 287)
        Me.delimiterComboBox.Name = "delimiterComboBox"
        Me.delimiterComboBox.Size = New System.Drawing.Size(100, 24)
        Me.delimiterComboBox.TabIndex = 68
        Me.ToolTip1.SetToolTip(Me.delimiterComboBox, "separation with delimiter in file")
        '
        'refSampleButton
        '
        Me.refSampleButton.Location = New System.Drawing.Point(222, 126)
        Me.refSampleButton.Name = "refSampleButton"
        Me.refSampleButton.Size = New System.Drawing.Size(181, 23)
        Me.refSampleButton.TabIndex = 63
        Me.refSampleButton.Text = "Choose Ref.-Sample-File"
        Me.refSampleButton.UseVisualStyleBackColor = True
        '
        'refSampleTextBox
        '
        Me.refSampleTextBox.Location = New System.Drawing.Point(123, 98)
        Me.refSampleTextBox.Name = "refSampleTextBox"
        Me.refSampleTextBox.Size = New System.Drawing.Size(280, 22)
        Me.refSampleTextBox.TabIndex = 64
        '
        'refSampleLabel
        '
        Me.refSampleLabel.AutoSize = True
        Me.refSampleLabel.Location = New System.Drawing.Point(32, 100)
        Me.refSampleLabel.Name = "refSampleLabel"
        Me.refSampleLabel.Size = New System.Drawing.Size(85, 17)
        Me.refSampleLabel.TabIndex = 65
        Me.refSampleLabel.Text = "Ref. Sample"
        '
        'stLabel
        '
        Me.stLabel.AutoSize = True
        Me.stLabel.Location = New System.Drawing.Point(12, 9)
        Me.stLabel.Name = "stLabel"
        Me.stLabel.Size = New System.Drawing.Size(60, 17)
        Me.stLabel.TabIndex = 66
        Me.stLabel.Text = "Choose:"
        '
        'resLabel
        '
        Me.resLabel.AutoSize = True
        Me.resLabel.Location = New System.Drawing.Point(29, 586)
        Me.resLabel.Name = "resLabel"
        Me.resLabel.Size = New System.Drawing.Size(21, 17)
        Me.resLabel.TabIndex = 67
        Me.resLabel.Text = "->"
        '
        'startWaveLabel
        '
        Me.startWaveLabel.AutoSize = True
        Me.startWaveLabel.Location = New System.Drawing.Point(32, 340)
        Me.startWaveLabel.Name = "startWaveLabel"
        Me.startWaveLabel.Size = New System.Drawing.Size(78, 17)
        Me.startWaveLabel.TabIndex = 69
        Me.startWaveLabel.Text = "Start Wave"
        '
        'endWaveLabel
        '
        Me.endWaveLabel.AutoSize = True
        Me.endWaveLabel.Location = New System.Drawing.Point(228, 342)
        Me.endWaveLabel.Name = "endWaveLabel"
        Me.endWaveLabel.Size = New System.Drawing.Size(73, 17)
        Me.endWaveLabel.TabIndex = 70
        Me.endWaveLabel.Text = "End Wave"
        '
        'startWaveTextBox
        '
        Me.startWaveTextBox.Location = New System.Drawing.Point(110, 337)
        Me.startWaveTextBox.Name = "startWaveTextBox"
        Me.startWaveTextBox.Size = New System.Drawing.Size(100, 22)
        Me.startWaveTextBox.TabIndex = 71
        '
        'endWaveTextBox
        '
        Me.endWaveTextBox.Location = New System.Drawing.Point(307, 337)
        Me.endWaveTextBox.Name = "endWaveTextBox"
        Me.endWaveTextBox.Size = New System.Drawing.Size(100, 22)
        Me.endWaveTextBox.TabIndex = 72
        '
        'calcWaveButton
        '
        Me.calcWaveButton.Location = New System.Drawing.Point(383, 388)
        Me.calcWaveButton.Name = "calcWaveButton"
        Me.calcWaveButton.Size = New System.Drawing.Size(152, 36)
        Me.calcWaveButton.TabIndex = 73
        Me.calcWaveButton.Text = "Calc Start/End Wave"
        Me.calcWaveButton.UseVisualStyleBackColor = True
        '
        'SWonoffRadioButton
        '
        Me.SWonoffRadioButton.AutoSize = True
        Me.SWonoffRadioButton.Location = New System.Drawing.Point(35, 486)
        Me.SWonoffRadioButton.Name = "SWonoffRadioButton"
        Me.SWonoffRadioButton.Size = New System.Drawing.Size(109, 21)
        Me.SWonoffRadioButton.TabIndex = 74
        Me.SWonoffRadioButton.TabStop = True
        Me.SWonoffRadioButton.Text = "Switch on/off"
        Me.SWonoffRadioButton.UseVisualStyleBackColor = True
        '
        'doFactorizeCheckBox
        '
        Me.doFactorizeCheckBox.AutoSize = True
        Me.doFactorizeCheckBox.Checked = True
        Me.doFactorizeCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.doFactorizeCheckBox.Location = New System.Drawing.Point(448, 501)
        Me.doFactorizeCheckBox.Name = "doFactorizeCheckBox"
        Me.doFactorizeCheckBox.Size = New System.Drawing.Size(88, 21)
        Me.doFactorizeCheckBox.TabIndex = 75
        Me.doFactorizeCheckBox.Text = "Factorize"
        Me.doFactorizeCheckBox.UseVisualStyleBackColor = True
        '
        'TransmCheckBox
        '
        Me.TransmCheckBox.AutoSize = True
        Me.TransmCheckBox.Checked = True
        Me.TransmCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TransmCheckBox.Location = New System.Drawing.Point(231, 74)
        Me.TransmCheckBox.Name = "TransmCheckBox"
        Me.TransmCheckBox.Size = New System.Drawing.Size(190, 21)
        Me.TransmCheckBox.TabIndex = 79
        Me.TransmCheckBox.Text = "Ref.Sample in Transm. %"
        Me.TransmCheckBox.UseVisualStyleBackColor = True
        '
        'calctypeComboBox
        '
        Me.calctypeComboBox.FormattingEnabled = True
        Me.calctypeComboBox.Items.AddRange(New Object() {"diff. in middle over spec.", "diff. in maximum peak", "diff. in middle over peaks", "direct"})
        Me.calctypeComboBox.Location = New System.Drawing.Point(222, 158)
        Me.calctypeComboBox.Name = "calctypeComboBox"
        Me.calctypeComboBox.Size = New System.Drawing.Size(181, 24)
        Me.calctypeComboBox.TabIndex = 80
        '
        'detectorComboBox1
        '
        Me.detectorComboBox1.FormattingEnabled = True
        Me.detectorComboBox1.Items.AddRange(New Object() {"S8378 (SDCM 2/3-UV-VIS)", "S11639 (SDCM3-UV-VIS)", "S13014 (SDCM4-UV-VIS)", "G1860 (SDCM3-NIR)", "G13913-1349 (SDCM4-NIR; 1.7µm cutoff)", "G13913-1350 (SDCM4-NIR; 1.7µm cutoff)", "G13913-1772 (SDCM4-NIR; 1.9µm cutoff)"})
        Me.detectorComboBox1.Location = New System.Drawing.Point(307, 285)
        Me.detectorComboBox1.Name = "detectorComboBox1"
        Me.detectorComboBox1.Size = New System.Drawing.Size(167, 24)
        Me.detectorComboBox1.TabIndex = 81
        '
        'SC30T_SW_CheckBox
        '
        Me.SC30T_SW_CheckBox.AutoSize = True
        Me.SC30T_SW_CheckBox.Checked = True
        Me.SC30T_SW_CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SC30T_SW_CheckBox.Location = New System.Drawing.Point(170, 503)
        Me.SC30T_SW_CheckBox.Name = "SC30T_SW_CheckBox"
        Me.SC30T_SW_CheckBox.Size = New System.Drawing.Size(100, 21)
        Me.SC30T_SW_CheckBox.TabIndex = 82
        Me.SC30T_SW_CheckBox.Text = "SC30T: On"
        Me.SC30T_SW_CheckBox.UseVisualStyleBackColor = True
        '
        'Auto_A_SelectCheckBox
        '
        Me.Auto_A_SelectCheckBox.AutoSize = True
        Me.Auto_A_SelectCheckBox.Checked = True
        Me.Auto_A_SelectCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Auto_A_SelectCheckBox.Location = New System.Drawing.Point(276, 503)
        Me.Auto_A_SelectCheckBox.Name = "Auto_A_SelectCheckBox"
        Me.Auto_A_SelectCheckBox.Size = New System.Drawing.Size(157, 21)
        Me.Auto_A_SelectCheckBox.TabIndex = 83
        Me.Auto_A_SelectCheckBox.Text = "Auto A-Matrix Select"
        Me.Auto_A_SelectCheckBox.UseVisualStyleBackColor = True
        '
        'A2ViewCheckBox
        '
        Me.A2ViewCheckBox.AutoSize = True
        Me.A2ViewCheckBox.Location = New System.Drawing.Point(231, 38)
        Me.A2ViewCheckBox.Name = "A2ViewCheckBox"
        Me.A2ViewCheckBox.Size = New System.Drawing.Size(122, 21)
        Me.A2ViewCheckBox.TabIndex = 84
        Me.A2ViewCheckBox.Text = "in main screen"
        Me.A2ViewCheckBox.UseVisualStyleBackColor = True
        '
        'cleanMaxSampleTransmCheckBox
        '
        Me.cleanMaxSampleTransmCheckBox.AutoSize = True
        Me.cleanMaxSampleTransmCheckBox.Checked = True
        Me.cleanMaxSampleTransmCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cleanMaxSampleTransmCheckBox.Location = New System.Drawing.Point(323, 531)
        Me.cleanMaxSampleTransmCheckBox.Name = "cleanMaxSampleTransmCheckBox"
        Me.cleanMaxSampleTransmCheckBox.Size = New System.Drawing.Size(210, 21)
        Me.cleanMaxSampleTransmCheckBox.TabIndex = 85
        Me.cleanMaxSampleTransmCheckBox.Text = "Max. Sample Transm.: 100%"
        Me.cleanMaxSampleTransmCheckBox.UseVisualStyleBackColor = True
        '
        'cleanMinTransCheckBox
        '
        Me.cleanMinTransCheckBox.AutoSize = True
        Me.cleanMinTransCheckBox.Checked = True
        Me.cleanMinTransCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cleanMinTransCheckBox.Location = New System.Drawing.Point(32, 531)
        Me.cleanMinTransCheckBox.Name = "cleanMinTransCheckBox"
        Me.cleanMinTransCheckBox.Size = New System.Drawing.Size(211, 21)
        Me.cleanMinTransCheckBox.TabIndex = 87
        Me.cleanMinTransCheckBox.Text = "Clean Min. Transm. Sample: "
        Me.cleanMinTransCheckBox.UseVisualStyleBackColor = True
        '
        'percTransmTextBox
        '
        Me.percTransmTextBox.Location = New System.Drawing.Point(240, 529)
        Me.percTransmTextBox.Name = "percTransmTextBox"
        Me.percTransmTextBox.Size = New System.Drawing.Size(39, 22)
        Me.percTransmTextBox.TabIndex = 90
        Me.percTransmTextBox.Text = "0.1"
        '
        'percTransmLabel
        '
        Me.percTransmLabel.AutoSize = True
        Me.percTransmLabel.Location = New System.Drawing.Point(285, 532)
        Me.percTransmLabel.Name = "percTransmLabel"
        Me.percTransmLabel.Size = New System.Drawing.Size(20, 17)
        Me.percTransmLabel.TabIndex = 91
        Me.percTransmLabel.Text = "%"
        '
        'MinAbsorbLabel
        '
        Me.MinAbsorbLabel.AutoSize = True
        Me.MinAbsorbLabel.Location = New System.Drawing.Point(32, 555)
        Me.MinAbsorbLabel.Name = "MinAbsorbLabel"
        Me.MinAbsorbLabel.Size = New System.Drawing.Size(64, 17)
        Me.MinAbsorbLabel.TabIndex = 92
        Me.MinAbsorbLabel.Text = "Max. AU:"
        '
        'Max_AU_Val
        '
        Me.Max_AU_Val.AutoSize = True
        Me.Max_AU_Val.Location = New System.Drawing.Point(101, 554)
        Me.Max_AU_Val.Name = "Max_AU_Val"
        Me.Max_AU_Val.Size = New System.Drawing.Size(16, 17)
        Me.Max_AU_Val.TabIndex = 93
        Me.Max_AU_Val.Text = "3"
        '
        'NegativeRefCheckBox
        '
        Me.NegativeRefCheckBox.AutoSize = True
        Me.NegativeRefCheckBox.Checked = True
        Me.NegativeRefCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NegativeRefCheckBox.Location = New System.Drawing.Point(323, 549)
        Me.NegativeRefCheckBox.Name = "NegativeRefCheckBox"
        Me.NegativeRefCheckBox.Size = New System.Drawing.Size(225, 21)
        Me.NegativeRefCheckBox.TabIndex = 94
        Me.NegativeRefCheckBox.Text = "Eclude neg. Ref. val. in sample"
        Me.NegativeRefCheckBox.UseVisualStyleBackColor = True
        '
        'SC30T_settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(627, 641)
        Me.Controls.Add(Me.NegativeRefCheckBox)
        Me.Controls.Add(Me.Max_AU_Val)
        Me.Controls.Add(Me.MinAbsorbLabel)
        Me.Controls.Add(Me.percTransmLabel)
        Me.Controls.Add(Me.percTransmTextBox)
        Me.Controls.Add(Me.cleanMinTransCheckBox)
        Me.Controls.Add(Me.cleanMaxSampleTransmCheckBox)
        Me.Controls.Add(Me.A2ViewCheckBox)
        Me.Controls.Add(Me.Auto_A_SelectCheckBox)
        Me.Controls.Add(Me.SC30T_SW_CheckBox)
        Me.Controls.Add(Me.detectorComboBox1)
        Me.Controls.Add(Me.calctypeComboBox)
        Me.Controls.Add(Me.TransmCheckBox)
        Me.Controls.Add(Me.doFactorizeCheckBox)
        Me.Controls.Add(Me.SWonoffRadioButton)
        Me.Controls.Add(Me.calcWaveButton)
        Me.Controls.Add(Me.endWaveTextBox)
        Me.Controls.Add(Me.startWaveTextBox)
        Me.Controls.Add(Me.endWaveLabel)
        Me.Controls.Add(Me.startWaveLabel)
        Me.Controls.Add(Me.delimiterComboBox)
        Me.Controls.Add(Me.resLabel)
        Me.Controls.Add(Me.stLabel)
        Me.Controls.Add(Me.refSampleLabel)
        Me.Controls.Add(Me.refSampleTextBox)
        Me.Controls.Add(Me.refSampleButton)
        Me.Controls.Add(Me.ChooseAMatrixButton)
        Me.Controls.Add(Me.AmatrixP3TB)
        Me.Controls.Add(Me.AP3Label)
        Me.Controls.Add(Me.SC30T_Amat_RadioButton)
        Me.Controls.Add(Me.AmatrixP2TB)
        Me.Controls.Add(Me.AmatrixP1TB)
        Me.Controls.Add(Me.AP2Label)
        Me.Controls.Add(Me.AP1Label)
        Me.Controls.Add(Me.AmatrixP0TB)
        Me.Controls.Add(Me.AP0Label)
        Me.Controls.Add(Me.AmatNoteLabel)
        Me.Controls.Add(Me.noteCalcAlpaLb)
        Me.Controls.Add(Me.calcAlphaButton)
        Me.Controls.Add(Me.doNormCheckBox)
        Me.Controls.Add(Me.EndAPixTB)
        Me.Controls.Add(Me.StartAPixTB)
        Me.Controls.Add(Me.StartLabel)
        Me.Controls.Add(Me.delimLabel)
        Me.Controls.Add(Me.EndLabel)
        Me.Controls.Add(Me.AMatrixTB)
        Me.Controls.Add(Me.AMatrixLabel)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.OKButton1)
        Me.Controls.Add(Me.AlphaTextBox4)
        Me.Controls.Add(Me.StepsizeTextBox3)
        Me.Controls.Add(Me.MaxAlphaTextBox2)
        Me.Controls.Add(Me.MinAlphaTextBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.AlphaDirectRadioButton2)
        Me.Controls.Add(Me.CalcAlphaRadioButton1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "SC30T_settings"
        Me.Text = "SC30T_settings"
        Me.ToolTip1.SetToolTip(Me, "Select electronic reference")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CalcAlphaRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents AlphaDirectRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MinAlphaTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MaxAlphaTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents StepsizeTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents AlphaTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents OKButton1 As System.Windows.Forms.Button
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents AMatrixLabel As System.Windows.Forms.Label
    Friend WithEvents AMatrixTB As System.Windows.Forms.TextBox
    Friend WithEvents EndLabel As System.Windows.Forms.Label
    Friend WithEvents delimLabel As System.Windows.Forms.Label
    Friend WithEvents StartLabel As System.Windows.Forms.Label
    Friend WithEvents StartAPixTB As System.Windows.Forms.TextBox
    Friend WithEvents EndAPixTB As System.Windows.Forms.TextBox
    Friend WithEvents doNormCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents calcAlphaButton As System.Windows.Forms.Button
    Friend WithEvents noteCalcAlpaLb As System.Windows.Forms.Label
    Friend WithEvents AmatNoteLabel As System.Windows.Forms.Label
    Friend WithEvents AP0Label As System.Windows.Forms.Label
    Friend WithEvents AmatrixP0TB As System.Windows.Forms.TextBox
    Friend WithEvents AP1Label As System.Windows.Forms.Label
    Friend WithEvents AP2Label As System.Windows.Forms.Label
    Friend WithEvents AmatrixP1TB As System.Windows.Forms.TextBox
    Friend WithEvents AmatrixP2TB As System.Windows.Forms.TextBox
    Friend WithEvents SC30T_Amat_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AP3Label As System.Windows.Forms.Label
    Friend WithEvents AmatrixP3TB As System.Windows.Forms.TextBox
    Friend WithEvents ChooseAMatrixButton As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents refSampleButton As System.Windows.Forms.Button
    Friend WithEvents refSampleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents refSampleLabel As System.Windows.Forms.Label
    Friend WithEvents stLabel As System.Windows.Forms.Label
    Friend WithEvents resLabel As System.Windows.Forms.Label
    Friend WithEvents delimiterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents startWaveLabel As System.Windows.Forms.Label
    Friend WithEvents endWaveLabel As System.Windows.Forms.Label
    Friend WithEvents startWaveTextBox As System.Windows.Forms.TextBox
    Friend WithEvents endWaveTextBox As System.Windows.Forms.TextBox
    Friend WithEvents calcWaveButton As System.Windows.Forms.Button
    Friend WithEvents SWonoffRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents doFactorizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TransmCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents calctypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents detectorComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents SC30T_SW_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Auto_A_SelectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents A2ViewCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents cleanMaxSampleTransmCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents cleanMinTransCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents percTransmTextBox As System.Windows.Forms.TextBox
    Friend WithEvents percTransmLabel As System.Windows.Forms.Label
    Friend WithEvents MinAbsorbLabel As System.Windows.Forms.Label
    Friend WithEvents Max_AU_Val As System.Windows.Forms.Label
    Friend WithEvents NegativeRefCheckBox As System.Windows.Forms.CheckBox
End Class
