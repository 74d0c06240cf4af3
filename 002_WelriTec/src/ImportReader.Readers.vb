' Each Read implementation here turns one source into a list of text lines: the XML reader loads
' an XML file, the SQLite reader loads one table from a database file, and the three server
' readers use a DataTable handed to their constructor. The XML and SQLite readers let the user
' pick a table through Dialog_SelectMDBTable and fill the ByRef Fields list. They abort with a
' message when a column is BLOB. The SQLite and DataTable readers build the lines themselves: a
' header of column names, then one line per row, with values joined by "<$#?>". When ReadType is
' AppendTable, the lines and table name go to Form_CSVplustoTable, and its returned DataArray and
' SelectTable replace them. Cancelling that form returns Nothing.
Imports System.IO
Imports System.Data.SQLite
Imports WelriTec.SQLite

Public Class XMLReader
    Inherits ImportReader
    ''' <summary>
    ''' Returns Nothing in four cases: the file fails to load, the user cancels the table dialog, a
    ''' BLOB column is found, or the append form is cancelled. Otherwise TableName and Fields
    ''' describe the table the user chose.
    ''' </summary>
    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of WelriTec.SQLite.Field) = Nothing) As List(Of String)

        Dim ds As New DataSet()
        Dim result As List(Of String)
        Try

            ' The schema path is the XML path with its extension swapped, so "data\items.xml"
            ' pairs with "data\items.xsd". Reading the schema before ReadXml makes the DataSet use
            ' the declared column types instead of inferring them.
            Dim xsdPath As String = Path.ChangeExtension(FileName, ".xsd")
            'xsdがある場合は、先にスキーマを読む
            If File.Exists(xsdPath) Then
                ds.ReadXmlSchema(xsdPath)
            End If
            'xmlファイルの読み込み

            ds.ReadXml(FileName)

        Catch ex As Exception
            ' A load error ends the call before any dialog opens, so the caller only sees Nothing.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
            Return Nothing
        End Try
        ' The dialog is built from the loaded DataSet, and only the first selected table name is
        ' used.
        Dim dtl As New Dialog_SelectMDBTable(ds)
        If dtl.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            TableName = dtl.SelectedTables(0)

            result = DataTable2List(ds.Tables(TableName), True, Nothing)
            Fields = New List(Of WelriTec.SQLite.Field)
            'データ型をリストアップ
            For Each dct As DataColumn In ds.Tables(TableName).Columns
                ' Any type not listed below, such as System.Decimal or System.Boolean, falls to
                ' Case Else and keeps this TEXT default.
                Dim dtype As WelriTec.SQLite.Data.Type = WelriTec.SQLite.Data.Type.TEXT
                Select Case dct.DataType.ToString
                    Case "System.Byte"
                        dtype = WelriTec.SQLite.Data.Type.INTEGER
                    Case "System.Int64"
                        dtype = WelriTec.SQLite.Data.Type.INTEGER
                    Case "System.Int32"
                        dtype = WelriTec.SQLite.Data.Type.INTEGER
                    Case "System.Int16"
                        dtype = WelriTec.SQLite.Data.Type.INTEGER
                    Case "System.String"
                        dtype = WelriTec.SQLite.Data.Type.TEXT
                    Case "System.Single"
                        dtype = WelriTec.SQLite.Data.Type.REAL
                    Case "System.Double"
                        dtype = WelriTec.SQLite.Data.Type.REAL
                    Case "System.Byte[]"
                        dtype = WelriTec.SQLite.Data.Type.BLOB
                        ' The table dialog is disposed here because this exit skips the Dispose
                        ' after the loop.
                        MsgBox("BLOB型を含むテーブルは変換できません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
                        dtl.Dispose()
                        Return Nothing
                    Case "System.Date"
                        dtype = WelriTec.SQLite.Data.Type.DATETIME
                    Case "System.DateTime"
                        dtype = WelriTec.SQLite.Data.Type.DATETIME
                    Case Else
                End Select
                Dim nf As New WelriTec.SQLite.Field
                ' Caption is used as the field name; a DataColumn's Caption equals its ColumnName
                ' unless it was set separately. Index is the 0-based position in the list, so the
                ' third column gets 2.
                nf.Name = dct.Caption
                nf.DataType = dtype
                nf.ISNullable = True
                nf.ISPrimaryKey = False
                nf.Unique = False
                nf.Comment = ""
                nf.HasIndex = False
                nf.Index = Fields.Count
                Fields.Add(nf)
            Next
            dtl.Dispose()

            ' In append mode the form edits the rows and the target table. Replacing "CSV" in
            ' Label3 adapts the form's wording to XML input. The form is disposed on both the
            ' accept and the cancel path.
            If ReadType = ReadType.AppendTable Then
                Form_CSVplustoTable.DataArray = result
                Form_CSVplustoTable.TableName = TableName
                Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "XML")
                If Form_CSVplustoTable.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                    result = New List(Of String)
                    result = Form_CSVplustoTable.DataArray
                    TableName = Form_CSVplustoTable.SelectTable
                    Form_CSVplustoTable.Dispose()
                Else
                    Form_CSVplustoTable.Dispose()
                    Return Nothing
                End If
            End If
        Else
            dtl.Dispose()
            Return Nothing
        End If
        Return result
    End Function
End Class
Public Class SQLiteReader
    Inherits ImportReader
    ''' <summary>
    ''' The selection dialog is built from the file path and also supplies the password used to open
    ''' the database.
    ''' </summary>
    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of WelriTec.SQLite.Field) = Nothing) As List(Of String)
        Dim result As List(Of String)
        Dim dtlg As New Dialog_SelectMDBTable(FileName)

        If dtlg.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            Dim selectedTables As List(Of String) = dtlg.SelectedTables
            Dim Pass As String = dtlg.Password

            dtlg.Dispose()
            result = New List(Of String)
            TableName = selectedTables(0)
            'フィールドごと全テーブルをSQL取得する
            Dim OP As New SQLiteOperation(Pass, Foreign)
            Fields = OP.GetFields(FileName, TableName, True, False)
            Dim Comment As List(Of String) = OP.GetComments(FileName, TableName)
            ' Comments are copied by position, so Comment(i) must line up with Fields(i), and the
            ' comment list must not be longer than the field list.
            For i As Integer = 0 To Comment.Count - 1
                Fields(i).Comment = Comment(i)
            Next

            ' At most one field named ROWID is removed, because the loop exits after the first
            ' match found from the end.
            For i As Integer = Fields.Count - 1 To 0 Step -1
                If Fields(i).Name = "ROWID" Then
                    Fields.RemoveAt(i)
                    Exit For
                End If
            Next
            ' The table name is bracket-quoted with any "]" doubled, so a table named a]b is
            ' queried as [a]]b].
            Dim ds As DataSet = OP.RunSQL(FileName, "SELECT * FROM [" & Replace(TableName, "]", "]]") & "]", Nothing)
            ' The header joins the field names with "<$#?>". Each field is checked for BLOB while
            ' the header is built.
            Dim line As String = Fields(0).Name
            If Fields(0).DataType = Sqlite.Data.Type.BLOB Then
                MsgBox("BLOB型を含むテーブルは変換できません。", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
                ' Exit Function without assigning the return value gives the caller Nothing.
                Exit Function
            End If
            For i As Integer = 1 To Fields.Count - 1
                If Fields(i).DataType = Sqlite.Data.Type.BLOB Then
                    MsgBox("BLOB型を含むテーブルは変換できません。", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
                    Exit Function
                End If
                line = line & "<$#?>" & Fields(i).Name
            Next

            result.Add(line)
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Each value is turned into text with ToString, so a DBNull value becomes an empty
                ' string between separators.
                line = dr.ItemArray(0).ToString
                For i As Integer = 1 To dr.ItemArray.Length - 1
                    line = line & "<$#?>" & dr.ItemArray(i).ToString
                Next
                result.Add(line)
            Next
            If ReadType = ImportReader.ReadType.AppendTable Then
                Form_CSVplustoTable.DataArray = result
                Form_CSVplustoTable.TableName = TableName
                ' Same append flow as the XML reader, with the form's "CSV" wording changed to
                ' "MDB".
                Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "MDB")
                If Form_CSVplustoTable.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                    result = New List(Of String)
                    result = Form_CSVplustoTable.DataArray
                    TableName = Form_CSVplustoTable.SelectTable
                    Form_CSVplustoTable.Dispose()
                Else
                    Form_CSVplustoTable.Dispose()
                    Exit Function
                End If
            End If
        Else
            dtlg.Dispose()
            Return Nothing
        End If


        Return result
    End Function
End Class
''' <summary>
''' Works from the DataTable given to the constructor rather than from FileName, and leaves Fields
''' untouched.
''' </summary>
Public Class SQLServerReader
    Inherits ImportReader
    ''' <summary>
    ''' Set only by the constructor. Read needs it to have at least one column, because the header
    ''' starts from column 0.
    ''' </summary>
    Private dt As DataTable
    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of WelriTec.SQLite.Field) = Nothing) As List(Of String)

        Dim result As New List(Of String)

        Dim line As String
        With dt
            '１行目はカラム名
            line = .Columns.Item(0).ColumnName
            For i As Integer = 1 To .Columns.Count - 1
                line = line & "<$#?>" & .Columns.Item(i).ColumnName
            Next
            result.Add(line)

            For Each dr As DataRow In .Rows
                line = dr.ItemArray(0).ToString
                For i As Integer = 1 To dr.ItemArray.Length - 1
                    line = line & "<$#?>" & dr.ItemArray(i).ToString
                Next
                result.Add(line)
            Next
        End With
        ' In append mode the form may replace both the rows and TableName; cancelling it returns
        ' Nothing.
        If ReadType = ImportReader.ReadType.AppendTable Then
            Form_CSVplustoTable.DataArray = result
            Form_CSVplustoTable.TableName = TableName
            Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "SQL Server")
            If Form_CSVplustoTable.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                result = New List(Of String)
                result = Form_CSVplustoTable.DataArray
                TableName = Form_CSVplustoTable.SelectTable
                Form_CSVplustoTable.Dispose()
            Else
                Form_CSVplustoTable.Dispose()
                Return Nothing
            End If
        End If


        Return result
    End Function
    ''' <summary>
    ''' Keeps a reference to the supplied table for later Read calls.
    ''' </summary>
    Public Sub New(ByVal Dtbl As DataTable)
        dt = Dtbl
    End Sub
End Class
''' <summary>
''' Same conversion as SQLServerReader; only the wording shown on the append form differs ("MySQL").
''' </summary>
Public Class MySQLReader
    Inherits ImportReader
    ''' <summary>
    ''' Supplied by the constructor; Read needs at least one column.
    ''' </summary>
    Private dt As DataTable
    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of WelriTec.SQLite.Field) = Nothing) As List(Of String)

        Dim result As New List(Of String)
        Dim line As String
        With dt
            '１行目はカラム名
            line = .Columns.Item(0).ColumnName
            For i As Integer = 1 To .Columns.Count - 1
                line = line & "<$#?>" & .Columns.Item(i).ColumnName
            Next
            result.Add(line)

            For Each dr As DataRow In .Rows
                line = dr.ItemArray(0).ToString
                For i As Integer = 1 To dr.ItemArray.Length - 1
                    line = line & "<$#?>" & dr.ItemArray(i).ToString
                Next
                result.Add(line)
            Next
        End With
        If ReadType = ImportReader.ReadType.AppendTable Then
            Form_CSVplustoTable.DataArray = result
            Form_CSVplustoTable.TableName = TableName
            ' Only Label3's text differs from the other DataTable readers.
            Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "MySQL")
            If Form_CSVplustoTable.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                result = New List(Of String)
                result = Form_CSVplustoTable.DataArray
                TableName = Form_CSVplustoTable.SelectTable
                Form_CSVplustoTable.Dispose()
            Else
                Form_CSVplustoTable.Dispose()
                Return Nothing
            End If
        End If


        Return result
    End Function
    Public Sub New(ByVal Dtbl As DataTable)
        dt = Dtbl
    End Sub
End Class


''' <summary>
''' Same conversion as SQLServerReader; the append form's "CSV" wording becomes "postgreSQL".
''' </summary>
Public Class postgreReader
    Inherits ImportReader
    ''' <summary>
    ''' Supplied by the constructor; Read needs at least one column.
    ''' </summary>
    Private dt As DataTable
    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of WelriTec.SQLite.Field) = Nothing) As List(Of String)

        Dim result As New List(Of String)
        Dim line As String
        With dt
            '１行目はカラム名
            line = .Columns.Item(0).ColumnName
            For i As Integer = 1 To .Columns.Count - 1
                line = line & "<$#?>" & .Columns.Item(i).ColumnName
            Next
            result.Add(line)

            For Each dr As DataRow In .Rows
                ' Every row line has as many values as the header has column names, because both
                ' come from the same table.
                line = dr.ItemArray(0).ToString
                For i As Integer = 1 To dr.ItemArray.Length - 1
                    line = line & "<$#?>" & dr.ItemArray(i).ToString
                Next
                result.Add(line)
            Next
        End With
        If ReadType = ImportReader.ReadType.AppendTable Then
            Form_CSVplustoTable.DataArray = result
            Form_CSVplustoTable.TableName = TableName
            Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "postgreSQL")
            If Form_CSVplustoTable.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                result = New List(Of String)
                result = Form_CSVplustoTable.DataArray
                TableName = Form_CSVplustoTable.SelectTable
                Form_CSVplustoTable.Dispose()
            Else
                Form_CSVplustoTable.Dispose()
                Return Nothing
            End If
        End If


        Return result
    End Function
    ''' <summary>
    ''' Stores the table whose columns and rows Read will convert.
    ''' </summary>
    Public Sub New(ByVal Dtbl As DataTable)
        dt = Dtbl
    End Sub
End Class
