' Numeric and file helpers for spectrometer data. They convert between pixel and wavelength
' through a fourth-order calibration polynomial, repair defective pixels, trim arrays, fit
' straight lines, interpolate by spline or Lagrange, smooth by moving average or Savitzky-Golay,
' and read tab-separated or Excel measurement files. The SC30 routines form one chain: the
' spectrum is thinned, a matrix is repeatedly rescaled against the thinned samples, and the
' corrected samples are expanded back to full resolution. The SC30T routines choose an A matrix
' for the connected sensor and load it, together with measurement data, into an SC30TWrapper,
' which the remaining SC30T functions pass their calls on to. Shared state comes from GUI
' (Lagrange order and display-mode flags) and from the SC30TSet settings, whose
' automatic-selection flag is switched off here on failure.
Imports System.Math
Imports System.Management
Imports System.IO
Imports System.Text
Imports ZedGraph
Imports System.Runtime.InteropServices
Imports MathNet.Numerics
Imports Excel = Microsoft.Office.Interop.Excel

Module special_function
    ''' <summary>
    ''' Evaluates the calibration polynomial fit_0 + fit_1·i + fit_2·i² + fit_3·i³ + fit_4·i⁴ at
    ''' every pixel of the line and returns the pixel whose wavelength lies closest to value1.
    ''' Example: fit_0 = 300, fit_1 = 0.5, other terms 0, value1 = 400.2 gives distances 0.2 at
    ''' pixel 200 and 0.3 at pixel 201, so 200 is returned. Ties keep the lower pixel because the
    ''' comparison is strict, and if pixel 0 is closest, 0 is returned.
    ''' </summary>
    Friend Function wavelegth_to_pixel_sync(ByRef value As struct_general_parameters, ByRef value1 As Single) As Integer
        Dim counting As Long
        Dim total As Integer = value._pixel_per_line
        Dim slope_0 As Single = value._fit_0
        Dim slope_1 As Single = value._fit_1
        Dim slope_2 As Single = value._fit_2
        Dim slope_3 As Single = value._fit_3
        Dim slope_4 As Single = value._fit_4
        Dim temp_one As Double = 0
        Dim temp_zero As Double = 0
        ' One distance per pixel; _pixel_per_line must be at least 1, otherwise reading element 0
        ' below fails.
        Dim diff_pre_value(total - 1) As Single
        For i As Integer = 0 To total - 1
            diff_pre_value(i) = Math.Abs(value1 - (slope_0 + slope_1 * i + slope_2 * Math.Pow(Convert.ToDouble(i), 2) + slope_3 * Math.Pow(Convert.ToDouble(i), 3) + slope_4 * Math.Pow(Convert.ToDouble(i), 4)))
        Next
        ' The running minimum is held in a Long after scaling by 1000, so it is rounded to whole
        ' thousandths each time it is replaced, while each candidate is compared unrounded.
        counting = CLng(diff_pre_value(0) * 1000)
        For i As Integer = 0 To total - 1
            temp_one = diff_pre_value(i) * 1000
            If temp_one < counting Then
                counting = temp_one
                temp_zero = i
            End If
        Next
        ' temp_zero is a Double that only ever holds a whole pixel index, so its conversion to the
        ' Integer result is exact.
        Return temp_zero
    End Function

    ''' <summary>
    ''' Evaluates the same calibration polynomial at pixel i and rounds to two decimals. With fit_0
    ''' = 300, fit_1 = 0.5 and higher terms 0, pixel 200 gives 400.00. No return type is declared,
    ''' so callers receive the Double as Object.
    ''' </summary>
    Friend Function pixel_to_wavelength_sync(ByRef value As struct_general_parameters, ByRef i As Integer)
        Dim slope_0 As Single = value._fit_0
        Dim slope_1 As Single = value._fit_1
        Dim slope_2 As Single = value._fit_2
        Dim slope_3 As Single = value._fit_3
        Dim slope_4 As Single = value._fit_4
        Return Math.Round((slope_4 * Math.Pow(i, 4) + slope_3 * Math.Pow(i, 3) + slope_2 * Math.Pow(i, 2) + slope_1 * i + slope_0), 2)
    End Function

    ''' <summary>
    ''' Replaces the first sum_of_defective_pixels listed positions with the mean of their left and
    ''' right neighbours, in place. Each position must lie between 1 and measurement_data.Length -
    ''' 2. Positions are handled in list order. For adjacent bad pixels 10 and 11, pixel 10 averages
    ''' raw pixel 11, and pixel 11 then averages the already repaired pixel 10 with pixel 12.
    ''' </summary>
    Public Sub linear_interpolation(ByVal sum_of_defective_pixels As Integer, ByVal defective_pixel_position() As Integer, ByRef measurement_data() As Double)
        For i As Integer = 0 To sum_of_defective_pixels - 1
            measurement_data(defective_pixel_position(i)) = (measurement_data(defective_pixel_position(i) + 1) + measurement_data(defective_pixel_position(i) - 1)) / 2
        Next
    End Sub

    ''' <summary>
    ''' Collects the five defective pixel positions stored in the spectrometer's converted comment
    ''' line, where 0 marks an unused slot, and repairs the spectrum in place.
    ''' </summary>
    Public Sub NIR_defective_pixel_interpolation(ByRef spectrometer_instance As spectrometer_communication, ByRef measurement_data() As Double)
        Dim sum_of_defective_pixels As Integer = 0
        Dim defective_pixel_position(4) As Integer
        defective_pixel_position(0) = spectrometer_instance.format_converted_comment_line_properties.defective_pixel_no1
        defective_pixel_position(1) = spectrometer_instance.format_converted_comment_line_properties.defective_pixel_no2
        defective_pixel_position(2) = spectrometer_instance.format_converted_comment_line_properties.defective_pixel_no3
        defective_pixel_position(3) = spectrometer_instance.format_converted_comment_line_properties.defective_pixel_no4
        defective_pixel_position(4) = spectrometer_instance.format_converted_comment_line_properties.defective_pixel_no5

        ' Only the count of non-zero slots is passed on, and linear_interpolation uses that many
        ' entries from the start of the array. The used positions are therefore expected to fill
        ' slots no1 upward without gaps.
        For i As Integer = 0 To defective_pixel_position.Length - 1
            If defective_pixel_position(i) <> 0 Then
                sum_of_defective_pixels = sum_of_defective_pixels + 1
            End If
        Next
        If sum_of_defective_pixels <> 0 Then
            linear_interpolation(sum_of_defective_pixels, defective_pixel_position, measurement_data)
        End If
    End Sub

    ''' <summary>
    ''' Copies the valid pixel range minimum_valid_pixel..maximum_valid_pixel into a zero-based
    ''' array, growing it by one element per pixel. Example: valid pixels 5 to 1020 yield 1016
    ''' elements, with restructured_data(0) = measurement_data(5). If the maximum is below the
    ''' minimum, restructured_data is left as passed.
    ''' </summary>
    Public Sub restructure_measurement_array_for_wavelength_mode(ByRef spectrometer_instance As spectrometer_communication, ByVal measurement_data() As Double, ByRef restructured_data() As Double)
        For i As Integer = spectrometer_instance.minimum_valid_pixel To spectrometer_instance.maximum_valid_pixel
            ReDim Preserve restructured_data(i - spectrometer_instance.minimum_valid_pixel)
            restructured_data(i - spectrometer_instance.minimum_valid_pixel) = measurement_data(i)
        Next
    End Sub

    ''' <summary>
    ''' Makes y_val exactly as long as x_val while keeping existing values. When it grows, the added
    ''' elements are 0; when it shrinks, trailing values are dropped.
    ''' </summary>
    Public Sub restructure_noise_output_array(ByVal x_val() As Double, ByRef y_val() As Double)
        If x_val.Length <> y_val.Length Then
            ReDim Preserve y_val(x_val.Length - 1)
        End If
    End Sub

    ''' <summary>
    ''' Least-squares fit y = a·x + b over the first points entries. a is the sum of (x - mean x)(y
    ''' - mean y) divided by the sum of (x - mean x)², and b = mean y - a·mean x. With flag False
    ''' the x values are replaced by 0, 1, 2, ... and x_values is resized. Example: flag False and y
    ''' = 1, 3, 5 give means 1 and 3, numerator 4 and denominator 2, so a = 2 and b = 1. At least
    ''' two distinct x values are needed, otherwise the denominator is 0.
    ''' </summary>
    Friend Sub linear_regression(ByRef x_values() As Single, ByRef y_values() As Single, ByRef points As Integer, ByRef a As Single, ByRef b As Single, ByRef flag As Boolean)
        Dim sum_of_x_val, sum_of_y_val, mean_of_x_val, mean_of_yval, product_of_both_values, sum_of_pow_two, Diff As Single
        For i As Integer = 0 To points - 1
            If flag = False Then
                ReDim Preserve x_values(i)
                x_values(i) = i
            End If
            sum_of_x_val = sum_of_x_val + x_values(i)
            sum_of_y_val = sum_of_y_val + y_values(i)
        Next
        mean_of_x_val = sum_of_x_val / points
        mean_of_yval = sum_of_y_val / points
        For i As Integer = 0 To points - 1
            product_of_both_values = product_of_both_values + (x_values(i) - mean_of_x_val) * (y_values(i) - mean_of_yval)
            sum_of_pow_two = sum_of_pow_two + Math.Pow((x_values(i) - mean_of_x_val), 2)
        Next
        a = product_of_both_values / sum_of_pow_two
        b = mean_of_yval - a * mean_of_x_val
    End Sub

    ''' <summary>
    ''' Subdivides each interval between consecutive x values into sampling_points equal steps.
    ''' x_sub_values must be preallocated with (x.Length - 1)·sampling_points + 1 elements. Example:
    ''' x = 0, 10, 20 with 2 steps writes 0, 5, 10, then rewrites index 2 with x(1) = 10 and
    ''' continues with 15, 20. The last step of each interval is overwritten by the next interval's
    ''' start, so every original x except the last is copied exactly, while the last is reached by
    ''' accumulated steps.
    ''' </summary>
    Friend Sub create_X_sampling_points(ByVal x() As Double, ByRef x_sub_values() As Double, ByVal sampling_points As Integer)
        Dim j As Integer = 0
        For lp0 As Integer = 1 To x.Length - 1
            x_sub_values(j) = x(lp0 - 1)
            For lp1 As Integer = 0 To sampling_points - 1
                j += 1
                x_sub_values(j) = (x(lp0) - x(lp0 - 1)) / sampling_points + x_sub_values(j - 1)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Natural cubic spline through the given points, evaluated at each requested x. The first loop
    ''' solves the tridiagonal system for second derivatives by forward elimination: u holds the
    ''' eliminated right-hand side and second_derivative temporarily holds the elimination factors.
    ''' The backward loop then substitutes. Indexing starts at 1, so the knots are elements 1 to
    ''' Length - 1 and element 0 of both inputs takes no part. x must be ascending for the bisection
    ''' below.
    ''' </summary>
    Friend Function new_spline_interpolation(ByRef given_input_x() As Double, ByRef given_input_y() As Double, ByRef x_value_to_be_interpolated() As Double) As Double()
        Dim return_y_value() As Double = New Double() {}
        ReDim return_y_value(0 To x_value_to_be_interpolated.Length - 1)
        Dim num_of_entries As Integer = given_input_x.Length - 1
        Dim num_of_values_to_be_interpolated As Integer = x_value_to_be_interpolated.Length - 1
        Dim sig, p, qn, un As Double
        Dim u() As Double = New Double() {}
        Dim second_derivative() As Double = New Double() {}
        ReDim u(0 To num_of_entries - 1)
        ReDim second_derivative(0 To num_of_entries)
        Dim n As Integer = num_of_entries
        ' A second derivative of 0 at the first knot, and via qn = un = 0 below at the last knot,
        ' gives the natural boundary conditions.
        u(1) = 0
        second_derivative(1) = 0
        ' x and y refer to the caller's arrays and are only read.
        Dim x() As Double = given_input_x
        Dim y() As Double = given_input_y
        For i As Integer = 2 To n - 1
            sig = (x(i) - x(i - 1)) / (x(i + 1) - x(i - 1))
            p = sig * second_derivative(i - 1) + 2
            second_derivative(i) = (sig - 1) / p
            u(i) = (y(i + 1) - y(i)) / (x(i + 1) - x(i)) - (y(i) - y(i - 1)) / (x(i) - x(i - 1))
            u(i) = (6 * u(i) / (x(i + 1) - x(i - 1)) - sig * u(i - 1)) / p
        Next
        qn = 0
        un = 0
        second_derivative(n) = (un - qn * u(n - 1)) / (qn * second_derivative(n - 1) + 1)
        For k As Integer = n - 1 To 1 Step -1
            second_derivative(k) = second_derivative(k) * second_derivative(k + 1) + u(k)
        Next

        'interpolation by cubic spline====>

        For ii As Integer = 0 To x_value_to_be_interpolated.Length - 1
            ReDim Preserve return_y_value(ii)
            Dim a As Double
            Dim xlo, xhi, diff, h, b As Double
            Dim sub_x As Double = x_value_to_be_interpolated(ii)
            ' Bisection narrows klo..khi to the knot interval that holds sub_x. Values below the
            ' first knot or above the last fall into the end intervals and are extrapolated with
            ' their cubic.
            Dim klo As Integer = 1
            Dim khi As Integer = n
            Do While khi - klo > 1
                Dim katmt As Integer = (khi + klo) >> 1
                If x(katmt) > sub_x Then
                    khi = katmt
                Else
                    klo = katmt
                End If
                katmt = khi - klo
            Loop
            xhi = x(khi)
            xlo = x(klo)
            diff = xhi - xlo
            ' Two equal neighbouring x values give diff = 0; a message is shown and that output
            ' element stays 0.
            If (diff = 0) Then
                MsgBox("Divide by 0 error in spline fit", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SPECview 7")
            Else
                ' h and b are the fractional distances to the upper and lower knot and add up to
                ' 1. Example: sub_x midway gives h = b = 0.5, so the result is the mean of both y
                ' values plus (0.125 - 0.5)·(y''lo + y''hi)·diff²/6.
                h = (xhi - sub_x) / diff
                b = (sub_x - xlo) / diff
                a = h * given_input_y(klo) + b * given_input_y(khi) + ((Math.Pow(h, 3) - h) * second_derivative(klo) + (Math.Pow(b, 3) - b) * second_derivative(khi)) * Math.Pow(diff, 2) / 6
                return_y_value(ii) = a
            End If
        Next
        Return return_y_value
    End Function

    ''' <summary>
    ''' Fills a denser x grid. The query array must contain every given x in the same order,
    ''' starting with given_input_x(0) and ending with the last given x, as create_X_sampling_points
    ''' produces. An exact match copies the given y and, while a full window still fits, moves the
    ''' window of GUI.lagrange_order points to start there. Points between matches are interpolated
    ''' from the current window. Example: order 4 and given x 0..40 in steps of 10: at 0 the window
    ''' is 0..30, at 10 it becomes 10..40, and from 20 on it stays 10..40.
    ''' </summary>
    Friend Function lagrange(ByRef given_input_x() As Double, ByRef given_input_y() As Double, ByRef x_value_to_be_interpolated() As Double) As Double()
        Dim return_y_value() As Double = New Double() {}
        ReDim return_y_value(0 To x_value_to_be_interpolated.Length - 1)
        'returned values
        Dim return_dy_value() As Double = New Double() {}
        ReDim return_dy_value(0 To x_value_to_be_interpolated.Length - 1)
        'effective errors

        Dim i As Integer = 0
        ' The window arrays start as zeros, so an interpolation before the first exact match works
        ' on zeros.
        Dim temp_x_value(0 To GUI.lagrange_order - 1) As Double
        Dim temp_y_value(0 To GUI.lagrange_order - 1) As Double

        For lp0 As Integer = 0 To x_value_to_be_interpolated.Length - 1
            ReDim Preserve return_y_value(lp0)
            ReDim Preserve return_dy_value(lp0)
            ' i points to the next given x still expected in the query list, and the comparison is
            ' exact equality.
            If (given_input_x(i) = x_value_to_be_interpolated(lp0)) Then
                return_y_value(lp0) = given_input_y(i)
                If (i + GUI.lagrange_order - 1 <= (given_input_x.Length - 1)) Then
                    change_input_range(given_input_x, given_input_y, temp_x_value, temp_y_value, i)
                End If
                i += 1
            Else
                ' The error estimate written to return_dy_value stays local; only the y values are
                ' returned.
                interpolate_lagrange(GUI.lagrange_order, temp_x_value, temp_y_value, x_value_to_be_interpolated(lp0), return_y_value(lp0), return_dy_value(lp0))
            End If
        Next
        Return return_y_value
    End Function

    ''' <summary>
    ''' Neville's scheme for the polynomial through the first order points of the window, evaluated
    ''' at x, after copying the inputs into 1-based arrays. Starting from the y of the nearest point
    ''' (ns), each column m builds corrections c and d, and one of them is added per column. dy ends
    ''' as the last correction, which serves as an error estimate. Example: order 2 with (0, 0) and
    ''' (10, 10) at x = 3: the nearest point is 1 and y = 0, then w = 10, den = -1 and c(1) = 3, so
    ''' y = 3.
    ''' </summary>
    Private Sub interpolate_lagrange(ByRef order As Integer, ByRef x_input() As Double, ByRef y_input() As Double, ByRef x As Double, ByRef y As Double, ByRef dy As Double)
        Dim output_x() As Double
        ReDim Preserve output_x(0 To x_input.Length)
        For i As Integer = 1 To output_x.Length - 1
            output_x(i) = x_input(i - 1)
        Next
        Dim output_y() As Double
        ReDim Preserve output_y(0 To y_input.Length)
        For i As Integer = 1 To output_y.Length - 1
            output_y(i) = y_input(i - 1)
        Next
        Dim den, dif, dift, ho, hp, w As Double
        dif = Abs(x - output_x(1))
        Dim c() As Double
        ReDim c(0 To order)
        Dim d() As Double
        ReDim d(0 To order)
        Dim ns As Integer = 1
        For i As Integer = 1 To order
            dift = Abs(x - output_x(i))
            If (dift < dif) Then
                ns = i
                dif = dift
            End If
            c(i) = output_y(i)
            d(i) = output_y(i)
        Next
        y = output_y(ns)
        ' ns becomes 0-based after its y is taken, so c(ns + 1) and d(ns) address the neighbours
        ' of the current tableau position.
        ns = ns - 1
        Dim mm As Integer = order
        For m As Integer = 1 To mm - 1
            For i As Integer = 1 To mm - m
                ho = output_x(i) - x
                hp = output_x(i + m) - x
                w = c(i + 1) - d(i)
                den = ho - hp
                ' den is 0 when two window x values are equal. y is then set to 0 and dy keeps its
                ' previous value.
                If (den = 0) Then
                    'catch the two consecutive x-values of input data which are same
                    MsgBox("Error in Lagrange: Two consecutive x-values are same", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SPECview 7")
                    y = 0
                    Exit Sub
                End If
                den = w / den
                d(i) = hp * den
                c(i) = ho * den
            Next
            ' Keeps the path near the centre of the tableau: while ns is in the lower half of the
            ' remaining column the c correction is taken, otherwise the d correction, and ns moves
            ' down by one.
            If (2 * ns < mm - m) Then
                dy = c(ns + 1)
            Else
                dy = d(ns)
                ns = ns - 1
            End If
            y = y + dy
        Next
    End Sub

    ''' <summary>
    ''' Copies GUI.lagrange_order consecutive points starting at index n into the window arrays. The
    ''' caller checks that n + order - 1 is still inside the input.
    ''' </summary>
    Private Sub change_input_range(ByRef given_input_x() As Double, ByRef given_input_y() As Double, ByRef _input_x() As Double, ByRef _input_y() As Double, ByVal n As Integer)
        Dim counter As Integer = 0
        For i As Integer = n To n + GUI.lagrange_order - 1
            _input_x(counter) = given_input_x(i)
            _input_y(counter) = given_input_y(i)
            counter += 1
        Next
    End Sub

    ''' <summary>
    ''' Centred moving average over smoothing_width points. Near the edges the window is cut at the
    ''' array bounds, but the sum is still divided by the full width, so edge values come out lower.
    ''' Example: width 3 and input 3, 6, 9 give 3, 6 and 5. An even width only shows a message; the
    ''' calculation continues with a half-integer half-width.
    ''' </summary>
    Friend Function smoothing_moa(ByRef input_y_data() As Double, ByVal smoothing_width As Integer) As Double()
        Dim length As Integer = input_y_data.Length
        Dim index_left As Integer
        Dim index_right As Integer
        If (smoothing_width Mod 2 = 0) Then
            MsgBox("Smoothing width should be odd integer", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "SPECview 7")
        End If
        Dim width As Double = (smoothing_width - 1) / 2
        Dim output_y_data(0 To length - 1) As Double

        For i As Integer = 0 To length - 1
            index_left = Max(0, i - width)
            index_right = Min(i + width, length - 1)
            For j As Integer = index_left To index_right
                output_y_data(i) += input_y_data(j)
            Next
            output_y_data(i) /= smoothing_width
        Next
        Return output_y_data
    End Function

    ''' <summary>
    ''' Iterative stray-light correction of a spectrum with a square matrix sc30_dataset, one row
    ''' and column per sampled point. The spectrum is thinned to one value every 2 or 4 pixels, the
    ''' matrix is rescaled iter + 1 times against those samples, and the result is expanded back to
    ''' full length. Row width 0 and a False power flag are fixed here. No return type is declared,
    ''' so the array is returned as Object.
    ''' </summary>
    Friend Function sc30_calculation(ByRef spectrum() As Double, ByVal sc30_dataset(,) As Double, ByVal correction_factor As Single, ByVal sc30_column_width As Integer, ByVal iter As Integer)
        'sc30 calculation routine to perform sc30 corrections on the raw measurement data.
        Dim corrected_spectrum() As Double = New Double() {}
        Dim num_of_entries As Integer = spectrum.Length
        Dim sampling_window As Integer       'spectrum range for windows
        Dim sc30_row_width As Integer = 0    'row constant in sc30 excel
        Dim SC30_iteration As Integer = iter
        Dim bool_sc30_power_func As Boolean = False
        Dim sampled_spectrum() As Double = New Double() {}
        ' sampling_window starts at 0 and is set by reference in sample_input_spectrum. If it
        ' stays 0, neither expansion step runs and corrected_spectrum stays empty.
        sample_input_spectrum(sampling_window, spectrum, sc30_dataset.GetLength(0), sampled_spectrum)
        sc30_main_iteration(sampled_spectrum, SC30_iteration, sc30_row_width, sc30_dataset, correction_factor, sc30_column_width, bool_sc30_power_func, sampling_window, corrected_spectrum, spectrum)
        For i As Integer = 0 To corrected_spectrum.Length - 1
            ' Values below 1 after rounding to thousandths are cleared: 0.9994 becomes 999 and is
            ' set to 0, while 0.9996 becomes 1000 and is kept.
            If (CLng(corrected_spectrum(i) * 1000) < 1000) Then corrected_spectrum(i) = 0
        Next
        Return corrected_spectrum
    End Function

    ''' <summary>
    ''' The ratio of spectrum length to matrix size, rounded to an integer, picks the step. Above 3
    ''' gives 4, below 3 gives 2, and exactly 3 leaves sampling_window unchanged and samples
    ''' nothing. Example: 2048 pixels and a 512-point matrix give ratio 4 and samples at pixels 0,
    ''' 4, ..., 2044. The spectrum must hold at least step·(dataset_len - 1) + 1 values.
    ''' </summary>
    Private Sub sample_input_spectrum(ByRef sampling_window As Integer, ByVal spectrum() As Double, ByVal dataset_len As Integer, ByRef sampled_spectrum() As Double)
        'to sample the spectrum  depends upon the spectrometer type
        'this routine is to check if the devisor is 4 (for all spectrometers) or devisor 2 (for the S8378 Artificial LED) 
        If Convert.ToInt32(spectrum.Length / dataset_len) > 3 Then sampling_window = 4
        If Convert.ToInt32(spectrum.Length / dataset_len) < 3 Then sampling_window = 2  'this is due to s8378 LED
        Dim counter As Integer = 0
        If sampling_window = 4 Then
            For i As Integer = 0 To dataset_len * 4 - 1 Step 4
                ReDim Preserve sampled_spectrum(counter)
                sampled_spectrum(counter) = spectrum(i)
                counter += 1
            Next
        End If
        If sampling_window = 2 Then
            For i As Integer = 0 To dataset_len * 2 - 1 Step 2
                ReDim Preserve sampled_spectrum(counter)
                sampled_spectrum(counter) = spectrum(i)
                counter += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Works on a copy of the matrix, because an array passed ByVal still refers to the caller's
    ''' data and restructure_sc30_dataset scales in place. Each pass sums the stray-light and peak
    ''' values of the current matrix per point, compares that sum with the measured sample, and
    ''' scales each matrix column by the ratio, so the modelled sums move toward the measurement.
    ''' The peak sums of the last pass are the corrected samples, which are then expanded to full
    ''' resolution.
    ''' </summary>
    Private Sub sc30_main_iteration(ByVal sampled_spectrum() As Double, ByVal SC30_iteration As Integer, ByVal sc30_row_width As Integer, ByVal sc30_dataset(,) As Double, ByVal correction_factor As Single,
                                    ByVal sc30_column_width As Integer, ByVal bool_sc30_power_func As Boolean, ByVal sampling_window As Integer, ByRef corrected_spectrum() As Double, ByVal spectrum() As Double)
        Dim sum_row_buffer() As Double = New Double() {}
        Dim sum_peak_buffer() As Double = New Double() {}
        Dim quotient_buffer() As Double = New Double() {}
        Dim end_row_array As Integer
        Dim calculation_sc30_dataset(0 To sc30_dataset.GetLength(0) - 1, 0 To sc30_dataset.GetLength(1) - 1) As Double
        For i As Integer = 0 To sc30_dataset.GetLength(0) - 1
            For j As Integer = 0 To sc30_dataset.GetLength(1) - 1
                calculation_sc30_dataset(i, j) = sc30_dataset(i, j)
            Next
        Next
        ' The bounds are inclusive, so iter = 0 still runs one pass and iter = 2 runs three.
        For k As Integer = 0 To SC30_iteration
            Dim start_row_array As Integer = 0
            end_row_array = sc30_row_width
            calculate_straylight_contribution(start_row_array, end_row_array, calculation_sc30_dataset, sum_row_buffer, sum_peak_buffer, correction_factor, sc30_column_width)
            calculate_quotient_buffer(sampled_spectrum, sc30_dataset.GetLength(0), sum_row_buffer, quotient_buffer, bool_sc30_power_func)
            restructure_sc30_dataset(calculation_sc30_dataset, sc30_dataset.GetLength(0), quotient_buffer)
        Next
        If sampling_window = 4 Then
            interpolate_width_four(spectrum, sampled_spectrum, corrected_spectrum, sum_peak_buffer, sc30_dataset.GetLength(0))
            Exit Sub
        End If
        If sampling_window = 2 Then
            interpolate_width_two(spectrum, sampled_spectrum, corrected_spectrum, sum_peak_buffer, sc30_dataset.GetLength(0))
        End If
    End Sub
    ''' <summary>
    ''' For point lp0 the rows used are lp0 - w to lp0 + w, clamped to the matrix, where w is the
    ''' initial end_row_array. In those rows, entries more than sc30_column_width columns away from
    ''' lp0 are summed as stray light, and entries in column lp0 as peak. Example with w = 0, column
    ''' width 0, factor 0.5 and row 1 = 2, 10, 4: stray light 6 and peak 10, so sum_row_buffer(1) =
    ''' 13 and sum_peak_buffer(1) = 10.
    ''' </summary>
    Private Sub calculate_straylight_contribution(ByVal start_row_array As Integer, ByVal end_row_array As Integer, ByVal sc30_dataset(,) As Double, ByRef sum_row_buffer() As Double, ByRef sum_peak_buffer() As Double,
                                                  ByVal sc30_correction_factor As Single, ByVal sc30_column_width As Integer)
        Dim num_of_entries As Integer = sc30_dataset.GetLength(0)
        Dim sum_of_dataset_intensities As Double = 0
        Dim column_intensity As Double = 0
        Dim right_boundary As Integer
        Dim left_boundary As Integer
        Dim initial_end_row As Integer = end_row_array
        For lp0 As Integer = 0 To num_of_entries - 1
            right_boundary = lp0 + sc30_column_width
            left_boundary = lp0 - sc30_column_width
            ' start_row_array only moves once lp0 exceeds the initial end row, which holds the
            ' lower row limit at 0 for the first points.
            If (initial_end_row - lp0) < 0 Then start_row_array = start_row_array + 1
            For lp1 As Integer = start_row_array To end_row_array
                For x As Integer = 0 To num_of_entries - 1
                    If ((x < left_boundary) Or (x > right_boundary)) Then
                        sum_of_dataset_intensities += sc30_dataset(lp1, x)  'straylight contribution is going to be calculated
                    End If
                Next
                column_intensity += sc30_dataset(lp1, lp0) 'Peak intensities of the columnwise
            Next
            ' end_row_array stops growing at the last row, which clamps the upper row limit.
            If (num_of_entries - 1 - end_row_array > 0) Then end_row_array += 1
            sum_of_dataset_intensities = sum_of_dataset_intensities * sc30_correction_factor + column_intensity
            'A correction factor is used
            ReDim Preserve sum_row_buffer(lp0)
            ReDim Preserve sum_peak_buffer(lp0)
            sum_row_buffer(lp0) = sum_of_dataset_intensities
            sum_peak_buffer(lp0) = column_intensity
            sum_of_dataset_intensities = 0
            column_intensity = 0
        Next
    End Sub
    ''' <summary>
    ''' Ratio of measured sample to modelled row sum per point, optionally raised to the power 1.5.
    ''' Example: measured 26 and sum 13 give 2. Samples at or below 0 are set to 1, and sums at or
    ''' below 0 to 0.0001, before dividing. The sample array is the caller's own array, so the
    ''' replaced samples are also what the expansion step later divides by.
    ''' </summary>
    Private Sub calculate_quotient_buffer(ByVal spectrum_y_sampled() As Double, ByVal count As Integer, ByVal sum_row_buffer() As Double, ByRef quotient_buffer() As Double, ByVal bool_sc30_power_func As Boolean)
        For i As Integer = 0 To count - 1
            If spectrum_y_sampled(i) <= 0 Then spectrum_y_sampled(i) = 1
            If sum_row_buffer(i) <= 0 Then sum_row_buffer(i) = 0.0001
            ReDim Preserve quotient_buffer(i)
            If bool_sc30_power_func = True Then
                Dim temp_val As Double = spectrum_y_sampled(i) / sum_row_buffer(i)
                quotient_buffer(i) = Math.Pow(temp_val, 1.5)      'Power of a quotient is calculated
            Else
                quotient_buffer(i) = spectrum_y_sampled(i) / sum_row_buffer(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Multiplies every entry of column i by quotient_buffer(i), in place on the working copy.
    ''' Example: a quotient of 2 for column 1 doubles all entries in column 1, so the next pass's
    ''' peak for point 1 doubles.
    ''' </summary>
    Private Sub restructure_sc30_dataset(ByRef sc30_dataset(,) As Double, ByVal count As Integer, ByVal quotient_buffer() As Double)
        Dim i, j As Integer
        For i = 0 To count - 1
            For j = 0 To count - 1
                sc30_dataset(j, i) = sc30_dataset(j, i) * quotient_buffer(i)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds full resolution from the corrected samples in blocks of four pixels starting at
    ''' pixel 4(i - 1). The first pixel is the corrected sample. The third is the raw pixel times
    ''' the mean correction ratio (corrected / sampled) of the two neighbouring samples. The second
    ''' and fourth are means of the third with the left and right samples. Example: samples 8 and 9,
    ''' sampled values 10 and 10, raw pixel 2 = 10: ratio 0.85, so pixels 0 to 3 become 8, 8.25, 8.5
    ''' and 8.75.
    ''' </summary>
    Private Sub interpolate_width_four(ByVal spectrum_y() As Double, ByVal spectrum_y_sampled() As Double, ByRef sc30_corrected_spectrum() As Double, ByVal sum_peak_buffer() As Double, ByVal count As Integer)
        Dim arr_index As Integer = 3          'for spectrum width 4
        Dim new_val1 As Double
        Dim new_val2 As Double
        Dim new_val3 As Double
        Dim i As Integer
        ReDim Preserve sc30_corrected_spectrum(0 To UBound(spectrum_y))
        For i = 1 To count - 1
            new_val1 = sum_peak_buffer(i - 1) / spectrum_y_sampled(i - 1)
            new_val2 = sum_peak_buffer(i) / spectrum_y_sampled(i)
            new_val3 = (new_val1 + new_val2) / 2
            sc30_corrected_spectrum(arr_index - 3) = sum_peak_buffer(i - 1)
            sc30_corrected_spectrum(arr_index - 1) = new_val3 * spectrum_y(arr_index - 1)
            sc30_corrected_spectrum(arr_index - 2) = (sc30_corrected_spectrum(arr_index - 1) + sum_peak_buffer(i - 1)) / 2
            sc30_corrected_spectrum(arr_index) = (sc30_corrected_spectrum(arr_index - 1) + sum_peak_buffer(i)) / 2
            arr_index += 4
        Next
        ' After the loop i equals count, so this writes the last sample at pixel 4(count - 1). The
        ' three following pixels reuse the corrected-to-raw ratio of the pixel four places before,
        ' and everything beyond is set to 0.
        sc30_corrected_spectrum(arr_index - 3) = sum_peak_buffer(i - 1)
        sc30_corrected_spectrum(arr_index - 2) = (sc30_corrected_spectrum(arr_index - 6) / spectrum_y(arr_index - 6)) * spectrum_y(arr_index - 2)
        sc30_corrected_spectrum(arr_index - 1) = (sc30_corrected_spectrum(arr_index - 5) / spectrum_y(arr_index - 5)) * spectrum_y(arr_index - 1)
        sc30_corrected_spectrum(arr_index) = (sc30_corrected_spectrum(arr_index - 4) / spectrum_y(arr_index - 4)) * spectrum_y(arr_index)
        For i = arr_index + 1 To UBound(spectrum_y)
            sc30_corrected_spectrum(i) = 0
        Next
    End Sub
    ''' <summary>
    ''' Same expansion with a step of two. Even pixels take the corrected samples, and odd pixels
    ''' take the raw value times the mean correction ratio of the two neighbouring samples. Example:
    ''' samples 8 and 9 over sampled values 10 and 10 with raw pixel 1 = 10 give pixels 0 and 1 = 8
    ''' and 8.5. The last odd pixel reuses the ratio from the final loop pass, and pixels from
    ''' 2·count on are 0.
    ''' </summary>
    Private Sub interpolate_width_two(ByVal spectrum_y() As Double, ByVal spectrum_y_sampled() As Double, ByRef sc30_corrected_spectrum() As Double, ByVal sum_peak_buffer() As Double, ByVal count As Integer)
        Dim arr_index As Integer = 2          'for spectrum width 2
        Dim new_val1 As Double
        Dim new_val2 As Double
        Dim new_val3 As Double
        Dim i As Integer
        ReDim Preserve sc30_corrected_spectrum(0 To UBound(spectrum_y))
        For i = 1 To count - 1
            new_val1 = sum_peak_buffer(i - 1) / spectrum_y_sampled(i - 1)
            new_val2 = sum_peak_buffer(i) / spectrum_y_sampled(i)
            new_val3 = (new_val1 + new_val2) / 2
            sc30_corrected_spectrum(arr_index - 2) = sum_peak_buffer(i - 1)
            sc30_corrected_spectrum(arr_index - 1) = new_val3 * spectrum_y(arr_index - 1)
            arr_index += 2
        Next
        sc30_corrected_spectrum(arr_index - 2) = sum_peak_buffer(i - 1)
        sc30_corrected_spectrum(arr_index - 1) = new_val3 * spectrum_y(arr_index - 1)
        For i = arr_index To UBound(spectrum_y)
            sc30_corrected_spectrum(i) = 0
        Next
    End Sub


    ''' <summary>
    ''' Decides which A matrix file and wavelength range belong to the connected sensor, returning 1
    ''' when a fitting one was found and 0 otherwise. The firmware's sensor type is first mapped to
    ''' a family name. With automatic selection, the tab-separated Amatrices_infoList.txt in the
    ''' program folder is searched; otherwise, or on failure, the values come from the SC30T
    ''' settings. Example with the list line S8378, Amatrix_S8378_320_800.usc, 300, 800, 601, True:
    ''' a sensor reported as S8377 is mapped to S8378 and gets start 300, end 800, size 601 and
    ''' isNormA True.
    ''' </summary>
    Function GetAMatrixFeature(ByRef spectrometer_instance As spectrometer_communication, ByRef A_MatrixName As String, ByRef startAwave As Single, ByRef endAwave As Single, ByRef isNormA As Boolean, ByRef Asize As Integer) As Integer
        Dim is_A As Integer = 0
        Dim ImageSensor As String = ""
        ImageSensor = spectrometer_instance.firmware_interface.get_image_sensor_type(spectrometer_instance).ToString
        If ImageSensor.Contains("S8377") Then ImageSensor = "S8378"
        ' The check looks for the whole comma-joined text as one substring of the sensor name.
        If ImageSensor.Contains("S11639,S13496,S14614") Then ImageSensor = "S13014"
        If ImageSensor.Contains("G9203") Then ImageSensor = "G8160"
        ' Without a sensor name, automatic selection is switched off in the settings object, so
        ' the settings path below is taken.
        If ImageSensor.Equals("") Then MsgBox("Caution: No automatic selection of A matrix possible -so take A matrix from Sc30T-Settings", MsgBoxStyle.Exclamation) : SC30TSet.Default.AutoAMat_Select = False
        If SC30TSet.Default.AutoAMat_Select Then
            Dim pathname As String = "?"
            Dim filenameShort As String = "Amatrices_infoList.txt"
            pathname = AppDomain.CurrentDomain.BaseDirectory & filenameShort
            Dim i As Integer = 1
            Dim counter As Integer = 0
            If System.IO.File.Exists(pathname) Then
                Try
                    For Each line As String In System.IO.File.ReadLines(pathname, System.Text.Encoding.Default)
                        ' Once a line matches, is_A is 1 and later lines are skipped, so the first
                        ' matching line in the file wins. A line matches when the sensor name
                        ' contains its first field.
                        If is_A = 0 Then
                            If Not line.Equals("") Then
                                Dim signside() As String
                                signside = line.Split(vbTab)
                                If signside.Length > 4 Then
                                    If ImageSensor.Contains(signside(0)) Then
                                        A_MatrixName = signside(1)
                                        ' Numbers are parsed with the invariant culture, so the
                                        ' list file needs a dot as decimal separator regardless of
                                        ' the system locale.
                                        startAwave = Single.Parse(signside(2), System.Globalization.CultureInfo.InvariantCulture)
                                        endAwave = Single.Parse(signside(3), System.Globalization.CultureInfo.InvariantCulture)
                                        Asize = Integer.Parse(signside(4), System.Globalization.CultureInfo.InvariantCulture)
                                        isNormA = Boolean.Parse(signside(5))
                                        is_A = 1
                                        counter += 1
                                    End If
                                End If
                                ' i counts the non-empty lines read before a match and is the line
                                ' number shown if parsing fails.
                                i += 1
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MsgBox("Error in read" & filenameShort & ", line:" & i.ToString & "->" & ex.ToString, MsgBoxStyle.Exclamation)
                End Try
            Else
                MsgBox("File " & pathname & " not found! - SC30T_A_MatrixData", MsgBoxStyle.Critical)
            End If

        End If
        ' Settings path: AMatrix_doNorm set means isNormA is False. is_A becomes 1 only if
        ' AMatrix_Electr is set and its sensor name (up to the first blank) is contained in the sensor name. Otherwise the values are loaded
        ' but 0 is returned.
        If A_MatrixName.Equals("") Or is_A = 0 Then
            ' A failed automatic search also switches automatic selection off in the settings, so
            ' later calls go straight to the settings path. Asize is not set on this path and
            ' keeps the caller's value.
            If SC30TSet.Default.AutoAMat_Select Then MsgBox("No A-Matrix-from Elektronic found-take it from settings now!" & SC30TSet.Default.AMatrixName & " (SC30T)", MsgBoxStyle.Critical) : SC30TSet.Default.AutoAMat_Select = False
            A_MatrixName = SC30TSet.Default.AMatrixName
            startAwave = Convert.ToSingle(SC30TSet.Default.AMatrixStartWave)
            endAwave = Convert.ToSingle(SC30TSet.Default.AMatrixEndWave)
            isNormA = True
            If SC30TSet.Default.AMatrix_doNorm Then isNormA = False
            If Not String.IsNullOrEmpty(SC30TSet.Default.AMatrix_Electr) Then
                If ImageSensor.Contains(SC30TSet.Default.AMatrix_Electr.Split(" "c)(0)) Then is_A = 1 Else MsgBox("Caution: A-Matrix from Settings and not the automatically - to connected Electronic =" & ImageSensor & "- this doesn`t fit - SC30T is switched off!", MsgBoxStyle.Exclamation)
            End If

        End If
        Return is_A
    End Function

    ''' <summary>
    ''' Reading A-Matrix from Files and Electronic Spot:
    ''' 1) check Spectrometer type (ImageSensor) - which electronic is connected 
    ''' 2) check if Matrix is in Amatrices_infoList.txt
    ''' """
    '''S8378	Amatrix_S8378_320_800.usc	        300	    800	    601	        True
    '''S11155	Amatrix_S11155_260_1100.usc	        260	    1000	1201	    True
    '''G9206	Amatrix_InGaAs_NIR_900_1700_nm.txt	899.69	1700	5777	    False
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SC30T_A_MatrixMSMData(ByRef spectrometer_instance As spectrometer_communication, ByRef mySC30TWrap As SC30TWrapper) As Integer
        ' Loads data into the wrapper in a fixed order: measurement data first, then the feature
        ' lookup, then the size preset before the matrix file is read. A lookup result other than
        ' 1 switches automatic selection off and marks the wrapper's dataset unavailable. A
        ' missing file or a read error returns 0. With SC30T switched off in the settings, nothing
        ' is loaded and 1 is returned after an information message. isNormA makes the matrix be
        ' read with isWave False.
        Dim is_A As Integer = 0
        If SC30TSet.Default.SC30TSwitchOn1 Then
            mySC30TWrap.readMSMData(spectrometer_instance)
            Dim A_MatrixName As String = ""
            Dim startAwave As Single = 0
            Dim endAwave As Single = 0
            Dim isNormA As Boolean = False
            Dim Asize As Integer = 0
            is_A = GetAMatrixFeature(spectrometer_instance, A_MatrixName, startAwave, endAwave, isNormA, Asize)
            If is_A <> 1 Then
                SC30TSet.Default.AutoAMat_Select = False
                mySC30TWrap.setDataset_isAvailable(False)
            Else
                Dim pathname As String = AppDomain.CurrentDomain.BaseDirectory & A_MatrixName
                If System.IO.File.Exists(pathname) And Not String.IsNullOrEmpty(A_MatrixName) Then
                    Try
                        Dim isWave As Boolean = True
                        If isNormA Then isWave = False
                        mySC30TWrap.setAMatrixPreSize(Asize)
                        mySC30TWrap.readAMatrix(pathname, SC30TSet.Default.AMatrixDelimiter, isWave, startAwave, endAwave)
                    Catch ex As Exception
                        MsgBox("Error in read A-matrix for SC30T:" & ex.ToString, MsgBoxStyle.Exclamation)
                        is_A = 0
                    End Try
                Else
                    MsgBox(pathname & " not found!", MsgBoxStyle.Exclamation, "SC30T_A_MatrixData")
                    is_A = 0
                End If
            End If
        Else
            MsgBox("Note: SC30T with A-Matrix is switched off in your settings", MsgBoxStyle.Information, "SC30T_A_MatrixData")
            is_A = 1
        End If
        Return is_A
    End Function

    ''' <summary>
    ''' SC30T-calculation has to be performed with the irradiance-value in W/(m^2*nm)
    ''' Test if irradiance output was found in the MSM-file:
    '''   1) if radiometric - yes
    '''   2) if with calibration sensor - yes - convert it with sensitivity
    '''   3) RelativeSpectrum -no
    ''' </summary>
    ''' <param name="spectrum"></param>
    ''' <returns></returns>
    ''' <remarks>Also check Xaxis if NM</remarks>
    Friend Function sc30T_calculation(ByRef mySC30TWrap As SC30TWrapper, ByRef spectrometer_instance As spectrometer_communication, ByVal spectrum() As Double, ByVal IsWav As Boolean, ByVal alpha2 As Single, ByVal setFactor As Boolean, ByVal addString As String) As Double()
        Return mySC30TWrap.sc30T_calculation(spectrometer_instance, spectrum, IsWav, alpha2, setFactor, addString)
    End Function



    ''' <summary>
    ''' Calculate Factor alpha from Sc30 A-Matrix
    ''' </summary>
    ''' <param name="mySC30TWrap"></param>
    ''' <param name="spectrometer_instance"></param>
    ''' <param name="min_alpha2"></param>
    ''' <param name="max_alpha2"></param>
    ''' <param name="stepsize"></param>
    ''' <param name="SampleCompSpectrumX"></param>
    ''' <param name="SampleCompSpectrumY"></param>
    ''' <param name="decisiontyp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function sc30T_calcAlpha2(ByRef mySC30TWrap As SC30TWrapper, ByRef spectrometer_instance As spectrometer_communication, ByVal min_alpha2 As Single, ByVal max_alpha2 As Single, ByVal stepsize As Single, ByVal SampleCompSpectrumX() As Single, ByVal SampleCompSpectrumY() As Single, ByVal decisiontyp As Integer) As Single
        ' The sample spectrum without SC30T is the input to the wrapper's alpha search.
        Dim inputSpectrumY() As Single = getSampleOutput(spectrometer_instance, False)
        ' Without a sample, 0 is returned as sc30T_calculationAlpha2 does when no sample was measured.
        If inputSpectrumY Is Nothing Then Return 0
        Dim alpha2 As Single = mySC30TWrap.sc30T_calculationAlpha2(spectrometer_instance, min_alpha2, max_alpha2, stepsize, inputSpectrumY, SampleCompSpectrumX, SampleCompSpectrumY, decisiontyp)
        Return alpha2
    End Function


    ''' <summary>
    ''' use the measured sample Spectrum - if SC30T is used it must be the sample spectrum with Sc30 or without
    ''' </summary>
    ''' <param name="MSMInstance"></param>
    ''' <param name="withSC30T"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSampleOutput(ByRef MSMInstance As spectrometer_communication, ByVal withSC30T As Boolean) As Single()
        ' Picks the sample spectrum for the GUI display mode, checked in the order raw sample,
        ' then absorbance, otherwise transmission, with or without SC30T. Each Double is converted
        ' to Single through its text form. After a message, Nothing is returned when that spectrum
        ' has not been measured yet.
        Dim SpectrumY() As Double
        If GUI.bool_sampleRaw Then
            If withSC30T Then SpectrumY = MSMInstance.rawsample_output_with_SC30T Else SpectrumY = MSMInstance.rawsample_output_from_spectrometer_restructured
        ElseIf GUI.bool_absorbance Then
            If withSC30T Then SpectrumY = MSMInstance.absorbance_output_with_SC30T Else SpectrumY = MSMInstance.absorbance_output_from_spectrometer_restructured
        Else
            If withSC30T Then SpectrumY = MSMInstance.transmission_output_with_SC30T Else SpectrumY = MSMInstance.transmission_output_from_spectrometer_restructured
        End If
        If SpectrumY Is Nothing Then
            MsgBox("No Sample Spectrum from MSM available, please measure sample (without Sc30T) before in wavelength! - MSM_Input Spectrum", MsgBoxStyle.Critical, "SPECview 7")
            Return Nothing
        End If
        Dim SpectrumYsingle As Single()
        SpectrumYsingle = Array.ConvertAll(Of Double, Single)(SpectrumY, Function(a As Double) Single.Parse(a))
        Return SpectrumYsingle
    End Function

    ''' <summary>
    ''' Get A-WaveAxsis for draw
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function getSC30T_Asize(ByRef mySC30TWrap As SC30TWrapper) As Integer
        Return mySC30TWrap.getAsize()
    End Function

    Function SC30TDatasetAvailable(ByRef mySC30TWrap As SC30TWrapper) As Boolean
        Return mySC30TWrap.dataset_isAvailable()
    End Function


    ''' <summary>
    ''' Get dataset for draw
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SC30T_XWaveToA(ByRef mySC30TWrap As SC30TWrapper) As Single()
        Return mySC30TWrap.getXWaveA
    End Function

    ''' <summary>
    ''' Same axis as SC30T_XWaveToA, converted element by element to Double through its text form.
    ''' </summary>
    Function SC30T_XWaveToA_d(ByRef mySC30TWrap As SC30TWrapper) As Double()
        Dim singlearray() As Single
        singlearray = mySC30TWrap.getXWaveA
        Dim doublearray() As Double
        doublearray = Array.ConvertAll(Of Single, Double)(singlearray, Function(a As Single) Double.Parse(a))
        Return doublearray
    End Function

    ''' <summary>
    ''' Returns the first index of the largest value, since equal maxima later in the array do not
    ''' replace it. An empty array fails on reading arr(0).
    ''' </summary>
    Function index_of_max_value_find(ByVal arr() As Double) As Integer
        'take index of max value in array
        Dim max_index As Integer = 0
        Dim max_value As Double = arr(0)
        For i As Integer = 0 To arr.Length - 1
            If arr(i) > max_value Then
                max_value = arr(i)
                max_index = i
            End If
        Next
        Return max_index
    End Function

    ''' <summary>
    ''' Ratio of the two spectra at the peak of inspectrum. Example: inspectrum peaks at 50 in index
    ''' 7 and outspectrum(7) = 25, giving 2. An outspectrum value of 0 at that index gives an
    ''' infinite or NaN factor.
    ''' </summary>
    Function getFactor(ByVal inspectrum() As Double, ByVal outspectrum() As Double) As Double
        Dim tempFactor As Double
        Dim index_of_max_element As Integer = index_of_max_value_find(inspectrum)
        tempFactor = inspectrum(index_of_max_element) / outspectrum(index_of_max_element)
        Return tempFactor
    End Function

    ''' <summary>
    ''' Negative values become 0 and the rest are multiplied by factor. The input array is left
    ''' unchanged, and the result is returned as Object since no type is declared.
    ''' </summary>
    Friend Function sc30TScaler(ByVal inputspectrum() As Double, ByVal factor As Double)
        'for SC30T-Scaler:integration over spectrum should become 1
        Dim outputspectrum(0 To inputspectrum.Length - 1) As Double
        For i As Integer = 0 To inputspectrum.Length - 1
            If inputspectrum(i) < 0 Then
                outputspectrum(i) = 0
            Else
                outputspectrum(i) = inputspectrum(i) * factor
            End If

        Next
        Return outputspectrum
    End Function

    ''' <summary>
    ''' Maps each wavelength through pol2·x² + pol1·x, with no constant term. Example: x = 500, pol1
    ''' = 1, pol2 = 0.0001 gives 525.
    ''' </summary>
    Friend Function sc30TCorrX(ByVal inputspectrumX_nm() As Double, ByVal pol1 As Double, ByVal pol2 As Double)
        Dim outputspectrumX(0 To inputspectrumX_nm.Length - 1) As Double
        For i As Integer = 0 To inputspectrumX_nm.Length - 1
            outputspectrumX(i) = Math.Pow(inputspectrumX_nm(i), 2) * pol2 + inputspectrumX_nm(i) * pol1
        Next
        Return outputspectrumX
    End Function

    ''' <summary>
    ''' lets the user select a txt or xls file from his file system
    ''' </summary>
    ''' <param name="titleTxt">text that appears on file-selection window title</param>
    ''' <returns>file path</returns>
    ''' <remarks></remarks>
    Function ask_user_for_locationFile_to_read(ByVal titleTxt As String) As String
        ' Returns the chosen path, or an empty string when the dialog is cancelled.
        Dim location_of_file As String = ""
        Dim open_file As New OpenFileDialog
        open_file.Title = "Read in data from file in SpecView"
        open_file.Filter = " All|*.txt;*.xls;*.xlsx|Text File| *.txt| Excel files|.*xls;*.xlsx"
        open_file.RestoreDirectory = False
        If open_file.ShowDialog() = Windows.Forms.DialogResult.OK Then
            location_of_file = open_file.FileName
        End If
        Return location_of_file
    End Function

    ''' <summary>
    ''' reads in the data from an opened txt file.
    ''' </summary>
    ''' <param name="filenamepath">file path of the file read in.</param>
    ''' <param name="curvenames">List of strings: curves name.</param>
    ''' <param name="meas_axesnames">List of strings: measurement axis.</param>
    ''' <param name="Measlist">List of Lists of doubles with measured values.</param>
    ''' <remarks></remarks>
    Sub ReadTxtFileData(ByVal filenamepath As String,
                        ByRef curvenames As List(Of String),
                        ByRef meas_axesnames As List(Of String),
                        ByRef Measlist As List(Of List(Of Double)))
        Dim counting As Integer = 1
        Dim arrayList1 As String()
        Dim currows As Integer = 0
        Try
            For Each line As String In System.IO.File.ReadLines(filenamepath, System.Text.Encoding.Default)

                If Not line.Equals("") Then
                    'curvenames
                    If counting = 1 Then
                        arrayList1 = line.Split(vbTab)
                        For i As Integer = 1 To arrayList1.Length - 2
                            curvenames.Add(arrayList1(i))
                        Next
                    End If
                    'MeasuredC_axes
                    If counting = 16 Then
                        arrayList1 = line.Split(vbTab)
                        If arrayList1.Length > 1 Then
                            For i As Integer = 0 To arrayList1.Length - 2
                                meas_axesnames.Add(arrayList1(i))
                                Dim zerolist As New List(Of Double)
                                Measlist.Add(zerolist)
                            Next
                        End If
                    End If
                    'values
                    If counting > 16 Then
                        arrayList1 = line.Split(vbTab)
                        If arrayList1.Length > 1 Then
                            For i As Integer = 0 To arrayList1.Length - 2
                                Measlist(i).Add(Val(arrayList1(i)))
                            Next
                            currows += 1
                        End If
                    End If
                    counting += 1
                End If
            Next

        Catch ex As Exception
            MsgBox("Error in read" & export_measurement_data.filename & ", line:" & counting.ToString & "->" & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' reads in the data from an opened excel file.
    ''' </summary>
    ''' <param name="filenamepath">file path of the file read in.</param>
    ''' <param name="curvenames">List of strings: curves name.</param>
    ''' <param name="meas_axesnames">List of strings: measurement axis.</param>
    ''' <param name="Measlist">List of Lists of doubles with measured values.</param>
    ''' <remarks></remarks>
    Sub ReadExcelFileData(ByVal filenamepath As String,
                        ByRef curvenames As List(Of String),
                        ByRef meas_axesnames As List(Of String),
                        ByRef Measlist As List(Of List(Of Double)))

        ' Starts an Excel instance through COM and reads one of two layouts. With a single sheet,
        ' curve names are in row 1 from column 2 to 1 + half the used column count, axis names are
        ' in row 18, and values start at row 19. With several sheets, curve names are in row 1 of
        ' sheet 1 from column 2 on, while axis names and values are on sheet 2 in row 1 and from
        ' row 2. Cell indices are relative to the used range, which need not start at A1.
        Dim ExcelFile As Excel.Application
        Dim NewWorkbook As Excel.Workbook
        Dim NewWorksheet_Sheet2 As Excel.Worksheet
        Dim NewWorksheet_Sheet1 As Excel.Range

        Dim NewRange_Sheet2 As Excel.Range
        Dim NewCellValue_Sheet2 As Excel.Range
        Dim NewCellValue_Sheet1 As Excel.Range

        ExcelFile = New Excel.Application
        Dim mycolumnSum As Integer = 0
        Dim lineCounter As Integer = 0
        Try
            NewWorkbook = ExcelFile.Workbooks.Open(filenamepath)
            If NewWorkbook.Worksheets.Count = 0 Then MsgBox("No Datasheet recognized!", MsgBoxStyle.Exclamation) : Exit Sub
            If NewWorkbook.Worksheets.Count = 1 Then
                NewWorksheet_Sheet2 = NewWorkbook.Worksheets(1)
                NewWorksheet_Sheet1 = NewWorksheet_Sheet2.UsedRange
                ' Assigning to an Integer rounds half to even: 6 columns give 4, and 7 columns
                ' give 1 + 3.5 = 4.5, which also becomes 4.
                mycolumnSum = 1 + NewWorksheet_Sheet1.Columns.Count / 2
                lineCounter = 18
            Else
                NewWorksheet_Sheet1 = CType(NewWorkbook.Worksheets(1), Excel.Worksheet).UsedRange
                mycolumnSum = NewWorksheet_Sheet1.Columns.Count
                NewWorksheet_Sheet2 = NewWorkbook.Worksheets(2)
                lineCounter = 1
            End If

            For i As Integer = 2 To mycolumnSum
                NewCellValue_Sheet1 = CType(NewWorksheet_Sheet1.Cells(1, i), Excel.Range)
                curvenames.Add(NewCellValue_Sheet1.Value.ToString)
            Next

            'excelReading
            NewRange_Sheet2 = NewWorksheet_Sheet2.UsedRange
            For i As Integer = 1 To NewRange_Sheet2.Columns.Count
                NewCellValue_Sheet2 = CType(NewRange_Sheet2.Cells(lineCounter, i), Excel.Range)
                meas_axesnames.Add(NewCellValue_Sheet2.Value.ToString)
                Dim zerolist As New List(Of Double)
                Measlist.Add(zerolist)
            Next

            For rowIndex As Integer = lineCounter + 1 To NewRange_Sheet2.Rows.Count
                For colIndex As Integer = 1 To NewRange_Sheet2.Columns.Count
                    NewCellValue_Sheet2 = CType(NewRange_Sheet2.Cells(rowIndex, colIndex), Excel.Range)
                    ' An empty cell yields Nothing, which becomes 0 when converted to Double for
                    ' the list.
                    Measlist(colIndex - 1).Add(NewCellValue_Sheet2.Value)
                Next
            Next

            ' The workbook is closed and Excel quit first; the COM references are then released,
            ' worksheet before workbook before application.
            NewWorkbook.Close()
            ExcelFile.Quit()
            ' Only COM objects can be released; an Excel made without COM (Mono) has none.
            If Not NewWorksheet_Sheet2 Is Nothing AndAlso Marshal.IsComObject(NewWorksheet_Sheet2) Then
                Marshal.ReleaseComObject(NewWorksheet_Sheet2)
            End If
            If Not NewWorkbook Is Nothing AndAlso Marshal.IsComObject(NewWorkbook) Then
                Marshal.ReleaseComObject(NewWorkbook)
            End If
            If Not ExcelFile Is Nothing AndAlso Marshal.IsComObject(ExcelFile) Then
                Marshal.ReleaseComObject(ExcelFile)
            End If
            ExcelFile = Nothing
            NewWorkbook = Nothing
            NewWorksheet_Sheet2 = Nothing

        Catch ex As Exception
            MsgBox("Error in read Excel file:" & export_measurement_data.filename & ":" & ex.ToString, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Friend Sub BasekitToggle()

    End Sub

    ''' <summary>
    ''' report if The UV-Filter is switched on or not
    ''' </summary>
    ''' <param name="LEDswitch_ct"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function isLED_UV_switched(ByVal LEDswitch_ct As Integer) As Boolean
        ' Even counts return True, so 0 and 2 give True and 3 gives False. In VB -1 Mod 2 is -1,
        ' so negative odd counts also give False.
        If LEDswitch_ct Mod 2 = 0 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Smooth input spectrum with regression-analysys
    ''' </summary>
    ''' <param name="spectrum_x"></param>
    ''' <param name="spectrum_y"></param>
    ''' <param name="windowSize"></param>
    ''' <param name="polynomialOrder"></param>
    ''' <param name="output_X"></param>
    ''' <param name="output_Y"></param>
    ''' <remarks></remarks>
    Friend Function SavitzkyGolayFilter(ByVal spectrum_x() As Double, ByVal spectrum_y() As Double,
                                       ByVal windowSize As Integer,
                                       ByVal polynomialOrder As Integer,
                                       ByRef output_X() As Double,
                                       ByRef output_Y() As Double) As Integer
        ' Sliding least-squares polynomial smoothing built on MathNet's Fit.Polynomial. For each
        ' start index i, a polynomial of the given order is fitted to windowSize consecutive
        ' points and evaluated at the window's middle x, spectrumX(i + windowSize \ 2). There are
        ' Count - windowSize windows, so with 10 points and window 5 the outputs are evaluated at
        ' x(2) to x(6). output_X receives those same x values so it can be plotted against
        ' output_Y. The function always returns 1.
        If polynomialOrder > windowSize Then Throw New ArgumentOutOfRangeException("polynomialOrder", String.Format("polynomial order cannot be larger than window size {0} > {1}", polynomialOrder, windowSize))

        Dim return_code As Integer
        'pad the spectrum data (X and Y

        Dim spectrumX As New List(Of Double)
        spectrumX.AddRange(spectrum_x)
        Dim spectrumY As New List(Of Double)
        spectrumY.AddRange(spectrum_y)

        ReDim output_Y(0 To spectrumY.Count - windowSize - 1)
        ReDim output_X(0 To spectrumY.Count - windowSize - 1)

        'find the polynomial coefficients for the window
        Dim coefficients As Double()
        'iterate through the window and solve the polynomial getting the a,b,c,d ... coefficients and finding the value at the target point

        For i As Integer = 0 To spectrumX.Count - windowSize - 1
            coefficients = Fit.Polynomial(spectrumX.GetRange(i, windowSize).ToArray, spectrumY.GetRange(i, windowSize).ToArray, polynomialOrder)
            'set this value in the original Y data
            output_Y(i) = Polynomial.Evaluate(spectrumX(i + windowSize \ 2), coefficients)
        Next
        ' output_X(i) is the x at which output_Y(i) was evaluated; with an even window the last one stays 0.
        Dim x_interval As Integer = windowSize \ 2
        For i As Integer = x_interval To spectrumX.Count - x_interval - 2
            output_X(i - x_interval) = spectrumX(i)
        Next

        Return 1
    End Function
    Friend Function IsEven(ByVal windowSize As Integer) As Boolean
        Dim value As Boolean = False
        If windowSize Mod 2 = 0 Then
            value = True
        End If
        Return value
    End Function


    ''' <summary>
    ''' gets X values of a savitzky golay smoothed curve
    ''' </summary>
    ''' <param name="spectrum_x"></param>
    ''' <param name="windowSize"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function getSavitzkyGolayFiltered_X(ByVal spectrum_x() As Double, ByVal windowSize As Integer) As Double()
        ' Reproduces the output_X of SavitzkyGolayFilter without fitting. The offset is windowSize
        ' \ 2 in both cases: odd sizes give (windowSize - 1) / 2, and for even sizes the value is
        ' replaced with windowSize / 2. Example: 10 points and window 4 give a 6-element array
        ' holding x(2) to x(6), with the last element 0.
        Dim spectrumX() As Double
        ReDim spectrumX(0 To spectrum_x.Count - windowSize - 1)

        Dim myXaxisoffset As Integer = (windowSize - 1) / 2
        If IsEven(windowSize) Then myXaxisoffset = windowSize / 2

        For i As Integer = myXaxisoffset To spectrum_x.Count - myXaxisoffset - 2
            spectrumX(i - myXaxisoffset) = spectrum_x(i)
        Next
        Return spectrumX
    End Function

    ''' <summary>
    ''' gets Y values of a savitzky golay smoothed curve
    ''' </summary>
    ''' <param name="spectrum_x"></param>
    ''' <param name="spectrum_y"></param>
    ''' <param name="windowSize"></param>
    ''' <param name="polynomialOrder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function getSavitzkyGolayFiltered_Y(ByVal spectrum_x() As Double, ByVal spectrum_y() As Double, ByVal windowSize As Integer, ByVal polynomialOrder As Integer) As Double()
        ' Uses the same windows and evaluation points as SavitzkyGolayFilter but returns only the
        ' smoothed values. These pair element by element with getSavitzkyGolayFiltered_X called
        ' with the same windowSize.
        If polynomialOrder > windowSize Then Throw New ArgumentOutOfRangeException("polynomialOrder", String.Format("polynomial order cannot be larger than window size {0} > {1}", polynomialOrder, windowSize))

        Dim spectrumX As New List(Of Double)
        spectrumX.AddRange(spectrum_x)
        Dim spectrumY As New List(Of Double)
        spectrumY.AddRange(spectrum_y)
        Dim output_Y() As Double
        ReDim output_Y(0 To spectrumY.Count - windowSize - 1)

        'find the polynomial coefficients for the window
        Dim coefficients As Double()
        'iterate through the window and solve the polynomial getting the a,b,c,d ... coefficients and finding the value at the target point
        For i As Integer = 0 To spectrumX.Count - windowSize - 1
            coefficients = Fit.Polynomial(spectrumX.GetRange(i, windowSize).ToArray, spectrumY.GetRange(i, windowSize).ToArray, polynomialOrder)
            'set this value in the original Y data
            output_Y(i) = Polynomial.Evaluate(spectrumX(i + windowSize \ 2), coefficients)
        Next
        Return output_Y
    End Function

End Module
