''' <summary>
''' Wraps a set of native SC30T routines around a stored A matrix and its wavelength axis, and uses
''' them to correct spectra and to find an alpha² value. readMSMData turns the spectrometer's four
''' fit coefficients and valid pixel range into msmStartWave and msmEndWave. Together with the size
''' from setAMatrixPreSize, these size and bound the read in readAMatrix, which must run before any
''' calculation. A successful readAMatrix is the only step in this class that fills DS_Length,
''' AMatrix, XWave and the availability flag that the calculation methods read. Each native call
''' returns 1 on success; any other code is shown through getSC30TErrors in a message box rather
''' than thrown. The calculation methods also convert Double input to Single and can write spectra
''' to text files through safeSC30TSpec.
''' </summary>
Friend Class SC30TWrapper
    Private XWave As Single()
    Private startA_wave As Single
    Private endA_wave As Single
    Private AMatrixSizePre As Integer

    Private DS_Length As Integer

    Private AMatrix As Single()
    Private datasetAvailable As Boolean = False

    Private msmStartWave As Single
    Private msmEndWave As Single
    Private alpha2 As Single

    Public Function dataset_isAvailable() As Boolean

        Return datasetAvailable
    End Function
    Public Function setDataset_isAvailable(ByVal mydatsetAvailble As Boolean)
        datasetAvailable = mydatsetAvailble

    End Function
    Public Function getAMatrix() As Single()
        Return AMatrix
    End Function
    Public Function setAMatrixPreSize(ByVal sizefromData As Integer) As Integer
        AMatrixSizePre = sizefromData
    End Function
    Public Function getAsize() As Single
        Return DS_Length
    End Function
    Public Function getXWaveA() As Single()
        Return XWave
    End Function
    Public Function getA_startWave() As Single
        Return startA_wave
    End Function
    Public Function getA_endWave() As Single
        Return endA_wave
    End Function
    Public Function getAlpha2() As Single
        Return alpha2
    End Function
    ''' <summary>
    ''' The body is empty, so calling this changes no state.
    ''' </summary>
    Public Function setMSM(ByVal msm_pfit0 As Double, ByVal msm_pfit1 As Double, ByVal msm_pfit2 As Double, ByVal msm_pfit3 As Double, ByVal SC30StartPix As Single, ByVal SC30EndPix As Single, ByVal pixelnrs As Integer) As String


    End Function
    ''' <summary>
    ''' The derived wavelengths are stored only in msmStartWave and msmEndWave, which readAMatrix
    ''' later passes to the native sizing, axis and read calls, so this must run first. If fit 0 is
    ''' zero, the message is only a warning: the method goes on and still computes both wavelengths
    ''' from the zero coefficient.
    ''' </summary>
    Public Sub readMSMData(ByRef spectrometer_instance As spectrometer_communication)

        Try
            Dim msm_pfit0 As Double = spectrometer_instance.general_properties._fit_0
            Dim msm_pfit1 As Double = spectrometer_instance.general_properties._fit_1
            Dim msm_pfit2 As Double = spectrometer_instance.general_properties._fit_2
            Dim msm_pfit3 As Double = spectrometer_instance.general_properties._fit_3

            If msm_pfit0 = 0 Then
                MsgBox("Have no MSM-Polynom par.: SC30T is not possible in this case!", MsgBoxStyle.Exclamation, "SPECview 7.2")
            End If

            Dim mySpec = spectrometer_instance.general_properties
            Dim SC30StartPix As Single = spectrometer_instance.minimum_valid_pixel
            Dim SC30EndPix As Single = spectrometer_instance.maximum_valid_pixel

            ' The start and end wavelengths come from the first and last valid pixels, each passed
            ' to GetWav with the same four coefficients.
            msmStartWave = SafeNativeMethods.GetWav(SC30StartPix, msm_pfit0, msm_pfit1, msm_pfit2, msm_pfit3)
            msmEndWave = SafeNativeMethods.GetWav(SC30EndPix, msm_pfit0, msm_pfit1, msm_pfit2, msm_pfit3)

        Catch ex As Exception
            MsgBox("Error in SC30T -MSM:" + ex.Message, MsgBoxStyle.Exclamation, "SPECview 7.2")
        End Try

    End Sub
    ''' <summary>
    ''' AMatrixSizePre from setAMatrixPreSize and the MSM range from readMSMData must be set before
    ''' this call, because both go into the size calculation. The matrix buffer is square and
    ''' flattened: a computed size of 3 allocates 9 matrix elements and 3 axis elements.
    ''' </summary>
    Public Function readAMatrix(ByVal Filename As String, ByVal delimiter As Char, ByVal doNormA As Boolean, ByVal A_startWave As Single, ByVal A_endWave As Single) As String
        Dim calcAMatrixSize As Integer = SafeNativeMethods.GetNew2D_Asize(A_startWave, A_endWave, AMatrixSizePre, msmStartWave, msmEndWave)

        Dim AMatrixOutAlloc As Single() = New Single(calcAMatrixSize * calcAMatrixSize - 1) {}
        Dim XwaveAOutAlloc As Single() = New Single(calcAMatrixSize - 1) {}

        ' The same axis buffer is then passed to ReadInputFile, which receives it already filled
        ' by getXWaveToA_.
        SafeNativeMethods.getXWaveToA_(A_startWave, A_endWave, msmStartWave, msmEndWave, AMatrixSizePre, XwaveAOutAlloc, calcAMatrixSize)

        'Read A matrix and its wavelength axis
        Dim read_size As Integer
        Dim retFlag As Integer = SafeNativeMethods.ReadInputFile(Filename, delimiter, A_startWave, A_endWave, doNormA, msmStartWave, msmEndWave, AMatrixOutAlloc, XwaveAOutAlloc, read_size)

        ' A size mismatch gives a notice. A matrix larger than the buffers above does not fit them
        ' and fails like a failed read.
        If calcAMatrixSize <> read_size Then
            MsgBox("? Size of A-Matrix in SC30T:" + calcAMatrixSize.ToString + "->" + read_size.ToString, MsgBoxStyle.Information, "SPECview 7.2")
        End If
        ' On failure the previous matrix, size, axis, range and available flag are left in place.
        If retFlag <> 1 Or read_size > calcAMatrixSize Then
            MsgBox("Error in read A Matrix for SC30T:" + SafeNativeMethods.getSC30TErrors(retFlag), MsgBoxStyle.Information, "SPECview 7.2")
        Else
            ' DS_Length takes the size actually read, not the computed size, so later calculations
            ' use read_size even when the buffers are longer.
            DS_Length = read_size
            startA_wave = A_startWave
            endA_wave = A_endWave
            AMatrix = AMatrixOutAlloc
            XWave = XwaveAOutAlloc
            datasetAvailable = True
        End If
    End Function
    ''' <summary>
    ''' Returns the flag from saveOutput, or 0 if anything throws before or during the save.
    ''' </summary>
    Public Function safeSC30TSpec(ByVal spectrum As Single(), ByVal addStringToFile As String)
        Dim retFlag As Integer
        retFlag = 0
        Try

            ' The file goes into the application's base directory, and its name is built from a
            ' fixed prefix plus the caller's suffix.
            Dim fileName As String = System.AppDomain.CurrentDomain.BaseDirectory + "SpectrumBeforeSC30T_" + addStringToFile
            Dim outFileN As String = ""
            Dim i As Integer = 0
            ' Each pass appends the counter to the name already built, so the numbers accumulate.
            ' For suffix "x" the tries are "…_x1.txt", then "…_x12.txt", then "…_x123.txt", until
            ' a name that does not exist is found.
            Do
                i = i + 1
                fileName = fileName + i.ToString
                outFileN = fileName + ".txt"
            Loop While System.IO.File.Exists(outFileN)
            ' This writes indices 0 to the last index of the given spectrum.
            retFlag = SafeNativeMethods.saveOutput(outFileN, spectrum, 0, spectrum.Length - 1)
        Catch ex As Exception
            MsgBox("Error in SC30T safe File before Calculation:" + ex.ToString, MsgBoxStyle.Exclamation, "SPECview 7.2")
        End Try
        Return retFlag
    End Function
    ''' <summary>
    ''' The two ByRef arrays carry the corrected spectrum and its wavelength axis. They are assigned
    ''' only on the paths that reach the native calculation, so after a failed truncation they keep
    ''' what the caller passed. It returns 1 on success, otherwise a native error code, or 0 if an
    ''' exception occurs before any code is set.
    ''' </summary>
    Friend Function sc30T_calculationXY(ByVal spectrum As Double(), ByVal spectrumXWav As Double(), ByVal alpha2 As Single, ByVal setFactor As Boolean, ByVal addString As String, ByRef corr_spectrumResOut As Double(), ByRef corr_specXA As Double()) As Integer
        Dim retFlag As Integer = 0
        Dim corrInputSpectrumRes As Single()

        Try
            Dim InputSInglePrec As Single() = Array.ConvertAll(Of Double, Single)(spectrum, Function(num) Single.Parse(num))
            Dim InputSpectrumXWaveSingle As Single() = Array.ConvertAll(Of Double, Single)(spectrumXWav, Function(num) Single.Parse(num))

            ' The input is saved only when the setting is on and continuous mode is off. The save
            ' after a successful calculation checks only its own setting.
            If SC30TSet.Default.SaveBeforeSC30T And GUI.bool_continuous_mode = False Then
                safeSC30TSpec(InputSInglePrec, addString + "_Before")
            End If

            ' A spectrum whose length differs from the stored matrix size is handled by cutting
            ' the A matrix down to the spectrum's own first and last X values. Otherwise the
            ' stored matrix and axis are used as they are.
            If (DS_Length <> InputSInglePrec.Length) Then
                Dim new2DASize As Integer
                ' CInt rounds the stored range to whole numbers before truncation, for example
                ' 350.6 becomes 351.
                Dim A_start As Integer = CInt(getA_startWave())
                Dim A_end As Integer = CInt(getA_endWave())
                ' The truncated size is computed from the integer A range, the stored size and the
                ' first and last input X values. It sets both the matrix buffer (size²) and the
                ' axis buffer.
                new2DASize = SafeNativeMethods.GetNew2D_Asize(A_start, A_end, DS_Length, InputSpectrumXWaveSingle(0), InputSpectrumXWaveSingle(InputSpectrumXWaveSingle.Length - 1))
                Dim AMatrixTrunc As Single() = New Single(new2DASize * new2DASize - 1) {}
                Dim XWaveATrunc As Single() = New Single(new2DASize - 1) {}
                Dim retint As Integer = SafeNativeMethods.TruncNewAToMSMRange(InputSpectrumXWaveSingle(0), InputSpectrumXWaveSingle(InputSpectrumXWaveSingle.Length - 1), A_start, A_end, AMatrix, DS_Length, new2DASize, AMatrixTrunc, XWaveATrunc)
                If retint <> 1 Then
                    retFlag = retint
                Else
                    corrInputSpectrumRes = New Single(new2DASize - 1) {}
                    corr_spectrumResOut = New Double(new2DASize - 1) {}
                    corr_specXA = New Double(new2DASize - 1) {}
                    Dim truncInputSpecToA(new2DASize - 1) As Single
                    SafeNativeMethods.TruncateSpecToA_withX(InputSInglePrec, InputSpectrumXWaveSingle, InputSInglePrec.Length, XWaveATrunc, new2DASize, truncInputSpecToA)
                    ' The native calculation receives the full-length input spectrum and axis,
                    ' with spectrum.Length as the input length and new2DASize as the matrix size.
                    retFlag = SafeNativeMethods._SC30T_Calculation_XY(InputSInglePrec, InputSpectrumXWaveSingle, XWaveATrunc, spectrum.Length, new2DASize, AMatrixTrunc, alpha2, corrInputSpectrumRes, True, setFactor)
                    corr_specXA = Array.ConvertAll(Of Single, Double)(XWaveATrunc, Function(num) Double.Parse(num))
                    corr_spectrumResOut = Array.ConvertAll(Of Single, Double)(corrInputSpectrumRes, Function(num) Double.Parse(num))
                End If
            Else


                corrInputSpectrumRes = New Single(DS_Length - 1) {}
                corr_spectrumResOut = New Double(DS_Length - 1) {}

                corr_specXA = New Double(DS_Length - 1) {}

                ' In this branch the input length equals DS_Length, so the stored axis and matrix
                ' are used without truncation.
                retFlag = SafeNativeMethods._SC30T_Calculation_XY(InputSInglePrec, InputSpectrumXWaveSingle, XWave, spectrum.Length, DS_Length, AMatrix, alpha2, corrInputSpectrumRes, True, setFactor)
                corr_specXA = Array.ConvertAll(Of Single, Double)(XWave, Function(num) Double.Parse(num))
                corr_spectrumResOut = Array.ConvertAll(Of Single, Double)(corrInputSpectrumRes, Function(num) Double.Parse(num))
            End If

            If retFlag <> 1 Then
                MsgBox("Error return from SC30T calculation:" + SafeNativeMethods.getSC30TErrors(retFlag), MsgBoxStyle.Information, "SPECview 7.2")
            Else
                If SC30TSet.Default.SafeAfterSC30T Then
                    safeSC30TSpec(corrInputSpectrumRes, addString + "_SC30T_" + alpha2.ToString + "_al")
                End If
            End If
        Catch ex As Exception
            MsgBox("Error in SC30T calculation:" + ex.ToString, MsgBoxStyle.Exclamation)
        End Try
        Return retFlag
    End Function
    ''' <summary>
    ''' Unlike sc30T_calculationXY, this passes the fit coefficients (cast to Single) instead of an
    ''' input X axis. It returns a new Double array converted from the result buffer.
    ''' </summary>
    Friend Function sc30T_calculation(ByRef spectrometer_instance As spectrometer_communication, ByVal spectrum As Double(), ByVal IsWav As Boolean, ByVal alpha2 As Single, ByVal setFactor As Boolean, ByVal addString As String) As Double()
        ' The result buffer is allocated before Try with DS_Length elements. If the native call
        ' fails or an exception is caught, the returned array is still this buffer with whatever
        ' it holds at that point.
        Dim corrInputSpectrumRes As Single() = New Single(DS_Length - 1) {}
        Dim CorrMeassureSpectrumString As Double() = New Double(DS_Length - 1) {}

        Dim retFlag As Integer
        Dim InputSpectrumSingle As Single()

        Try
            Dim msm_pfit0 As Double = spectrometer_instance.general_properties._fit_0
            Dim msm_pfit1 As Double = spectrometer_instance.general_properties._fit_1
            Dim msm_pfit2 As Double = spectrometer_instance.general_properties._fit_2
            Dim msm_pfit3 As Double = spectrometer_instance.general_properties._fit_3

            ' A zero fit 0 only triggers a warning here; the calculation still runs with that
            ' coefficient.
            If msm_pfit0 = 0 Then
                MsgBox("Have no MSM-Polynom par.: SC30T is not possible in this case!", MsgBoxStyle.Exclamation, "SPECview 7.2")
            End If
            InputSpectrumSingle = Array.ConvertAll(Of Double, Single)(spectrum, Function(num) Single.Parse(num))
            If SC30TSet.Default.SaveBeforeSC30T And GUI.bool_continuous_mode = False Then

                safeSC30TSpec(InputSpectrumSingle, addString + "_Before")

            End If
            retFlag = SafeNativeMethods._SC30T_Calculation(InputSpectrumSingle, XWave, spectrum.Length, DS_Length, CSng(msm_pfit0), CSng(msm_pfit1), CSng(msm_pfit2), CSng(msm_pfit3), AMatrix, alpha2, corrInputSpectrumRes, True, setFactor)

            If retFlag <> 1 Then
                MsgBox("Error return from SC30T calculation:" + SafeNativeMethods.getSC30TErrors(retFlag), MsgBoxStyle.Information, "SPECview 7.2")
            Else
                If SC30TSet.Default.SafeAfterSC30T Then
                    safeSC30TSpec(corrInputSpectrumRes, addString + "_SC30T_" + alpha2.ToString + "_al")
                End If
            End If
        Catch ex As Exception
            MsgBox("Error in SC30T calculation:" + ex.ToString, MsgBoxStyle.Exclamation)
        End Try
        Return Array.ConvertAll(Of Single, Double)(corrInputSpectrumRes, Function(num) Double.Parse(num))
    End Function
    ''' <summary>
    ''' Returns the chosen alpha², or 0 when the dataset is missing, the dialog is cancelled, a
    ''' truncation fails or an exception is caught. In mode 3 and above, min_alpha2 and max_alpha2
    ''' are overwritten with the extremes of all calculated values.
    ''' </summary>
    Friend Function sc30T_calculationAlpha2(ByRef MSMInstance As spectrometer_communication, ByRef min_alpha2 As Single, ByRef max_alpha2 As Single, ByVal stepsize As Single, ByVal InputSpectrumY As Single(), ByVal SampleCompSpectrumX As Single(), ByVal SampleCompSpectrumY As Single(), ByVal decisiontyp As Integer) As Single
        Dim outA2 As Single = 0
        Try

            Dim DS_LengthA As Integer = 0

            DS_LengthA = getAsize()
            If (DS_LengthA <= 0) Then
                MsgBox("A-Matrix size=0? - " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
            End If
            ' This is the only check on the dataset flag in this class. A size of zero or less
            ' shows both messages before the early return.
            If dataset_isAvailable() = False Or DS_LengthA <= 0 Then
                MsgBox("Abortion: No Dataset (A-Matrix) available or size=0 - Maybe no MSM connection?" + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                Return 0
            Else

                Dim matrix() As Single = getAMatrix()
                Dim Xmsm(DS_LengthA) As Single

                Xmsm = getXWaveA()

                ' The middle element serves as a check that real data is present. CInt rounds
                ' halves to even, so length 5 gives index 2 and length 7 gives index 4. An empty
                ' array throws, and that exception is caught below.
                Dim spectrumhalfVal = CInt(InputSpectrumY.Length / 2.0)
                Dim SampleHalfVal = CInt(SampleCompSpectrumY.Length / 2.0)
                If InputSpectrumY(spectrumhalfVal) = 0 Then
                    MsgBox("Maybe no sample was measured before, please do it before?", MsgBoxStyle.Information, "SPECview 7")
                ElseIf SampleCompSpectrumY(SampleHalfVal) = 0 Then
                    MsgBox("Maybe no sample Reference file was found", MsgBoxStyle.Information, "SPECview 7")
                Else


                    ' In VB, Dim x(n) creates n + 1 elements, which is why DS_LengthA + 1 is
                    ' passed as the buffer length to getRightAlpha and recalcAlpha_ToFile below.
                    Dim CompSpecTruncatet(DS_LengthA) As Single
                    ' The reference spectrum has its own X axis, so it is mapped onto the A axis
                    ' through the X-based truncation whenever its length differs from the matrix
                    ' size.
                    If DS_LengthA <> SampleCompSpectrumY.Length Then
                        If SafeNativeMethods.TruncateSpecToA_withX(SampleCompSpectrumY, SampleCompSpectrumX, SampleCompSpectrumY.Length, Xmsm, DS_LengthA, CompSpecTruncatet) <> 1 Then
                            MsgBox("Error in Truncate sample Ref Spectrum to A- " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                            Return outA2
                        End If
                    Else
                        CompSpecTruncatet = SampleCompSpectrumY
                    End If
                    Dim truncateInputSpectrum(DS_LengthA) As Single

                    ' The measured spectrum has no X axis here, so its mapping onto the A axis
                    ' uses the spectrometer's fit coefficients.
                    If DS_LengthA <> InputSpectrumY.Length Then 'truncate Input Spect to A!

                        Dim msm_pfit0 As Double = MSMInstance.general_properties._fit_0
                        Dim msm_pfit1 As Double = MSMInstance.general_properties._fit_1
                        Dim msm_pfit2 As Double = MSMInstance.general_properties._fit_2
                        Dim msm_pfit3 As Double = MSMInstance.general_properties._fit_3

                        If SafeNativeMethods.TruncateSpecToA(InputSpectrumY, InputSpectrumY.Length, CSng(msm_pfit0), CSng(msm_pfit1), CSng(msm_pfit2), CSng(msm_pfit3), Xmsm, DS_LengthA, truncateInputSpectrum) <> 1 Then
                            MsgBox("Error in Truncate measured sample Spectrum to A- " + vbTab + "SC30T", MsgBoxStyle.Information, "SPECview 7")
                            Return outA2
                        End If
                    Else
                        truncateInputSpectrum = InputSpectrumY
                    End If

                    ' Values 0 to 2 and negative values take this branch and pass decisiontyp on
                    ' to getRightAlpha. Its error code is read afterwards through getMyLastError,
                    ' not from the return value.
                    If decisiontyp < 3 Then 'search always for only the right alpha value

                        outA2 = SafeNativeMethods.getRightAlpha(min_alpha2, max_alpha2, stepsize, matrix, DS_LengthA + 1, truncateInputSpectrum, CompSpecTruncatet, decisiontyp)
                        Dim retFlag As Integer = SafeNativeMethods.getMyLastError()
                        If retFlag <> 1 Then
                            MsgBox("Error in Calcualtion of Alpha²- " + vbTab + SafeNativeMethods.getSC30TErrors(retFlag), MsgBoxStyle.Information, "SPECview 7")
                        End If
                    Else 'decisiontyp = 3 -> calculate all alpha² -> average and save all to a file
                        Dim fdlg As New SaveFileDialog()

                        fdlg.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
                        fdlg.FilterIndex = 1
                        ' The calculation runs only when a file name is confirmed in the dialog.
                        If fdlg.ShowDialog() <> DialogResult.OK Then
                            Return outA2
                        End If

                        Dim alphaAll(DS_LengthA) As Single
                        ' The file name chosen in the dialog is passed to the native routine,
                        ' which fills alphaAll with the per-element results.
                        Dim CalcRetFlag As Integer = SafeNativeMethods.recalcAlpha_ToFile(matrix, DS_LengthA + 1, truncateInputSpectrum, CompSpecTruncatet, fdlg.FileName, alphaAll)
                        If CalcRetFlag <> 1 Then
                            MsgBox("Can´t calculate SC30T: Alpha²*I - " + SafeNativeMethods.getSC30TErrors(CalcRetFlag) + " !", MsgBoxStyle.Information, "SPECview 7")
                        Else
                            ' Average, Min and Max are taken over all DS_LengthA + 1 elements of
                            ' alphaAll.
                            outA2 = alphaAll.Average
                            min_alpha2 = alphaAll.Min
                            max_alpha2 = alphaAll.Max
                        End If
                    End If


                End If
            End If 'end dataset available

        Catch ex As Exception
            MsgBox("Error in sc30T_alpha2-calculation" + ex.ToString, MsgBoxStyle.Exclamation)
        End Try
        Return outA2
    End Function

End Class
