' Loads measurement curves from a user-chosen text or Excel file into module-level lists and hands
' them out by index. ask_user_for_location_to_read sets filenamepath, and ReadFile then fills
' curvenames, meas_axesnames and Measlist through the special_function readers. Every getter reads
' those lists, so calling one before a successful read indexes an empty list and throws. Column 0
' of Measlist holds the x axis, either wavelengths or pixel numbers.
Imports System.IO
Module import_measurement_data
    Friend filenamepath As String
    ''' <summary>
    ''' One list of values per file column, filled by ReadFile, with column 0 as the x axis.
    ''' </summary>
    Dim Measlist As New List(Of List(Of Double))
    Dim meas_axesnames As New List(Of String)                  'name of the measurement axes (read in from file), first one being the wavelength
    Dim curvenames As New List(Of String)
    Dim _filter_index As Integer = 0        'for read in file type

    Public Function getFileName() As String
        Return Path.GetFileName(filenamepath)
    End Function

    Public Function getCurveNumbers() As Integer
        Return curvenames.Count
    End Function
    Public Function getCurveNames(ByVal index As Integer) As String
        Return curvenames(index).ToString
    End Function
    Public Function getAxesNamesNumber() As Integer
        Return meas_axesnames.Count
    End Function
    Public Function getAxesNames(ByVal colindex As Integer) As String
        Return meas_axesnames(colindex).ToString
    End Function
    Public Function getMeasDataLength(ByVal colnr As Integer) As Integer
        Return Measlist(colnr).Count
    End Function

    Public Function getMeasData(ByVal colnr As Integer) As Double()            'return the data array in the column "colnr"
        Return Measlist(colnr).ToArray
    End Function

    Public Function getMinWave() As Double
        ' Returns the first entry of the x column as stored, not a computed minimum. getMaxWave
        ' likewise takes the last entry.
        Return Measlist(0)(0)
    End Function
    Public Function getMaxWave() As Double
        Dim wavearrrayL As Integer = Measlist(0).Count
        Return Measlist(0)(wavearrrayL - 1)
    End Function
    Public Function isWavData() As Boolean              'check if wave data versus pixel 
        Dim wavearrrayL As Integer = Measlist(0).Count
        ' Tells a pixel axis from a wavelength axis by comparing the point count with the last x
        ' value. Pixels 0 to 1023 give 1024 points ending at 1023, so False. Wavelengths 380 to
        ' 780 nm in 1 nm steps give 401 points ending at 780, so True.
        If wavearrrayL < Measlist(0)(wavearrrayL - 1) Then
            isWavData = True
        Else : isWavData = False
        End If
    End Function


    Public Function ask_user_for_location_to_read() As Boolean
        filenamepath = special_function.ask_user_for_locationFile_to_read("Read in data from file in SpecView")
        ' An empty path is taken as a cancelled dialog.
        If filenamepath.Equals("") Then Return False
        Return True
    End Function
    Public Sub ReadFile()
        Dim _name As String = ""

        If System.IO.File.Exists(filenamepath) = True Then
            _name = Path.GetFileName(filenamepath)
            ' The lists are replaced before reading, so earlier data is gone even if the reader
            ' then fails.
            curvenames = New List(Of String)
            meas_axesnames = New List(Of String)
            Measlist = New List(Of List(Of Double))

            ' The extension is matched with Contains on the whole path, so ".txt" anywhere in it,
            ' a folder name included, picks the text reader. The ".xls" test also matches ".xlsx".
            If filenamepath.Contains(".txt") Then
                special_function.ReadTxtFileData(filenamepath, curvenames, meas_axesnames, Measlist)
            ElseIf filenamepath.Contains(".xlsx") Or filenamepath.Contains(".xls") Then
                special_function.ReadExcelFileData(filenamepath, curvenames, meas_axesnames, Measlist)
            Else
                MsgBox("No support for read in file " & _name & ", file extension must be .txt or .xlsx!" & "", MsgBoxStyle.Information)
            End If
        Else : MsgBox("File " & filenamepath & " not found!", vbCritical)
            Return
        End If

    End Sub

    Friend Sub sendData_to_MSchart()

    End Sub
End Module
