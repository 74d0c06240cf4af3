' Converts one table of an MDB file into the shared record list. The first entry is the field
' names joined by "<$#?>", and each later entry is one row's values joined by ToString.
' Dialog_SelectMDBTable supplies the table list and a password. The password goes to both
' GetMDBFieldsToSQLiteFiled for the field definitions and OpenMDB for the data. A BLOB column
' aborts with a message. Append mode goes through Form_CSVplustoTable, relabelled "MDB".
Imports System.Data.OleDb
Imports System.Data.SQLite

''' <summary>
''' MDBからのSQLiteデータベースに変換
''' </summary>
Public Class MDBReader
    Inherits ImportReader

    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of SQLite.Field) = Nothing) As List(Of String)
        'テーブル名とパスワードを取得
        Dim f_select As New Dialog_SelectMDBTable(FileName)
        If f_select.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            Dim DefaultTable As List(Of String) = f_select.SelectedTables
            Dim Password As String = f_select.Password
            ' The dialog is disposed only after the table list and password have been copied out
            ' of it.
            f_select.Dispose()

            'データ読み込み
            Dim Result As New List(Of String)
            ' Only the first selected table is read, and its name becomes the target table name.
            TableName = DefaultTable(0)
            'フィールド定義を埋め込む
            Fields = GetMDBFieldsToSQLiteFiled(FileName, TableName, Password)

            Dim ds As DataSet = OpenMDB(FileName, DefaultTable(0), Password)
            ' A failed open gives Nothing here, and the import returns Nothing with no message of
            ' its own.
            If ds Is Nothing Then Return Nothing
            Dim Header As String = Fields(0).Name

            ' Any BLOB field, first or later, stops the import before rows are read, because the
            ' header loop checks each field in turn.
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
                ' Unlike the FDB path, DATETIME values are not reformatted here; each value is
                ' written as its ToString text.
                Dim NewLine As String = MyRow1.ItemArray(0).ToString
                For Index As Integer = 1 To MyRow1.ItemArray.Length - 1
                    NewLine &= "<$#?>" & MyRow1.ItemArray(Index).ToString
                Next
                Result.Add(NewLine)
            Next

            If ReadType = WelriTec.ImportReader.ReadType.AppendTable Then
                Form_CSVplustoTable.DataArray = Result
                Form_CSVplustoTable.TableName = TableName
                'MDB
                Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "MDB")
                ' Acceptance replaces the rows and table name with the form's results; Cancel
                ' returns Nothing.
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
