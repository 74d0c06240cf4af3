' Converts one table of an FDB file into the shared record list. The first entry is the field
' names joined by "<$#?>", and each later entry is one row's values joined the same way. The table
' comes from Dialog_SelectMDBTable, and only the first selected table is read. Field definitions
' come from GetFDBFieldsToSQLiteFiled and the rows from OpenFDB. A BLOB field stops the import
' with a message. Append mode passes through Form_CSVplustoTable, relabelled "FDB".
Imports System.Data.SQLite
''' <summary>
''' FDBからのSQLiteデータベースに変換
''' </summary>
Public Class FDBReader
    Inherits ImportReader

    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of SQLite.Field) = Nothing) As List(Of String)
        'テーブル名を取得
        Dim f_select As New Dialog_SelectMDBTable(FileName)
        If f_select.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            Dim DefaultTable As List(Of String) = f_select.SelectedTables
            Dim Password As String = f_select.Password
            f_select.Dispose()

            'データ読み込み
            Dim Result As New List(Of String)
            ' Only the first selected table is converted; any further selections are ignored.
            TableName = DefaultTable(0)
            Fields = GetFDBFieldsToSQLiteFiled(FileName, TableName)

            Dim ds As DataSet = OpenFDB(FileName, DefaultTable(0))
            ' Nothing from OpenFDB ends the import with Nothing and no message.
            If ds Is Nothing Then Return Nothing
            Dim Header As String = Fields(0).Name
            ' The BLOB check runs field by field while the header is built, so a BLOB in any
            ' column returns Nothing before any row is added.
            If Fields(0).DataType = SQLite.Data.Type.BLOB Then
                MsgBox("BLOB型を含むテーブルは変換できません。", MsgBoxStyle.Critical)
                Return Nothing
            Else
                For FieldIndex As Integer = 1 To Fields.Count - 1
                    If Fields(FieldIndex).DataType = SQLite.Data.Type.BLOB Then
                        MsgBox("BLOB型を含むテーブルは変換できません。", MsgBoxStyle.Critical)
                        Return Nothing
                    End If
                    Header &= "<$#?>" & Fields(FieldIndex).Name
                Next
            End If

            Result.Add(Header)
            For Each MyRow1 As DataRow In ds.Tables(0).Rows
                Dim NewLine As String = MyRow1.ItemArray(0).ToString
                ' In DATETIME columns, text containing "/" has its slashes turned into hyphens and
                ' everything from the first space dropped, so "Y/M/D h:mm:ss" becomes "Y-M-D".
                If Fields(0).DataType = SQLite.Data.Type.DATETIME And InStr(NewLine, "/") <> 0 Then NewLine = Split(Replace(NewLine, "/", "-"), " ")(0)
                ' Values are matched to Fields by position, so this relies on the field list and
                ' the row columns being in the same order.
                For Index As Integer = 1 To MyRow1.ItemArray.Length - 1
                    Dim temp As String = MyRow1.ItemArray(Index).ToString
                    If Fields(Index).DataType = SQLite.Data.Type.DATETIME And InStr(temp, "/") <> 0 Then
                        'SQLiteDBでは日付が座標に変換されようで
                        temp = Split(Replace(temp, "/", "-"), " ")(0)
                    End If
                    NewLine &= "<$#?>" & temp
                Next
                Result.Add(NewLine)
            Next

            If ReadType = WelriTec.ImportReader.ReadType.AppendTable Then
                Form_CSVplustoTable.DataArray = Result
                Form_CSVplustoTable.TableName = TableName
                'FDB
                Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "FDB")
                ' On acceptance, the form's rows and chosen table replace the converted data;
                ' Cancel returns Nothing.
                If Form_CSVplustoTable.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    Result = New List(Of String)
                    Result = Form_CSVplustoTable.DataArray
                    TableName = Form_CSVplustoTable.SelectTable
                    Form_CSVplustoTable.Dispose()
                Else
                    Form_CSVplustoTable.Dispose()
                    Return Nothing
                End If
            End If
            Return Result
        Else
            f_select.Dispose()
            Return Nothing
        End If
    End Function
End Class
