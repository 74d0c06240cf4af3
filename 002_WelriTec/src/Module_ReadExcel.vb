''' <summary>
''' Flattens a DataTable into delimited text lines plus a matching list of SQLite.Field
''' descriptions, and lists a workbook's sheet names through Excel automation. DataTable2List emits
''' a header line first, then one line per data row, joining cells with the marker &lt;$#?&gt;. The
''' header comes either from the column captions or from the first row that has a value in column 0.
''' GetExcelSheets only reads sheet names and does not use DataTable2List.
''' </summary>
Module Module_ReadExcel
    ''' <summary>
    ''' Fields is always replaced by a new list with one entry per column. Each entry is typed by
    ''' SQLite.Data.GetDataType from the column's .NET type name and is nullable and non-key.
    ''' INColumn chooses whether header names come from the captions or from a row.
    ''' </summary>
    Function DataTable2List(ByRef dt As DataTable, Optional ByVal INColumn As Boolean = True, Optional ByRef Fields As List(Of SQLite.Field) = Nothing) As List(Of String)
        Dim i As Integer
        Dim rT As New List(Of String)
        Fields = New List(Of SQLite.Field)
        Dim StartRow As Integer = 0

        If INColumn = True Then
            Dim sT As String = dt.Columns(0).Caption
            Dim fT As New SQLite.Field
            fT.Name = dt.Columns(0).Caption
            fT.DataType = SQLite.Data.GetDataType(dt.Columns(0).DataType.ToString)
            fT.ParentTableName = dt.TableName
            fT.ISNullable = True
            fT.Unique = False
            fT.Index = 0
            fT.HasIndex = False
            fT.ISPrimaryKey = False
            fT.DefaultValue = Nothing
            fT.Comment = ""
            fT.AutoIncrement = False
            Fields.Add(fT)

            For i = 1 To dt.Columns.Count - 1
                sT = sT & "<$#?>" & dt.Columns(i).Caption
                fT = New SQLite.Field
                fT.Name = dt.Columns(i).Caption
                fT.DataType = SQLite.Data.GetDataType(dt.Columns(i).DataType.ToString)
                fT.ParentTableName = dt.TableName
                fT.ISNullable = True
                fT.Unique = False
                fT.Index = i
                fT.HasIndex = False
                fT.ISPrimaryKey = False
                fT.DefaultValue = Nothing
                fT.Comment = ""
                fT.AutoIncrement = False
                Fields.Add(fT)
            Next
            rT.Add(sT)
        Else
            ' Leading rows whose first cell is null are skipped to find the header row. A null
            ' header cell in any later column becomes an empty field name.
            Do While dt.Rows(StartRow)(0) Is DBNull.Value
                StartRow += 1
            Loop
            Dim sT As String = dt.Rows(StartRow)(0)
            Dim fT As New SQLite.Field
            fT.Name = dt.Rows(StartRow)(0)
            fT.DataType = SQLite.Data.GetDataType(dt.Columns(0).DataType.ToString)
            fT.ParentTableName = dt.TableName
            fT.ISNullable = True
            fT.Unique = False
            fT.Index = 0
            fT.HasIndex = False
            fT.ISPrimaryKey = False
            fT.DefaultValue = Nothing
            fT.Comment = ""
            fT.AutoIncrement = False
            Fields.Add(fT)

            For i = 1 To dt.Columns.Count - 1
                sT = sT & "<$#?>" & dt.Rows(StartRow)(i)
                fT = New SQLite.Field
                fT.Name = If(dt.Rows(StartRow)(i) Is DBNull.Value, "", CStr(dt.Rows(StartRow)(i)))
                fT.DataType = SQLite.Data.GetDataType(dt.Columns(i).DataType.ToString)
                fT.ParentTableName = dt.TableName
                fT.ISNullable = True
                fT.Unique = False
                fT.Index = i
                fT.HasIndex = False
                fT.ISPrimaryKey = False
                fT.DefaultValue = Nothing
                fT.Comment = ""
                fT.AutoIncrement = False
                Fields.Add(fT)
            Next
            rT.Add(sT)
        End If

        Dim w As Integer = 0
        ' When the header comes from a row, data starts on the row after it, so neither the header
        ' nor the blank rows above it reappear as data.
        If INColumn = False Then w = StartRow + 1
        ' Null cells add nothing between markers, and DateTime columns are formatted with
        ' MyDateTimeFormat. A two-column row holding 5 and null gives "5<$#?>".
        For i = w To dt.Rows.Count - 1
            Dim sT2 As String
            If dt.Rows(i)(0) Is DBNull.Value = False Then
                If dt.Columns(0).DataType Is GetType(DateTime) Then
                    sT2 = Format(dt.Rows(i)(0), MyDateTimeFormat)
                Else
                    sT2 = dt.Rows(i)(0)
                End If
            Else
                sT2 = ""
            End If
            Dim sT As String = sT2
            Dim j As Integer
            For j = 1 To dt.Columns.Count - 1
                If dt.Rows(i)(j) Is DBNull.Value = False Then
                    If dt.Columns(j).DataType Is GetType(DateTime) Then
                        sT = sT & "<$#?>" & Format(dt.Rows(i)(j), MyDateTimeFormat)
                    Else
                        sT = sT & "<$#?>" & dt.Rows(i)(j)
                    End If
                Else
                    sT = sT & "<$#?>"
                End If
            Next
            rT.Add(sT)
        Next

        Return rT
    End Function
    ''' <summary>
    ''' Starts Excel through COM, opens the workbook and collects each worksheet name in workbook
    ''' order. The Finally quits Excel and calls KillProcess even when opening the file throws.
    ''' </summary>
    Function GetExcelSheets(ByVal ExcelFileName As String) As List(Of String)
        Dim rT As New List(Of String)

        Dim xlbk, xlapp, xlsht As Object
        xlapp = CreateObject("Excel.Application")
        Try
            xlbk = xlapp.Workbooks.Open(ExcelFileName)
            For Each xlsht In xlbk.Worksheets
                rT.Add(xlsht.Name)
            Next
            xlbk.Close()
        Finally
            xlapp.Quit()

            KillProcess()
        End Try

        Return rT
    End Function

End Module
