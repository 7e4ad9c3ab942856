' Stands in for Microsoft.Office.Interop.Excel: Excel driven through COM, which can't be had here.
' Only the members the program uses. Cells live in a ClosedXML workbook; SaveAs writes it as an .xlsx
' file (whatever the extension) and Workbooks.Open reads one back.
Imports System.IO
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Dim book As New Workbook(New XLWorkbook())
            book.Sheets.Add()
            Return book
        End Function

        Public Function Open(Filename As String) As Workbook
            Using stream As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                Return New Workbook(New XLWorkbook(stream))
            End Using
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Book As XLWorkbook
        Public ReadOnly Property Sheets As Sheets

        Friend Sub New(book As XLWorkbook)
            Me.Book = book
            Sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        Public Sub SaveAs(Filename As String)
            Using stream As New FileStream(Filename, FileMode.Create)
                Book.SaveAs(stream)
            End Using
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Owner As Workbook
        Private Made As Integer

        Friend Sub New(owner As Workbook)
            Me.Owner = owner
        End Sub

        ''' <summary>Like Excel: a new sheet goes before the active one and becomes active, so here
        ''' always first.</summary>
        Public Function Add() As Object
            Made += 1
            Return New Worksheet(Owner.Book.Worksheets.Add("Sheet" & Made, 1))
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Owner.Book.Worksheets.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return New Worksheet(Owner.Book.Worksheet(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Sheet As IXLWorksheet

        Friend Sub New(sheet As IXLWorksheet)
            Me.Sheet = sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(value As String)
                Sheet.Name = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber, 0)
            End Get
        End Property

        ''' <summary>Like Excel, an empty sheet's used range is A1.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim used = Sheet.RangeUsed()
                If used Is Nothing Then Return New Range(Sheet, 1, 1, 1, 1, 0)
                Return New Range(Sheet, used.FirstRow.RowNumber, used.FirstColumn.ColumnNumber, used.LastRow.RowNumber, used.LastColumn.ColumnNumber, 0)
            End Get
        End Property
    End Class

    ''' <summary>A block of cells; Count counts cells, or rows for .Rows, or columns for .Columns.</summary>
    Public Class Range
        Private ReadOnly Sheet As IXLWorksheet
        Private ReadOnly Row1, Col1, Row2, Col2, CountBy As Integer

        Friend Sub New(sheet As IXLWorksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, countBy As Integer)
            Me.Sheet = sheet : Me.Row1 = row1 : Me.Col1 = col1 : Me.Row2 = row2 : Me.Col2 = col2 : Me.CountBy = countBy
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, Row1, Col1, Row2, Col2, 0)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, Row1, Col1, Row2, Col2, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, Row1, Col1, Row2, Col2, 2)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                If CountBy = 1 Then Return Row2 - Row1 + 1
                If CountBy = 2 Then Return Col2 - Col1 + 1
                Return (Row2 - Row1 + 1) * (Col2 - Col1 + 1)
            End Get
        End Property

        ''' <summary>The cell at RowIndex, ColumnIndex counted from this range's top left cell.
        ''' Setting it sets that cell's value.</summary>
        Default Public Property Item(RowIndex As Object, ColumnIndex As Object) As Object
            Get
                Return New Range(Sheet, Row1 + CInt(RowIndex) - 1, Col1 + CInt(ColumnIndex) - 1, Row1 + CInt(RowIndex) - 1, Col1 + CInt(ColumnIndex) - 1, 0)
            End Get
            Set(value As Object)
                CType(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        ''' <summary>The top left cell's value: Nothing when empty, a Double for a number. Like Excel,
        ''' text that reads as a number is kept as that number.</summary>
        Public Property Value As Object
            Get
                Dim v = Sheet.Cell(Row1, Col1).Value
                If v.IsBlank Then Return Nothing
                If v.IsNumber Then Return v.GetNumber()
                If v.IsBoolean Then Return v.GetBoolean()
                If v.IsDateTime Then Return v.GetDateTime()
                Return v.ToString()
            End Get
            Set(value As Object)
                Dim number As Double
                If TypeOf value Is String AndAlso Double.TryParse(CStr(value), number) Then value = number
                Sheet.Cell(Row1, Col1).Value = XLCellValue.FromObject(value)
            End Set
        End Property
    End Class

End Namespace
