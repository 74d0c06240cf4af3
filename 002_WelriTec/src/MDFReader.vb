' Converts one table reached through a connection string into the shared record list.
' Dialog_ImportMDF supplies the tables and the connection string. SetMDFSchema is given Fields for
' the schema, and GetDataSet4mdf loads the rows. The first entry joins the field names with
' "<$#?>", and the rest join each row's values. A BLOB column aborts with a message. Append mode
' passes through Form_CSVplustoTable, relabelled "MDF".
Imports System.Data.SqlClient
Imports System.Data.SQLite

''' <summary>
''' MDFからのSQLiteデータベースに変換
''' </summary>
Public Class MDFReader
    Inherits ImportReader

    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of SQLite.Field) = Nothing) As List(Of String)
        'テーブル名を取得
        Dim f_select As New Dialog_ImportMDF(FileName)
        If f_select.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            Dim DefaultTable As List(Of String) = f_select.SelectedTables
            Dim CS As String = f_select.ConnectionString
            ' The connection string is copied out before the dialog is disposed, and it is used
            ' for both schema and data.
            f_select.Dispose()

            'データ読み込み
            Dim Result As New List(Of String)
            TableName = DefaultTable(0)
            ' The lines below index Fields, so they depend on Fields holding this table's schema
            ' after this call.
            SetMDFSchema(CS, TableName, Fields)

            Dim ds As DataSet = GetDataSet4mdf(CS, TableName)
            ' Nothing from GetDataSet4mdf ends the import with Nothing.
            If ds Is Nothing Then Return Nothing
            ' AAA collects the header; it stays the first entry of Result, ahead of every data
            ' row.
            Dim AAA As String = Fields(0).Name

            ' A BLOB in any column returns Nothing before data rows are added to Result.
            If Fields(0).DataType = SQLite.Data.Type.BLOB Then
                MsgBox("BLOB型を含むテーブルは変換できません。", MsgBoxStyle.Critical)
                Return Nothing
            Else
                For FieldIndex As Integer = 1 To Fields.Count - 1
                    If Fields(FieldIndex).DataType = SQLite.Data.Type.BLOB Then
                        MsgBox("BLOB型を含むテーブルは変換できません。", MsgBoxStyle.Critical)
                        Return Nothing
                    End If
                    AAA &= "<$#?>" & Fields(FieldIndex).Name
                Next
            End If

            Result.Add(AAA)
            For Each MyRow1 As DataRow In ds.Tables(0).Rows
                Dim NewLine As String = MyRow1.ItemArray(0).ToString
                ' Columns are joined in DataRow order, with values as ToString text; for example,
                ' a row of 1 and "x" gives "1<$#?>x".
                For Index As Integer = 1 To MyRow1.ItemArray.Length - 1
                    NewLine &= "<$#?>" & MyRow1.ItemArray(Index).ToString
                Next
                Result.Add(NewLine)
            Next

            If ReadType = WelriTec.ImportReader.ReadType.AppendTable Then
                Form_CSVplustoTable.DataArray = Result
                Form_CSVplustoTable.TableName = TableName
                'MDF
                Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "MDF")
                ' Acceptance swaps in the form's rows and chosen table; Cancel returns Nothing.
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
