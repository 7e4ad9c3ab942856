''' <summary>
''' Collects a series of dark spectra from a spectrometer and derives noise statistics from them. It
''' computes a per-spectrum ripple figure from adjacent-pixel differences, and a per-pixel standard
''' deviation or signal-to-noise value across the series. initialization_statistics_measurement must
''' run first: it reads the requested count, picks the spectrometer and sizes the module-level
''' buffers through initialize_noise_variables. Each later call to
''' measure_statistics_simple_and_extended_mode stores one spectrum in the next row, recomputes the
''' results from all rows stored so far and publishes them in the Friend fields.
''' </summary>
Module Noise
    Dim noise_output_array(,) As Double = New Double(-1, -1) {}
    Dim diff_spectra() As Double = New Double() {}
    Dim ripple() As Double = New Double() {}
    Dim noise_vector() As Double = New Double() {}
    Dim mean() As Double = New Double() {}
    Dim no_of_pixels As Integer = 0

    Friend bool_nir_statistics As Boolean = False
    Friend bool_uv_vis_statistics As Boolean = False
    Friend statistic_loop_count As Integer = 0

    Friend ripple_min As Double = 0
    Friend ripple_max As Double = 0
    Friend ripple_mean As Double = 0

    Friend snr_rms As Double = 0
    Friend snr_rms_min As Double = 0
    Friend snr_rms_max As Double = 0

    Friend rms As Double = 0
    Friend rms_min As Double = 0
    Friend rms_max As Double = 0

    Friend st_dev() As Double = New Double() {}
    Friend snr_buffer() As Double = New Double() {}

    Friend Sub initialization_statistics_measurement()
        GUI.lb_order1.Text = ""
        GUI.lb_order2.Text = ""
        GUI.lb_order3.Text = ""
        GUI.lb_noise2.Text = ""

        ' The count comes from the dialog's text box, and Noise_measurement closes with OK only
        ' once this value parses and is at least 3.
        statistic_loop_count = Convert.ToInt32(Noise_measurement.tb_noise.Text)

        If GUI.bool_simple_mode Then
            initialize_noise_variables(GUI.instance_common_spectrometer)
        ElseIf GUI.bool_extended_mode Then
            ' Extended mode has two spectrometers, so the user chooses: Yes selects UV-VIS, No
            ' selects NIR, and the two flags record which one is being measured.
            Dim result As Integer = MessageBox.Show("Click YES if the noise measurement has to be performed for UV-VIS spectroemter",
                                                    "UV-VIS or NIR",
                                                    MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then 'uv vis
                bool_nir_statistics = False
                bool_uv_vis_statistics = True

                initialize_noise_variables(GUI.instance_uv_vis_spectrometer)
            ElseIf result = DialogResult.No Then 'nir
                bool_nir_statistics = True
                bool_uv_vis_statistics = False

                initialize_noise_variables(GUI.instance_nir_spectrometer)
            End If
        End If
    End Sub

    Friend Sub initialize_noise_variables(ByRef spectrometer_instance As spectrometer_communication)
        no_of_pixels = spectrometer_instance.general_properties._pixel_per_line
        ' Without Preserve this clears any previous series, so a new measurement starts with an
        ' empty store of statistic_loop_count rows, one row per spectrum.
        ReDim noise_output_array(statistic_loop_count - 1, no_of_pixels)
        ReDim Preserve diff_spectra(no_of_pixels - 1)
        ' st_dev and snr_buffer are sized by the dark output length, while the other per-pixel
        ' buffers are sized by the pixel count.
        ReDim Preserve st_dev(spectrometer_instance.dark_output_from_spectrometer.Length - 1)
        ReDim Preserve snr_buffer(spectrometer_instance.dark_output_from_spectrometer.Length - 1)
        ReDim Preserve mean(no_of_pixels - 1)
        ReDim Preserve ripple(statistic_loop_count - 1)
        ReDim Preserve noise_vector(statistic_loop_count - 1)
    End Sub

    ''' <summary>
    ''' The caller's i counts the spectra stored so far and is passed ByRef: it selects the row to
    ''' fill and is incremented here, so successive calls fill rows 0, 1, 2 and so on. snr_or_sd
    ''' chooses signal-to-noise output when True and standard deviation output when False.
    ''' </summary>
    Friend Sub measure_statistics_simple_and_extended_mode(ByRef spectrometer_instance As spectrometer_communication,
                                                           ByRef i As Integer,
                                                           ByVal snr_or_sd As Boolean)

        'buffer the output of the spectrometer
        If GUI.bool_x_axis_in_wavelength Then
            ' The restructured dark output is stored when the x axis is in wavelength, and the raw
            ' dark output otherwise, so the statistics below follow the displayed axis.
            For j = 0 To spectrometer_instance.dark_output_from_spectrometer_restructured.Length - 1
                noise_output_array(i, j) = spectrometer_instance.dark_output_from_spectrometer_restructured(j)
            Next
        Else
            For j = 0 To spectrometer_instance.dark_output_from_spectrometer.Length - 1
                noise_output_array(i, j) = spectrometer_instance.dark_output_from_spectrometer(j)
            Next
        End If
        i = i + 1

        'calculation of ripple and ripple stats
        For k = 2 To no_of_pixels - 1
            ' Neighbouring-pixel differences are always taken from the raw dark output. With 5
            ' pixels, k runs from 2 to 4 and gives d(2)-d(1), d(3)-d(2) and d(4)-d(3) in slots 0
            ' to 2, which matches the no_of_pixels - 2 count passed to calculate_rms next.
            diff_spectra(k - 2) = spectrometer_instance.dark_output_from_spectrometer(k) - _
                                  spectrometer_instance.dark_output_from_spectrometer(k - 1)
        Next

        ripple(i - 1) = calculate_rms(diff_spectra, no_of_pixels - 2, ripple_min, ripple_max)
        ' ripple_mean is the RMS over the ripple values of all spectra stored so far.
        ripple_mean = calculate_rms(ripple, i, ripple_min, ripple_max)

        ' Per-pixel spread needs several spectra, so from the third spectrum onward each call
        ' recomputes it over all i stored rows.
        If i >= 3 Then
            If GUI.bool_x_axis_in_wavelength Then
                'calculation of standard deviation
                For j = 0 To spectrometer_instance.dark_output_from_spectrometer_restructured.Length - 1
                    For k = 0 To i - 1
                        ' Gathers one pixel's values across the stored spectra, that is column j
                        ' of rows 0 to i-1.
                        noise_vector(k) = noise_output_array(k, j)
                    Next

                    st_dev(j) = calculate_standard_deviation(noise_vector, i)

                    If snr_or_sd Then
                        mean(j) = calculate_mean(noise_vector, i)
                        ' Per-pixel signal-to-noise is the series mean divided by its standard
                        ' deviation.
                        snr_buffer(j) = mean(j) / st_dev(j)
                    End If
                Next

                If snr_or_sd Then
                    snr_rms = calculate_rms(snr_buffer, _
                                            spectrometer_instance.dark_output_from_spectrometer_restructured.Length, _
                                            snr_rms_min,
                                            snr_rms_max)
                Else
                    rms = calculate_rms(st_dev, _
                                        spectrometer_instance.dark_output_from_spectrometer_restructured.Length, _
                                        rms_min,
                                        rms_max)
                End If
            End If

            ' This is a separate check rather than an Else, so both blocks run if both axis flags
            ' are set.
            If GUI.bool_x_axis_in_pixel Then
                For j = 0 To no_of_pixels - 1
                    For k = 0 To i - 1
                        noise_vector(k) = noise_output_array(k, j)
                    Next

                    st_dev(j) = calculate_standard_deviation(noise_vector, i)

                    If snr_or_sd Then
                        mean(j) = calculate_mean(noise_vector, i)
                        snr_buffer(j) = mean(j) / st_dev(j)
                    End If
                Next

                If snr_or_sd Then
                    snr_rms = calculate_rms(snr_buffer, no_of_pixels, snr_rms_min, snr_rms_max)
                Else
                    rms = calculate_rms(st_dev, no_of_pixels, rms_min, rms_max)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the square root of the mean of the squares of the first elements entries, and
    ''' reports their smallest and largest values through min and max, which both start at
    ''' vector(0). Example: {3, 4} gives sqrt((9 + 16) / 2) ≈ 3.54, with min 3 and max 4.
    ''' </summary>
    Private Function calculate_rms(ByRef vector() As Double, ByRef elements As Integer, ByRef min As Single, ByRef max As Single)
        Dim avg As Single = 0
        min = vector(0)
        max = vector(0)

        For i = 0 To elements - 1
            avg += Math.Pow(vector(i), 2)

            If vector(i) < min Then
                min = vector(i)
            ElseIf vector(i) > max Then
                max = vector(i)
            End If
        Next

        Return Math.Sqrt(avg / elements)
    End Function

    ''' <summary>
    ''' Computes the sample standard deviation by dividing the squared deviations from the mean by
    ''' elements - 1. Example: {1, 2, 3} has mean 2 and squared deviations 1, 0 and 1, so the result
    ''' is sqrt(2 / 2) = 1. Callers here pass at least 3 elements.
    ''' </summary>
    Private Function calculate_standard_deviation(ByRef vector() As Double, ByVal elements As Integer)
        Dim sum As Single = 0
        Dim avg As Single = 0

        'mean
        For i = 0 To elements - 1
            sum += vector(i)
        Next
        avg = sum / elements

        'standard deviation
        sum = 0
        For i = 0 To elements - 1
            sum += Math.Pow(avg - vector(i), 2)
        Next

        Return Math.Sqrt(sum / (elements - 1))
    End Function

    Private Function calculate_mean(ByRef vector() As Double, ByVal elements As Integer)
        Dim sum As Single = 0

        For i = 0 To elements - 1
            sum += vector(i)
        Next

        ' Arithmetic mean of the first elements entries, summed in Single precision.
        Return sum / elements
    End Function
End Module
