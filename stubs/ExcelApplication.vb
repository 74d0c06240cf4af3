' Stand-in for Microsoft Excel's automation object (COM ProgId "Excel.Application"), reached by
' CreateObject("Excel.Application") and late binding. Only the members the program calls:
' Workbooks.Open/Add, Workbooks(n), Worksheets/Sheets (Count, item, Add, For Each), Name, Delete,
' Range, Cells, Columns, UsedRange, Value (2-D arrays, 1-based on reading as Excel gives them),
' Address, NumberFormatLocal, SaveAs, Close, Quit. The workbook is read and written as a real .xlsx
' through ClosedXML, whatever the extension; SaveAs with FileFormat 56 (xlExcel8) writes the old
' binary .xls format and Open reads it, both through NPOI's HSSF, with the sheets and their values
' (numbers, booleans, text; dates on reading) but no formats.
Imports ClosedXML.Excel
Imports NPOI.SS.UserModel

Namespace Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Sub Quit()
            ' This only empties the list, and books still open are not disposed; Excel would close
            ' them and end its process.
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
            ' Read from the bytes, as ClosedXML refuses an "xls" name also on opening. The .xls
            ' format starts with the OLE2 signature D0 CF 11 E0.
            Dim bytes As Byte() = IO.File.ReadAllBytes(FileName)
            Dim wb As New Workbook(Me, If(bytes.Length >= 4 AndAlso BitConverter.ToUInt32(bytes, 0) = &HE011CFD0UI, FromXls(bytes), New XLWorkbook(New IO.MemoryStream(bytes))))
            MyBase.Add(wb)
            Return wb
        End Function
        ''' <summary>.xlsのシートと値(式はその結果)</summary>
        Private Shared Function FromXls(ByVal Bytes As Byte()) As XLWorkbook
            Dim hb As New NPOI.HSSF.UserModel.HSSFWorkbook(New IO.MemoryStream(Bytes))
            Dim xb As New XLWorkbook()
            For i As Integer = 0 To hb.NumberOfSheets - 1
                Dim ws As IXLWorksheet = xb.Worksheets.Add(hb.GetSheetName(i))
                Dim rows As IEnumerator = hb.GetSheetAt(i).GetRowEnumerator()
                Do While rows.MoveNext()
                    For Each c As ICell In CType(rows.Current, IRow).Cells
                        Dim x As IXLCell = ws.Cell(c.RowIndex + 1, c.ColumnIndex + 1)
                        Select Case If(c.CellType = CellType.Formula, c.CachedFormulaResultType, c.CellType)
                            Case CellType.Numeric : If DateUtil.IsCellDateFormatted(c) Then x.Value = c.DateCellValue Else x.Value = c.NumericCellValue
                            Case CellType.Boolean : x.Value = c.BooleanCellValue
                            Case CellType.String : x.Value = c.StringCellValue
                        End Select
                    Next
                Loop
            Next
            Return xb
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
        ''' <summary>FileFormat 56 (xlExcel8)はExcel 97-2003形式、それ以外は.xlsx</summary>
        Public Sub SaveAs(ByVal FileName As String, Optional ByVal FileFormat As Integer = 51)
            ' ClosedXML refuses an "xls" name, so the .xlsx content is written through a stream.
            Using s As IO.FileStream = IO.File.Create(FileName)
                If FileFormat = 56 Then ToXls().Write(s) Else Book.SaveAs(s)
            End Using
        End Sub
        ''' <summary>シートと値をExcel 97-2003形式(HSSF)に写す</summary>
        Private Function ToXls() As NPOI.HSSF.UserModel.HSSFWorkbook
            Dim hb As New NPOI.HSSF.UserModel.HSSFWorkbook()
            For Each ws As IXLWorksheet In Book.Worksheets
                Dim hs As ISheet = hb.CreateSheet(ws.Name)
                For Each x As IXLCell In ws.CellsUsed()
                    Dim r As IRow = If(hs.GetRow(x.Address.RowNumber - 1), hs.CreateRow(x.Address.RowNumber - 1))
                    Dim c As ICell = r.CreateCell(x.Address.ColumnNumber - 1)
                    Select Case x.Value.Type
                        Case XLDataType.Number : c.SetCellValue(x.Value.GetNumber)
                        Case XLDataType.Boolean : c.SetCellValue(x.Value.GetBoolean)
                        ' Dates and times go into the .xls as text here, where Excel stores them
                        ' as serial numbers.
                        Case Else : c.SetCellValue(x.Value.ToString)
                    End Select
                Next
            Next
            Return hb
        End Function
        ''' <summary>
        ''' Unsaved changes are dropped without the prompt Excel can show.
        ''' </summary>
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
        ''' <summary>
        ''' This takes only two Range arguments; Excel also accepts address strings.
        ''' </summary>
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
        ''' <summary>
        ''' This is write only here, and the text becomes the format code unchanged; Excel can also
        ''' read it, and translates it from the user's locale.
        ''' </summary>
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
                ' Cells of the range beyond the array are left as they were, where Excel fills
                ' them with #N/A.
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
            ' Only invariant-culture numbers are converted; Excel also turns date, percent or
            ' currency text into values, using the local settings.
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
                ' Error cells come back as text, where Excel returns an error variant.
                Case Else : Return v.ToString
            End Select
        End Function
    End Class
End Namespace
