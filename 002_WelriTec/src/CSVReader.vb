' Reads a comma- or tab-delimited text file into a list of strings: one entry per record, with the
' fields joined by the "<$#?>" separator. The first record is kept as the list's first entry. It
' is also turned into field definitions, all TEXT, nullable, unindexed and not primary keys. In
' append mode, the list and table name pass through Form_CSVplustoTable, and what it returns
' replaces both. Otherwise the table name becomes the file name without its extension.
Imports System.IO

''' <summary>
''' CSV読込クラス
''' </summary>
Public Class CSVReader
    Inherits ImportReader

    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of SQLite.Field) = Nothing) As List(Of String)
        'データを読みとる際に使用する文字コードを推定
        Dim FileEncode As System.Text.Encoding = WelriTec.FileEncoding(FileName)
        ' When the encoding guess gives Nothing, code page 932 (Shift_JIS, as the existing comment
        ' says) is used.
        If FileEncode Is Nothing Then
            'エンコード不明時SjisでOK
            FileEncode = System.Text.Encoding.GetEncoding(932)
        End If
        Dim Result As New List(Of String)
        'フィールド情報はnewする
        Fields = New List(Of SQLite.Field)
        Using parser As New FileIO.TextFieldParser(FileName, FileEncode)
            parser.TextFieldType = FileIO.FieldType.Delimited
            ' The extension is lower-cased first, so ".TXT" is also tab-delimited; ".csv" and
            ' every other extension use commas.
            If IO.Path.GetExtension(FileName).ToLower = ".txt" Then
                parser.SetDelimiters("" & vbTab)
            Else
                parser.SetDelimiters(",")
            End If
            ' Starting at -1 makes the first record read index 0, which is the header record.
            Dim NowIndex As Integer = -1
            While Not parser.EndOfData
                NowIndex += 1
                Dim readLine As String() = parser.ReadFields()
                If NowIndex = 0 Then
                    'フィールド名にする（あとで調整する）
                    Dim FieldIndex As Integer = -1
                    For Each FieldName As String In readLine
                        FieldIndex += 1
                        Dim F As New SQLite.Field
                        F.Name = FieldName
                        F.DataType = SQLite.Data.Type.TEXT
                        F.Index = FieldIndex
                        F.ISNullable = True
                        F.Unique = False
                        F.HasIndex = False
                        F.ISPrimaryKey = False
                        F.ParentTableName = TableName
                        F.Password = ""
                        F.Comment = ""
                        Fields.Add(F)
                    Next
                End If
                ' The header and every data row are both joined, so a header "a,b" plus row "1,2"
                ' gives "a<$#?>b" then "1<$#?>2".
                Result.Add(String.Join("<$#?>", readLine))
            End While
        End Using

        If ReadType = WelriTec.ImportReader.ReadType.AppendTable Then
            'テーブルに連結したい場合
            Form_CSVplustoTable.DataArray = Result
            Form_CSVplustoTable.TableName = TableName
            ' Any result except Cancel counts as acceptance: the form's DataArray and SelectTable
            ' replace Result and TableName. Cancel returns Nothing, so callers must check for it.
            If Form_CSVplustoTable.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                Result = New List(Of String)
                Result = Form_CSVplustoTable.DataArray
                TableName = Form_CSVplustoTable.SelectTable
                Form_CSVplustoTable.Dispose()
            Else
                Form_CSVplustoTable.Dispose()
                Return Nothing
            End If
        Else
            ' In new-database and new-table modes, the table name is taken from the file name,
            ' e.g. "sales.csv" gives "sales".
            TableName = IO.Path.GetFileNameWithoutExtension(FileName)
        End If
        Return Result
    End Function
End Class
