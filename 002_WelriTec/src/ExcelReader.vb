' Leaves sheet choice and reading to Form_ReadExcel, then takes its rows, its chosen sheet as the
' table name, and its field definitions. Cancelling that form sets the result to Nothing and the
' table name to empty, which skips the append step. In append mode, Form_CSVplustoTable is
' relabelled from "CSV" to "Excel", and its data and table choice replace the results.
Imports System.Data.SQLite

Public Class ExcelReader
    Inherits ImportReader

    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of SQLite.Field) = Nothing) As List(Of String)
        Dim Result As New List(Of String)
        'シート名を選択するフォームを表示する
        Dim f_select As New Form_ReadExcel(FileName)
        If f_select.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            'Return候補にデータを移す
            Result = f_select.DataArray
            TableName = f_select.TargetSheet
            'フィールド情報を一応取得
            Fields = New List(Of SQLite.Field)
            ' The field list is a new list filled with the form's fields, so the caller does not
            ' share the form's list object.
            Fields.AddRange(f_select.Fields)
        Else
            Result = Nothing
            TableName = ""
        End If
        f_select.Dispose()
        ' An empty TableName marks a cancelled sheet dialog, so the function ends with Nothing and
        ' shows no append form.
        If Not TableName = "" Then
            'テーブルに連結したい場合
            If ReadType = WelriTec.ImportReader.ReadType.AppendTable Then
                Form_CSVplustoTable.DataArray = Result
                Form_CSVplustoTable.TableName = TableName
                'Excel
                Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "Excel")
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
        End If
        Return Result
    End Function
End Class
