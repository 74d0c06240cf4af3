Imports System.Data.SQLite

Partial Public Class SQLiteOperation

#Region "11-1-2 RunQuery method (one SQL text)"
    ''' <summary>RunQuery method performs one SQL text (one or more statements) on SQLite database file.</summary>
    ''' <param name="SqlFileName">Target SQLite database file path.</param>
    ''' <param name="QueryStr">Input querys.</param>
    ''' <param name="UseTransaction">Runs the querys in one transaction, rolled back on error.</param>
    ''' <returns>"True" on success, else the error text (which is shown too).</returns>
    Public Function RunQuery(ByVal SqlFileName As String, ByVal QueryStr As String, ByVal UseTransaction As Boolean) As String
        ' Nothing to run (e.g. Save As with no pending changes); System.Data.SQLite fails on an
        ' empty text inside a transaction.
        If Trim(QueryStr) = "" Then Return "True"
        Dim Opcn As New SQLiteConnection(GetConnectionString(SqlFileName, False))
        Dim trans As SQLiteTransaction = Nothing
        Try
            Opcn.SetPassword(Password)
            Opcn.Open()
            If UseTransaction Then trans = Opcn.BeginTransaction
            Using Cmd As SQLiteCommand = Opcn.CreateCommand
                Cmd.CommandText = QueryStr
                Cmd.ExecuteNonQuery()
            End Using
            If trans IsNot Nothing Then trans.Commit()
            Return "True"
        Catch ex As Exception
            If trans IsNot Nothing Then trans.Rollback()
            MsgBox(ex.Message.ChangeErrorComment, MsgBoxStyle.Critical)
            Return ex.Message
        Finally
            Opcn.Close()
        End Try
    End Function
#End Region

#Region "11-1-x GetTriggers method"
    ''' <summary>Returns the triggers of the table.</summary>
    Public Function GetTriggers(ByVal SQLiteFileName As String, ByVal TableName As String) As List(Of Class_Trigger)
        Dim lst As New List(Of Class_Trigger)
        Using Opcn As New SQLiteConnection(GetConnectionString(SQLiteFileName, False))
            Opcn.SetPassword(Password)
            Opcn.Open()
            Using Cmd As SQLiteCommand = Opcn.CreateCommand
                Cmd.CommandText = "SELECT name,tbl_name,sql FROM sqlite_master WHERE type='trigger' AND tbl_name=@tbl;"
                Cmd.Parameters.AddWithValue("@tbl", TableName)
                Using rd As SQLiteDataReader = Cmd.ExecuteReader
                    While rd.Read
                        lst.Add(New Class_Trigger With {.Name = rd.GetString(0), .TableName = rd.GetString(1), .Definition = rd.GetString(2)})
                    End While
                End Using
            End Using
        End Using
        Return lst
    End Function
#End Region

End Class
