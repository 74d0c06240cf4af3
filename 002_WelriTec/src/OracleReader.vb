' Turns a DataTable handed to the constructor into the shared record list, so Read does not open
' FileName and leaves Fields untouched. The first entry joins the column names with "<$#?>", and
' each row then joins its values' ToString text the same way. In append mode, Form_CSVplustoTable,
' relabelled "Oracle", supplies the final rows and table name. In other modes, TableName is
' returned as passed in.
Imports System.Data.OracleClient

''' <summary>
''' Oracleのを変換
''' </summary>
Public Class OracleReader
    Inherits ImportReader

    ''' <summary>
    ''' Set only by the constructor; Read uses its columns and rows, and reading Columns.Item(0)
    ''' needs at least one column.
    ''' </summary>
    Private dt As DataTable
    Public Overrides Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of SQLite.Field) = Nothing) As List(Of String)
        Dim Result As New List(Of String)

        '新規追記
        With Me.dt
            ' Column names come straight from the DataTable, with no type check, so no BLOB test
            ' happens on this path.
            Dim temp As String = .Columns.Item(0).ColumnName
            For Index As Integer = 1 To .Columns.Count - 1
                temp &= "<$#?>" & .Columns.Item(Index).ColumnName
            Next
            Result.Add(temp)

            For Each MyRow2 As DataRow In .Rows
                ' A row with values 5 and "a" gives "5<$#?>a".
                Dim ANSWERS As String = MyRow2.ItemArray(0).ToString
                For Index As Integer = 1 To MyRow2.ItemArray.Length - 1
                    ANSWERS &= "<$#?>" & MyRow2.ItemArray(Index).ToString
                Next
                Result.Add(ANSWERS)
            Next
        End With
        If ReadType = WelriTec.ImportReader.ReadType.AppendTable Then
            Form_CSVplustoTable.DataArray = Result
            Form_CSVplustoTable.TableName = TableName
            '読込元がOracleテーブルの場合
            Form_CSVplustoTable.Label3.Text = Replace(Form_CSVplustoTable.Label3.Text, "CSV", "Oracle")
            ' Acceptance replaces the rows and table name with the form's results; Cancel returns
            ' Nothing.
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
    End Function

    ''' <summary>
    ''' Stores the table that every later Read call converts.
    ''' </summary>
    Public Sub New(ByVal Dtbl As DataTable)
        dt = Dtbl
    End Sub
End Class
