''' <summary>
''' Wraps one SQLite connection, transaction and command taken from a SQLiteOperation, so several
''' statements run as one unit. Open must be called first: it opens the connection, begins the
''' transaction and creates the command that RunSQL reuses for each statement. RunSQL times each
''' statement with a stopwatch stored on the shared operation object. On error it shows a message
''' and returns False instead of throwing. Commit or Rollback ends the unit, and both close it. A
''' failed commit rolls back and rethrows as ApplicationException.
''' </summary>
Public Class RunOfSQL
    Private Tran As System.Data.SQLite.SQLiteTransaction
    Private cmd As System.Data.SQLite.SQLiteCommand
    Private cn As System.Data.SQLite.SQLiteConnection
    Private _op As SQLiteOperation
    Private _SQLiteFile As String
    Public Sub New(ByRef SQLiteVB_ As SQLiteOperation)
        _op = SQLiteVB_
        _SQLiteFile = _op.FileName
    End Sub
    Public Sub Open()
        cn = _op.OpenConnection()
        Tran = cn.BeginTransaction()
        cmd = cn.CreateCommand()
    End Sub

    Public Function RunSQL(sql As String) As Boolean
        Dim result As Boolean = False
        Try
            cmd.CommandText = sql
            _op.timeoutTimer = System.Diagnostics.Stopwatch.StartNew()
            cmd.ExecuteNonQuery()
            _op.timeoutTimer.Stop()
            result = True
        Catch ex As Exception
            MsgBox(ChangeErrorComment(ex, _SQLiteFile), MsgBoxStyle.Information)
            Return False
        End Try
        Return result
    End Function

    Public Function Commit() As Boolean
        Dim result As Boolean = False
        Try
            Tran.Commit()
            result = True
        Catch ex As Exception
            Tran.Rollback()
            Throw New ApplicationException(ex.Message)
        Finally
            Me.Close()
        End Try
        Return result
    End Function
    Public Sub Rollback()
        Tran.Rollback()
        Me.Close()
    End Sub

    ''' <summary>
    ''' 後処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Close()

        ''''''NOTE 履行後にクローズ
        cn.Close()
        cmd.Dispose()
        Tran.Dispose()
    End Sub
End Class
