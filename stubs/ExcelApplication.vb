' Stand-in for Microsoft Excel's automation object (COM ProgId "Excel.Application"), reached by
' CreateObject("Excel.Application") and late binding. Only the members the program calls:
' Workbooks.Open/Add, Workbooks(n), Worksheets/Sheets (Count, item, Add, For Each), Name, Delete,
' Range, Cells, Columns, UsedRange, Value (2-D arrays, 1-based on reading as Excel gives them),
' Address, NumberFormatLocal, SaveAs, Close, Quit. The workbook is read and written as a real .xlsx
' through ClosedXML; SaveAs always writes the .xlsx format, whatever the extension, and Open cannot
' read the old binary .xls format (ClosedXML throws on it).
Imports ClosedXML.Excel

Namespace Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Sub Quit()
            Workbooks.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Inherits List(Of Workbook)
        Default Public Shadows ReadOnly Property Item(ByVal Index As Integer) As Workbook
            Get
                Return MyBase.Item(Index - 1)
            End Get
        End Property
        Public Function Open(ByVal FileName As String) As Workbook
            ' Read from the bytes, as ClosedXML refuses an "xls" name also on opening.
            Dim wb As New Workbook(Me, New XLWorkbook(New IO.MemoryStream(IO.File.ReadAllBytes(FileName))))
            MyBase.Add(wb)
            Return wb
        End Function
        Public Shadows Function Add() As Workbook
            Dim xb As New XLWorkbook()
            xb.Worksheets.Add("Sheet1")
            Dim wb As New Workbook(Me, xb)
            MyBase.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly Owner As Workbooks
        Friend ReadOnly Book As XLWorkbook
        Public ReadOnly Property Worksheets As Sheets
        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property
        Friend Sub New(ByVal Owner As Workbooks, ByVal Book As XLWorkbook)
            Me.Owner = Owner
            Me.Book = Book
            Worksheets = New Sheets(Me)
        End Sub
        Public Sub SaveAs(ByVal FileName As String)
            ' ClosedXML refuses an "xls" name, so the .xlsx content is written through a stream.
            Using s As IO.FileStream = IO.File.Create(FileName)
                Book.SaveAs(s)
            End Using
        End Sub
        Public Sub Close()
            Book.Dispose()
            Owner.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly Book As Workbook
        Friend Active As IXLWorksheet
        Friend Sub New(ByVal Book As Workbook)
            Me.Book = Book
            Active = Book.Book.Worksheets.First
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Book.Book.Worksheets.Count
            End Get
        End Property
        ''' <summary>番号(1から)またはシート名</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return New Worksheet(Me, Book.Book.Worksheet(CStr(Index)))
                Return New Worksheet(Me, Book.Book.Worksheet(CInt(Index)))
            End Get
        End Property
        ''' <summary>作業中のシートの前に新しいシートを挿入し、それを作業中にする</summary>
        Public Function Add() As Worksheet
            Dim n As Integer = 1
            Do While Book.Book.Worksheets.Contains("Sheet" & n)
                n += 1
            Loop
            Active = Book.Book.Worksheets.Add("Sheet" & n, Active.Position)
            Return New Worksheet(Me, Active)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Book.Book.Worksheets.Select(Function(s) New Worksheet(Me, s)).ToList.GetEnumerator
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly Owner As Sheets
        Friend ReadOnly Sheet As IXLWorksheet
        Friend Sub New(ByVal Owner As Sheets, ByVal Sheet As IXLWorksheet)
            Me.Owner = Owner
            Me.Sheet = Sheet
        End Sub
        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(ByVal value As String)
                Sheet.Name = value
            End Set
        End Property
        Public Sub Delete()
            If Owner.Active Is Sheet Then Owner.Active = Sheet.Workbook.Worksheets.First(Function(s) s IsNot Sheet)
            Sheet.Delete()
        End Sub
        Public Function Cells(ByVal Row As Integer, ByVal Column As Integer) As Range
            Return New Range(Sheet.Range(Row, Column, Row, Column))
        End Function
        Public Function Columns(ByVal Column As Integer) As Range
            Return New Range(Sheet.Range(1, Column, XLHelper.MaxRowNumber, Column)) With {.Whole = Sheet.Column(Column)}
        End Function
        Public Function Range(ByVal Cell1 As Range, ByVal Cell2 As Range) As Range
            Dim a As IXLRangeAddress = Cell1.Area.RangeAddress, b As IXLRangeAddress = Cell2.Area.RangeAddress
            Return New Range(Sheet.Range(Math.Min(a.FirstAddress.RowNumber, b.FirstAddress.RowNumber), Math.Min(a.FirstAddress.ColumnNumber, b.FirstAddress.ColumnNumber),
                                         Math.Max(a.LastAddress.RowNumber, b.LastAddress.RowNumber), Math.Max(a.LastAddress.ColumnNumber, b.LastAddress.ColumnNumber)))
        End Function
        ''' <summary>値のあるセルを囲む範囲(空のシートはA1)</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim r As IXLRange = Sheet.RangeUsed()
                If r Is Nothing Then r = Sheet.Range(1, 1, 1, 1)
                Return New Range(r)
            End Get
        End Property
    End Class

    Public Class Range
        Friend ReadOnly Area As IXLRange
        '列全体(書式は列に持たせ、百万のセルを作らない)
        Friend Whole As IXLColumn
        Friend Sub New(ByVal Area As IXLRange)
            Me.Area = Area
        End Sub
        Public ReadOnly Property Address As String
            Get
                Dim a As IXLRangeAddress = Area.RangeAddress
                Return a.FirstAddress.ToStringFixed() & ":" & a.LastAddress.ToStringFixed()
            End Get
        End Property
        Public WriteOnly Property NumberFormatLocal As String
            Set(ByVal value As String)
                If Whole IsNot Nothing Then Whole.Style.NumberFormat.Format = value Else Area.Style.NumberFormat.Format = value
            End Set
        End Property
        ''' <summary>1つのセルなら値そのもの、それ以外は(1から数える)2次元配列。配列の代入は範囲と配列の重なる部分に書き込む</summary>
        Public Property Value As Object
            Get
                Dim rows As Integer = Area.RowCount, cols As Integer = Area.ColumnCount
                If rows = 1 AndAlso cols = 1 Then Return CellValue(Area.FirstCell)
                Dim arr As Array = Array.CreateInstance(GetType(Object), {rows, cols}, {1, 1})
                For r As Integer = 1 To rows
                    For c As Integer = 1 To cols
                        arr.SetValue(CellValue(Area.Cell(r, c)), r, c)
                    Next
                Next
                Return arr
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is Array AndAlso CType(value, Array).Rank = 2 Then
                    Dim arr As Array = value
                    For r As Integer = 0 To Math.Min(Area.RowCount, arr.GetLength(0)) - 1
                        For c As Integer = 0 To Math.Min(Area.ColumnCount, arr.GetLength(1)) - 1
                            Area.Cell(r + 1, c + 1).Value = ToCellValue(arr.GetValue(r + arr.GetLowerBound(0), c + arr.GetLowerBound(1)))
                        Next
                    Next
                Else
                    Area.Value = ToCellValue(value)
                End If
            End Set
        End Property
        ''' <summary>Excelと同じく、空の文字列は空のセルに、数値として読める文字列は数値になる</summary>
        Private Shared Function ToCellValue(ByVal Value As Object) As XLCellValue
            Dim d As Double
            If TypeOf Value Is String AndAlso CStr(Value) = "" Then Return Blank.Value
            If TypeOf Value Is String AndAlso Double.TryParse(CStr(Value), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            Return XLCellValue.FromObject(Value)
        End Function
        Private Shared Function CellValue(ByVal Cell As IXLCell) As Object
            Dim v As XLCellValue = Cell.Value
            Select Case v.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Boolean : Return v.GetBoolean
                Case XLDataType.Number : Return v.GetNumber
                Case XLDataType.DateTime : Return v.GetDateTime
                Case XLDataType.TimeSpan : Return v.GetTimeSpan
                Case Else : Return v.ToString
            End Select
        End Function
    End Class
End Namespace
