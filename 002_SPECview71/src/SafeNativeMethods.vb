Imports System.Runtime.InteropServices

''' <summary>
''' Entry points of the native Gauss/GDC/SC30T library (SC30T.dll; under Mono libSC30T.so next
''' to the program). Arguments passed as a(0) hand over the whole array by its first element.
''' The SC30T functions return 1 on success, any other code has its text in getSC30TErrors.
''' </summary>
Friend NotInheritable Class SafeNativeMethods
    ''' <summary>
    ''' Every declaration below names this library without an extension, so the runtime adds the
    ''' platform's file naming, and renaming the library here changes all entry points at once. Each
    ''' entry point uses Cdecl, and that must match how the native library was built or the stack is
    ''' unbalanced after each call.
    ''' </summary>
    Private Const LibName As String = "SC30T"

    ''' <summary>
    ''' The private constructor, the NotInheritable class and Shared members mean the class is never
    ''' instantiated, only called through its type.
    ''' </summary>
    Private Sub New()
    End Sub

    'Gauss fit of the peak at index ic (value v) over the indexes il..lp of y(0..n)
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function fmapp(ByRef y As Single, ByVal n As Integer, ByVal v As Single, ByVal ic As Single, ByVal ip As Single, ByVal il As Single, ByVal lp As Single,
                                 ByRef fwhm As Single, ByRef area As Single, ByRef subpixel As Single, ByRef ie As Single, ByRef zp As Single, ByRef yc As Single) As Integer
    End Function

    'GDC: smoothing and deconvolution in place
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function smooth_ma(ByRef y As Single, ByVal n As Integer, ByVal width As Integer) As Integer
    End Function

    ''' <summary>
    ''' This has the same shape as smooth_ma: y is passed by reference, so passing y(0) hands over
    ''' the array in place together with its length n and the integer width.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function smooth_ft(ByRef y As Single, ByVal n As Integer, ByVal width As Integer) As Integer
    End Function

    ''' <summary>
    ''' Two arrays go in by their first elements, y and slit, and each has its own length (n and
    ''' slit_len). The iteration count is passed as a plain integer.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function GDC(ByRef y As Single, ByVal n As Integer, ByRef slit As Single, ByVal slit_len As Integer, ByVal iterations As Integer) As Integer
    End Function

    'SC30T: wavelength axis and A-matrix
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function GetWav(ByVal pix As Single, ByVal p0 As Double, ByVal p1 As Double, ByVal p2 As Double, ByVal p3 As Double) As Single
    End Function

    ''' <summary>
    ''' The wavelengths are Single here, while GetWav takes its polynomial coefficients as Double.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function GetNew2D_Asize(ByVal A_startWave As Single, ByVal A_endWave As Single, ByVal A_size As Integer, ByVal startWave As Single, ByVal endWave As Single) As Integer
    End Function

    ''' <summary>
    ''' Single() is a blittable array, so it is pinned and passed as a pointer. Values written by
    ''' the native side land directly in the caller's array, and the native side cannot resize it,
    ''' so the caller allocates XWaveOut before the call.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function getXWaveToA_(ByVal A_startWave As Single, ByVal A_endWave As Single, ByVal startWave As Single, ByVal endWave As Single, ByVal A_size As Integer,
                                        ByVal XWaveOut As Single(), ByVal outSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' With the default CharSet, fileName is marshaled as an ANSI string, delimiter as a one-byte
    ''' char and doNormA as a four-byte BOOL. The two output arrays are filled in place, and size
    ''' comes back by reference.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function ReadInputFile(ByVal fileName As String, ByVal delimiter As Char, ByVal A_startWave As Single, ByVal A_endWave As Single, ByVal doNormA As Boolean,
                                         ByVal startWave As Single, ByVal endWave As Single, ByVal AMatrixOut As Single(), ByVal XWaveOut As Single(), ByRef size As Integer) As Integer
    End Function

    ''' <summary>
    ''' first and last are index bounds into the spectrum array. The native side reads them and does
    ''' not check them against the managed array length.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function saveOutput(ByVal fileName As String, ByVal spectrum As Single(), ByVal first As Integer, ByVal last As Integer) As Integer
    End Function

    ''' <summary>
    ''' AMatrix is read, while AMatrixOut and XWaveOut are caller-allocated outputs, and newSize
    ''' gives their size to the native side.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function TruncNewAToMSMRange(ByVal startWave As Single, ByVal endWave As Single, ByVal A_startWave As Single, ByVal A_endWave As Single, ByVal AMatrix As Single(),
                                               ByVal A_size As Integer, ByVal newSize As Integer, ByVal AMatrixOut As Single(), ByVal XWaveOut As Single()) As Integer
    End Function

    ''' <summary>
    ''' The coefficients p0..p3 are Single here, so Double values must be narrowed by the caller.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function TruncateSpecToA(ByVal spectrum As Single(), ByVal n As Integer, ByVal p0 As Single, ByVal p1 As Single, ByVal p2 As Single, ByVal p3 As Single,
                                           ByVal XWaveA As Single(), ByVal nA As Integer, ByVal spectrumOut As Single()) As Integer
    End Function

    ''' <summary>
    ''' Instead of p0..p3 this variant takes an explicit x value per spectrum point in spectrumX,
    ''' which has the same length n as spectrum.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function TruncateSpecToA_withX(ByVal spectrum As Single(), ByVal spectrumX As Single(), ByVal n As Integer, ByVal XWaveA As Single(), ByVal nA As Integer,
                                                 ByVal spectrumOut As Single()) As Integer
    End Function

    'SC30T: stray-light correction and alpha²
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function _SC30T_Calculation(ByVal spectrum As Single(), ByVal XWaveA As Single(), ByVal n As Integer, ByVal nA As Integer,
                                              ByVal p0 As Single, ByVal p1 As Single, ByVal p2 As Single, ByVal p3 As Single, ByVal AMatrix As Single(), ByVal alpha2 As Single,
                                              ByVal spectrumOut As Single(), ByVal isWave As Boolean, ByVal setFactor As Boolean) As Integer
    End Function

    ''' <summary>
    ''' This is the x-array form of _SC30T_Calculation, so no polynomial coefficients are passed.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function _SC30T_Calculation_XY(ByVal spectrum As Single(), ByVal spectrumX As Single(), ByVal XWaveA As Single(), ByVal n As Integer, ByVal nA As Integer,
                                                 ByVal AMatrix As Single(), ByVal alpha2 As Single, ByVal spectrumOut As Single(), ByVal isWave As Boolean, ByVal setFactor As Boolean) As Integer
    End Function

    ''' <summary>
    ''' The function returns a Single value rather than an Integer status. The search range comes
    ''' from min_alpha2, max_alpha2 and stepsize.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function getRightAlpha(ByVal min_alpha2 As Single, ByVal max_alpha2 As Single, ByVal stepsize As Single, ByVal AMatrix As Single(), ByVal bufferLength As Integer,
                                         ByVal spectrum As Single(), ByVal refSpectrum As Single(), ByVal decisiontyp As Integer) As Single
    End Function

    ''' <summary>
    ''' alphaOut is a caller-allocated buffer filled in place, while fileName is marshaled as an
    ''' ANSI string.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function recalcAlpha_ToFile(ByVal AMatrix As Single(), ByVal bufferLength As Integer, ByVal spectrum As Single(), ByVal refSpectrum As Single(),
                                              ByVal fileName As String, ByVal alphaOut As Single()) As Integer
    End Function

    ''' <summary>
    ''' For a String return value the marshaler copies the native char* and frees it with
    ''' CoTaskMemFree, so the native side must allocate the text that way.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function getSC30TErrors(ByVal code As Integer) As String
    End Function

    ''' <summary>
    ''' SetLastError is not set on these imports, so Marshal.GetLastWin32Error does not reflect
    ''' them, and the library's own error code is read here instead.
    ''' </summary>
    <DllImport(LibName, CallingConvention:=CallingConvention.Cdecl)>
    Friend Shared Function getMyLastError() As Integer
    End Function
End Class
