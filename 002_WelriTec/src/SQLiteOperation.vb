Imports System.Windows.Forms
Imports System.Data.SQLite
Imports WelriTec.SQLite
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class SQLiteOperation

#Region "Member variables"
    ''' <summary>
    ''' Set to True when a non-empty Password is refused and cleared by RunSQL or GetConnection.
    ''' RunSQL also overwrites it with the password dialog's PasswordIsTrue. The class only exposes
    ''' it for reading.
    ''' </summary>
    Private _PasswordFalse As Boolean
    ''' <summary>
    ''' RunQuery appends one entry per failed statement: the statement in double quotes, then
    ''' ",0005:" and the converted error message. Entries build up across calls until a caller
    ''' replaces or clears the list.
    ''' </summary>
    Private _ErrorComments As List(Of String) = New List(Of String)
    ''' <summary>
    ''' GetFields sets this to True when the table already has a column called rowid. OpenTable then
    ''' reads it and uses plain SELECT * instead of adding a ROWID alias.
    ''' </summary>
    Private _HasRowid As Boolean = False
    ''' <summary>
    ''' Every connection opened by this class receives this value through SetPassword before it
    ''' opens. RunSQL and GetConnection reset it to "" when the stored value is refused, and RunSQL
    ''' can replace it with what the user types.
    ''' </summary>
    Private _Password As String = ""
    ''' <summary>
    ''' When True, GetConnectionString adds "Legacy Format=True;". When False the key is left out
    ''' entirely rather than written as False.
    ''' </summary>
    Private _LegacyFormat As Boolean = True
    ''' <summary>
    ''' When True, GetConnectionString writes "UseUTF16Encoding=True;" instead of
    ''' "UTF16Encoding=False;".
    ''' </summary>
    Private _UseUTF16 As Boolean = False
    Private _UseUTF8 As Boolean = False
    ''' <summary>
    ''' Written into every connection string as Compress=True; or Compress=False;. None of the
    ''' constructors sets it, so it keeps this default unless the property is assigned.
    ''' </summary>
    Private _Compress As Boolean = True
    Private _BinaryGUID As Boolean = True
    ''' <summary>
    ''' Written into the connection string as "Cache Size=" followed by the number, so the default
    ''' gives "Cache Size=2000;".
    ''' </summary>
    Private _CacheSize As Long = 2000
    ''' <summary>
    ''' GetConnectionString maps this to one of "Synchronous=Normal;", "Synchronous=Full;" or
    ''' "Synchronous=Off;".
    ''' </summary>
    Private _Synchronous As SynchronousType = SynchronousType.Normal
    Private _PageSize As Long = 1024
    Private _Enlist As Boolean = True
    Private _Pooling As Boolean = False
    Private _FailIfMissing As Boolean = False
    ''' <summary>
    ''' With the default value this is emitted as "Max Page Count=0;".
    ''' </summary>
    Private _MaxPageCount As Long = 0
    Private _DefaultTimeout As Integer = 30
    Private _ReadOnly As Boolean = False
    Private _MaxPoolSize As Integer = 100
    ''' <summary>
    ''' Only when True does GetConnectionString add "foreign keys = True;". Otherwise no foreign-key
    ''' setting is written at all.
    ''' </summary>
    Private _UseForeinKey As Boolean = False
#End Region
#Region "Proprties"
    Public ReadOnly Property PasswordFalse As Boolean
        Get
            Return _PasswordFalse
        End Get
    End Property
    Public Property ErrorComments As List(Of String)
        Get
            Return _ErrorComments
        End Get
        Set(value As List(Of String))
            _ErrorComments = value
        End Set
    End Property

    Public Property HasRowid As Boolean
        Get
            Return _HasRowid
        End Get
        Set(value As Boolean)
            _HasRowid = value
        End Set
    End Property
    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(value As String)
            _Password = value
        End Set
    End Property
    Public Property LegacyFormat As Boolean
        Get
            Return _LegacyFormat
        End Get
        Set(value As Boolean)
            _LegacyFormat = value
        End Set
    End Property
    Public Property UseUTF16 As Boolean
        Get
            Return _UseUTF16
        End Get
        Set(value As Boolean)
            _UseUTF16 = value
        End Set
    End Property
    Public Property UseUTF8 As Boolean
        Get
            Return _UseUTF8
        End Get
        Set(value As Boolean)
            _UseUTF8 = value
        End Set
    End Property
    Public Property Compress As Boolean
        Get
            Return _Compress
        End Get
        Set(value As Boolean)
            _Compress = value
        End Set
    End Property
    Public Property BinaryGUID As Boolean
        Get
            Return _BinaryGUID
        End Get
        Set(value As Boolean)
            _BinaryGUID = value
        End Set
    End Property
    Public Property CacheSize As Long
        Get
            Return _CacheSize
        End Get
        Set(value As Long)
            _CacheSize = value
        End Set
    End Property
    ''' <summary>
    ''' Normal and Full take the implicit values 0 and 1, while Off is pinned to -1.
    ''' GetConnectionString matches by member, so the numbers matter only to code that stores or
    ''' casts the enum.
    ''' </summary>
    Public Enum SynchronousType
        Normal
        Full
        Off = -1
    End Enum
    Public Property Synchronous As SynchronousType
        Get
            Return _Synchronous
        End Get
        Set(value As SynchronousType)
            _Synchronous = value
        End Set
    End Property
    Public Property PageSize As Long
        Get
            Return _PageSize
        End Get
        Set(value As Long)
            _PageSize = value
        End Set
    End Property
    Public Property Enlist As Boolean
        Get
            Return _Enlist
        End Get
        Set(value As Boolean)
            _Enlist = value
        End Set
    End Property
    Public Property Pooling As Boolean
        Get
            Return _Pooling
        End Get
        Set(value As Boolean)
            _Pooling = value
        End Set
    End Property
    Public Property FailIfMissing As Boolean
        Get
            Return _FailIfMissing
        End Get
        Set(value As Boolean)
            _FailIfMissing = value
        End Set
    End Property
    Public Property MaxPageCount As Long
        Get
            Return _MaxPageCount
        End Get
        Set(value As Long)
            _MaxPageCount = value
        End Set
    End Property
    Public Property DefaultTimeout As Integer
        Get
            Return _DefaultTimeout
        End Get
        Set(value As Integer)
            _DefaultTimeout = value
        End Set
    End Property
    Public Property [ReadOnly] As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(value As Boolean)
            _ReadOnly = value
        End Set
    End Property
    Public Property MaxPoolSize As Integer
        Get
            Return _MaxPoolSize
        End Get
        Set(value As Integer)
            _MaxPoolSize = value
        End Set
    End Property

    Public Property UseForeinKey As Boolean
        Get
            Return _UseForeinKey
        End Get
        Set(value As Boolean)
            _UseForeinKey = value
        End Set
    End Property
#End Region

#Region "11. Oparations for SQLite"
    ''' <summary>
    ''' The values 0 to 5 are given explicitly so they stay stable when stored or cast to Integer.
    ''' INTEGER and BOOLEAN are bracketed because they are Visual Basic keywords.
    ''' </summary>
    Public Enum DataType
        TEXT = 0
        [INTEGER] = 1
        REAL = 2
        BLOB = 3
        [BOOLEAN] = 4
        DATETIME = 5
    End Enum
    Public Enum TableType
        Table
        View
    End Enum
#Region "11-1. common methods for SQLite databases"
#Region "11-1-1 RunSQL method"
    ''' <summary>RunSQL method perform query to SQLite database file.</summary>
    ''' <param name="SqlFileName">Target SQLite database file path.</param>
    ''' <param name="SQLStr">Input querys.</param>
    ''' <param name="FieldInfo">Field informations</param>
    ''' <returns>Returns DataSet</returns>
    Public Function RunSQL(ByVal SqlFileName As String, ByVal SQLStr As String, Optional ByVal FieldInfo As List(Of Field) = Nothing _
                           ) As DataSet

        'Define variables
        Dim Adp As SQLiteDataAdapter
        ' After the loop this holds the DataSet filled by the adapter, or Nothing when a handled
        ' failure reaches the reset at the end of the Catch block.
        Dim ds As DataSet
        Dim Retry As Boolean
        ' The connection is built once and reused on every pass of the loop. It is never opened
        ' explicitly here, so SetPassword can be called again on a retry, and the adapter's Fill
        ' opens and closes it itself.
        Dim Opcn As New SQLiteConnection(GetConnectionString(SqlFileName, False))
        Retry = False
        ' The loop exists only for retries. Continue While re-enters with a changed Password;
        ' every other path leaves through Exit While or an exception.
        While True
            Try
                'Open SQLite database file
                Opcn.SetPassword(Password)
                'Perform query.
                Adp = New SQLiteDataAdapter(SQLStr, Opcn)
                ds = New DataSet

                ' With field information, Fill loads into a table whose columns are pre-declared
                ' with the CLR types from SQLite.Data.GetTrueDataType. Result columns with those
                ' names take those types instead of types inferred by the adapter.
                If FieldInfo IsNot Nothing Then
                    Dim newTble As New DataTable
                    For i As Integer = 0 To FieldInfo.Count - 1
                        Dim datcol As New DataColumn(FieldInfo.Item(i).Name, Type.GetType(SQLite.Data.GetTrueDataType(FieldInfo.Item(i).DataType)))
                        newTble.Columns.Add(datcol)
                    Next
                    Adp.Fill(newTble)
                    Opcn.Close()
                    Adp.Dispose()
                    ds.Tables.Add(newTble)
                    ' This branch leaves directly because it has already added its table. The
                    ' plain branch falls through to the Exit While after the Try block.
                    Exit While
                Else
                    Adp.Fill(ds)
                    Opcn.Close()
                    Adp.Dispose()
                End If

            Catch ex As Exception
                ' This matches the exact localized text of the DateTime conversion error. In this
                ' case only a warning is shown, and the DataSet created before the failing Fill is
                ' returned as it stands, without the Nothing reset used in the other branch.
                If ex.Message = "文字列は有効な DateTime ではありませんでした。" Then
                    MsgBox("DATETIME型の内容がSQLiteの日付型書式に合っていません。" & vbCrLf & _
                           "フィールドの編集でTEXT型へ変更してください。", MsgBoxStyle.Exclamation, Nothing)
                Else
                    ' First recovery step: when a stored password produced the encryption message,
                    ' the password is dropped, PasswordFalse is raised, and the query is retried
                    ' once without a password.
                    If Password <> "" Then
                        ' The comparison needs the message text twice, joined by a CRLF, exactly
                        ' as written. Any other wording skips both recovery steps and ends in the
                        ' rethrow below.
                        If ex.Message = "file is encrypted or is not a database" & vbCrLf & "file is encrypted or is not a database" Then
                            Me._Password = ""
                            Me._PasswordFalse = True
                            Continue While

                        End If
                    End If
                    ' Retry ensures the user is asked at most once per call. If a password typed
                    ' into the dialog fails again, the error is rethrown instead of prompting
                    ' again.
                    If Retry = False Then
                        If ex.Message = "file is encrypted or is not a database" & vbCrLf & "file is encrypted or is not a database" Then
                            If MsgBox("有効なSQLite3データベースでないか、暗号化されています。" & vbCrLf & _
                                   "復号化パスワードを入力しますか？", MsgBoxStyle.Question Or _
                                                                                         MsgBoxStyle.OkCancel, Nothing) = MsgBoxResult.Ok Then
                                ' Password is always "" on reaching this point, because a stored
                                ' password was cleared by the first step. A non-empty entry in the
                                ' dialog sets Retry and loops; an empty entry falls through, and
                                ' the method returns Nothing.
                                If Password = "" Then
                                    Dim ipass As New InputPassword(False)
                                    ipass.ShowDialog()
                                    Me._Password = ipass.Password
                                    Me._PasswordFalse = ipass.PasswordIsTrue
                                    ipass.Dispose()
                                    If Password <> "" Then
                                        Retry = True
                                        Continue While
                                    End If
                                End If
                            Else
                                ' Cancelling the prompt turns the original error into an
                                ' ApplicationException carrying the same message.
                                Throw New ApplicationException(ex.Message)
                            End If
                        Else
                            Throw New ApplicationException(ex.Message)
                        End If
                    Else
                        Throw New ApplicationException(ex.Message)
                    End If

                    ' This point is reached only when the user confirmed the prompt but entered no
                    ' password. The method then returns Nothing, which callers such as GetTables
                    ' check for.
                    Opcn.Close()
                    ds = Nothing
                End If


            End Try
            Exit While
        End While

        'Return DataSet
        Return ds

    End Function
#End Region
#Region "11-1-2 RunQuery method"
    ''' <summary>RunQuery method perform querys which updates tables to SQLite database file.</summary>
    ''' <param name="SqlFileName">Target SQLite database file path.</param>
    ''' <param name="TableName">Table name shown in the progress window.</param>
    ''' <param name="QueryStr">Input querys</param>
    Public Function RunQuery(ByVal SqlFileName As String, ByVal TableName As String, ByVal QueryStr As List(Of String) _
                             ) As Boolean

        'Open SQLite database file.
        Dim Opcn As New SQLiteConnection
        ' The connection opens with New=False and the stored Password. Unlike RunSQL, a refused
        ' password is not retried here, and an open failure reaches the caller as an exception.
        Dim connStr As String = GetConnectionString(SqlFileName, False)
        Opcn = New SQLiteConnection(connStr)
        Opcn.SetPassword(Password)
        Opcn.Open()

        'Create command
        Dim Cmd As New SQLiteCommand
        Cmd = Opcn.CreateCommand

        ' One transaction spans all statements, so nothing is committed until the loop ends. A
        ' failing statement is logged and the loop moves on; the remaining statements are still
        ' committed together.
        Dim trans As SQLiteTransaction = Opcn.BeginTransaction
        Dim progresscount As Integer = 0
        Dim querycount As Integer
        With Form_ProgressBar
            progresscount = 0
            querycount = QueryStr.Count
            .Text = TableName & "のINSERTを実行中・・・"
            .Show()
            'Performing querys.
            For i As Integer = 0 To QueryStr.Count - 1
                Cmd.CommandText = QueryStr.Item(i)
                Try
                    progresscount += 1
                    ' Progress is the completed share times 100, assigned to an Integer property.
                    ' For example, 3 of 8 statements gives 37.5, which Visual Basic rounds to 38.
                    .ProgressBar1.Value = progresscount / querycount * 100
                    .Label1.Text = progresscount & "/" & querycount
                    ' The loop runs on the UI thread, so this lets the progress form repaint
                    ' between statements.
                    Application.DoEvents()
                    Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' The statement is quoted so the entry reads as a CSV-like line.
                    ' ChangeErrorComment is applied to the message before it is stored.
                    ErrorComments.Add(Chr(34) & QueryStr.Item(i) & Chr(34) & ",0005:" & ex.Message.ChangeErrorComment)
                End Try
            Next
        End With

        ' An empty list skips the loop and commits an empty transaction, so the result is still
        ' True.
        Try
            Form_ProgressBar.ProgressBar1.Value = 100
            Form_ProgressBar.Label1.Text = "データのコミット中・・・"
            Application.DoEvents()
            trans.Commit()
            Form_ProgressBar.Close()
            ' The result is True only when the commit succeeds. Failures of individual statements
            ' are reported through ErrorComments and do not change it.
            RunQuery = True
        Catch ex As Exception
            Form_ProgressBar.Close()
            MsgBox("0006:" & ex.Message.ChangeErrorComment, MsgBoxStyle.Critical, Nothing)
            RunQuery = False
        End Try
        'Close the connection
        Opcn.Close()
        Cmd.Dispose()

    End Function
#End Region
#Region "11-1-3. SetPassword method"
    ''' <summary>
    ''' The file is opened with the currently stored Password and re-keyed with Pass. Any exception,
    ''' including a wrong current password, gives False. The Password property is not changed, so
    ''' later calls keep using the old value unless the caller updates it.
    ''' </summary>
    Public Function SetPassword(ByVal SQLFileName As String, ByVal Pass As String) As Boolean

        Dim Conn As New SQLiteConnection
        Dim connStr As String = GetConnectionString(SQLFileName, False)
        Try
            Conn = New SQLiteConnection(connStr)
            Conn.SetPassword(Password)
            Conn.Open()
            Conn.ChangePassword(Pass)
            SetPassword = True
        Catch ex As Exception
            SetPassword = False
        End Try
        Conn.Close()

    End Function
#End Region
#Region "11-1-4 CopyTable method"
    ''' <summary>CopyTable method copy input table to target database file as new</summary>
    ''' <param name="SouceFile">Soource SQLite database file path</param>
    ''' <param name="SouceTable">Table name to copy</param>
    ''' <param name="DestinationFile">Destination SQLite database fiel path</param>
    ''' <param name="DestinationTable">Distination table name</param>
    Public Sub CopyTable(ByVal SouceFile As String, _
                         ByVal SouceTable As String, _
                         ByVal DestinationFile As String, _
                         ByVal DestinationTable As String)
        Dim Proper1 As DataSet = RunSQL(SouceFile, "SELECT * FROM [" & SouceTable & "];", Nothing)
        Dim Proper2 As DataSet

        ' The destination table is created from the source's stored CREATE statement, so it
        ' carries the name written in that statement. The later SELECT and INSERT address
        ' DestinationTable, which therefore has to be that same name.
        Dim query As String = GetTableSQL(SouceFile, SouceTable)

        RunQuery(DestinationFile, query, False)

        Proper2 = RunSQL(DestinationFile, "SELECT * FROM [" & DestinationTable & "];", Nothing)
        Proper2.Tables(0).Merge(Proper1.Tables(0))

        'コピー先に行を書き込む（値はパラメータで渡す）
        Using Opcn As New SQLiteConnection(GetConnectionString(DestinationFile, False))
            Opcn.SetPassword(Password)
            Opcn.Open()
            ' Both objects are disposed by Using. If an insert throws before Commit, disposing the
            ' uncommitted transaction rolls it back, so the destination receives all copied rows
            ' or none.
            Using trans As SQLiteTransaction = Opcn.BeginTransaction, Cmd As SQLiteCommand = Opcn.CreateCommand
                Dim n As New List(Of String), v As New List(Of String)
                For Each col As DataColumn In Proper1.Tables(0).Columns
                    n.Add("[" & col.ColumnName & "]")
                    ' Parameters are named by position. For columns Id and Name the command
                    ' becomes INSERT INTO [Dest] ([Id],[Name]) VALUES (@p0,@p1);
                    v.Add("@p" & v.Count)
                    Cmd.Parameters.Add(New SQLiteParameter(v(v.Count - 1)))
                Next
                Cmd.CommandText = "INSERT INTO [" & DestinationTable & "] (" & String.Join(",", n) & ") VALUES (" & String.Join(",", v) & ");"
                For Each dr As DataRow In Proper1.Tables(0).Rows
                    For i As Integer = 0 To v.Count - 1
                        ' Values are read by ordinal, which works because the parameters were
                        ' added in the source table's column order.
                        Cmd.Parameters(i).Value = dr(i)
                    Next
                    Cmd.ExecuteNonQuery()
                Next
                trans.Commit()
            End Using
        End Using

    End Sub
#End Region
#Region "11-1-5 CreateDB method"
    ''' <summary>CreateDB method create new SQLite database file.</summary>
    ''' <param name="SqlFileName">Target SQLite database file path.</param>
    Public Sub CreateDB(ByVal SqlFileName As String)

        'Define variables
        Dim Opcn As New SQLiteConnection
        ' The True flag puts "New=True;" into the connection string, so opening creates the file.
        Dim connStr As String = GetConnectionString(SqlFileName, True)

        Try
            'Try to create SQLite database file.
            Opcn = New SQLiteConnection(connStr)
            ' Opening is what writes the file. Failures are shown with code 0010 and not rethrown,
            ' and the method still goes on to the vacuum step.
            Opcn.Open()
        Catch ex As Exception
            MsgBox("0010:" & ex.Message.ChangeErrorComment, MsgBoxStyle.Exclamation, Nothing)
        End Try
        'Close connection.
        Opcn.Close()

        'Open database file, and vacuum, close database file.
        If AutoVaccum = True Then Vacuum(SqlFileName)

    End Sub
#End Region
#Region "11-1-5 Vacuum method"
    ''' <summary>
    ''' Runs VACUUM on the file and returns True on success. Connection and command errors are shown
    ''' in a message box rather than thrown.
    ''' </summary>
    Public Function Vacuum(ByVal sqlFilename As String) As Boolean

        Dim Opcn As New SQLiteConnection
        Dim connStr As String = GetConnectionString(sqlFilename, False)
        Opcn = New SQLiteConnection(connStr)

        Try
            Opcn.SetPassword(Password)
            Opcn.Open()
        Catch ex As Exception
            ' This is a substring test, so any message containing the encryption text triggers the
            ' prompt. The typed password is used for this call only and is not stored in Password.
            If InStr(ex.Message, "file is encrypted or is not a database") <> 0 Then
                Dim pass As String = InputBox("バスワードを入力してください。")
                ' An empty answer, or an open error of another kind, leaves the connection closed.
                ' The VACUUM below then fails, is reported, and the result is False.
                If pass <> "" Then
                    Try
                        Opcn.SetPassword(pass)
                        Opcn.Open()
                    Catch ex2 As Exception
                        MsgBox(ex2.Message, MsgBoxStyle.Critical)
                        Return False
                    End Try
                End If
            End If
        End Try

        Dim Cmd As New SQLiteCommand
        Cmd = Opcn.CreateCommand
        ' VACUUM rebuilds the database file to reclaim free pages. It cannot run inside an open
        ' transaction, so it gets a connection of its own here.
        Cmd.CommandText = "VACUUM;"
        Try
            Cmd.ExecuteNonQuery()
            Vacuum = True
        Catch ex As Exception
            MsgBox(ex.Message.ChangeErrorComment, MsgBoxStyle.Critical)
            Vacuum = False
        End Try
        Opcn.Close()

    End Function
#End Region
#Region "11-1-5. CreateTable & View methods"
    ''' <summary>CreateTable method creates new table to target SQLite database file.</summary>
    ''' <param name="SqlFileName">Target SQLite database file path.</param>
    ''' <param name="TbName">Table name</param>
    ''' <param name="FldsNames">Fields separator by comma.</param>
    Public Function CreateTable(ByVal SqlFileName As String, ByRef TbName As String, ByVal FldsNames As String _
                                ) As String

        'Modify field name list.
        If FldsNames.EndsWith(",") Then FldsNames = FldsNames.Substring(0, FldsNames.Length - 1)

        ' cnt counts how many of TbName, TbName(1), TbName(2)… already exist in an unbroken run.
        ' GetTables returns names sorted, so existing "T", "T(1)" and "T(2)" give 3 and the new
        ' name "T(3)". A gap stops the run: with only "T" and "T(2)" the name becomes "T(1)".
        Dim cnt As Integer = 0
        Dim tbls As List(Of String) = Me.GetTables(SqlFileName, False)
        For Each tbl As String In tbls
            If cnt = 0 Then 'table
                If tbl = TbName Then
                    cnt += 1
                End If
            Else 'table(n)
                If tbl = TbName & "(" & cnt & ")" Then
                    cnt += 1
                End If
            End If
        Next
        If cnt > 0 Then
            ' TbName is ByRef, so the caller receives the final numbered name.
            TbName = TbName & "(" & cnt & ")"
        End If

        'Create query string
        Dim query As String = "CREATE TABLE " & bla_s & TbName & bla_e & " (" & FldsNames & vbCrLf & ");"

        'Perform query.
        Return RunQuery(SqlFileName, query, True)

    End Function
    ''' <summary>
    ''' SelectStr is inserted verbatim after AS. The method returns RunQuery's result converted to a
    ''' String.
    ''' </summary>
    Public Function CreateView(ByVal SqlFileName As String, ByVal ViewName As String, ByVal SelectStr As String _
                               ) As String
        Dim query As String = "CREATE VIEW [" & ViewName & "] AS " & SelectStr & ";"

        'Perform query.
        Return RunQuery(SqlFileName, query, True)
    End Function
#End Region
#Region "11-1-6. GetTables method"
    ''' <summary>GetTables method returns names tables in SQLite database file as List(Of String)</summary>
    ''' <param name="SqlFileName">Target SQLite database file path.</param>
    ''' <param name="GetSystemTable">Also returns sqlite_ system tables.</param>
    ''' <param name="Pass">Database password is returns as ByRef parameter.</param>
    Public Function GetTables(ByVal SqlFileName As String, Optional ByVal GetSystemTable As Boolean = False, _
                              Optional ByRef Pass As String = "") As List(Of String)

        'Define variables
        Dim query As String
        ' The UNION ALL with sqlite_temp_master also lists the connection's temporary tables.
        ' ORDER BY name sorts the combined result, and CreateTable's numbering relies on that
        ' order.
        query = "SELECT name FROM sqlite_master WHERE type='table' UNION ALL SELECT name FROM sqlite_temp_master WHERE type='table' ORDER BY name;"

        Dim rs As DataSet = RunSQL(SqlFileName, query, Nothing)
        ' Nothing from RunSQL means the user abandoned the password prompt; it is passed on
        ' unchanged.
        If rs Is Nothing Then Return Nothing
        Dim dt As DataTable = rs.Tables(0)
        Dim lst As New List(Of String)

        For Each dr As DataRow In dt.Rows
            ' With GetSystemTable False, only names not starting with "sqlite_" are kept. With
            ' True every name is kept, including sqlite_sequence, which GetSequence looks for.
            If Not GetSystemTable = True And dr("name").ToString.StartsWith("sqlite_") = False Then
                lst.Add(dr(0))
            Else
                If GetSystemTable = True Then
                    lst.Add(dr(0))
                End If
            End If
        Next

        'Return Password
        Pass = Password

        'Return table names
        Return lst

    End Function
#End Region
#Region "11-1-6. GetSequence method"
    ''' <summary>Returns most recent last value of AUTO INCREMENT field.</summary>
    ''' <param name="sqliteFilename">Target sqlite database file path</param>
    ''' <param name="TableName">Target table name</param>
    ''' <returns>Returns sequence number.  If target table has not sequence, returns minus value.</returns>
    Public Function GetSequence(ByVal sqliteFilename As String, ByVal TableName As String) As Long
        ' SQLite creates sqlite_sequence only once some table with AUTOINCREMENT exists, so its
        ' presence is checked before querying it.
        Dim tbls As List(Of String) = Me.GetTables(sqliteFilename, True)
        Dim hasSequenceTable As Boolean = False
        For Each tbl As String In tbls
            If tbl.ToLower = "sqlite_sequence" Then
                hasSequenceTable = True
                Exit For
            End If
        Next
        If hasSequenceTable Then ' if target database has sequenced table, get sequence number of each table.
            Dim ds As DataSet
            ds = Me.RunSQL(sqliteFilename, "SELECT * FROM sqlite_sequence")
            ' Single quotes in the table name are doubled for the DataTable.Select filter, so a
            ' table named O'Brien is matched by name = 'O''Brien'.
            Dim sdt() As DataRow = ds.Tables(0).Select("name = '" & Replace(TableName, "'", "''") & "'")
            If sdt.Length > 0 Then
                ' A NULL seq reads back as an empty string and gives 0. A row with seq 42 gives
                ' 42.
                If sdt(0)("seq").ToString = "" Then
                    Return 0 'If seq was null return 0
                Else
                    Return CLng(sdt(0)("seq").ToString)
                End If

            Else 'if target table was not sequenced table, returns minus value.
                ' -1 is returned both when the table has no sequence row and when the database has
                ' no sequence table, so callers cannot tell the two cases apart.
                Return -1

            End If
        Else 'if target database has not sequenced table, returns minus value.
            Return -1
        End If
    End Function
#End Region
#Region "11-1-6. Count method"
    Public Function Count(ByVal SQLiteFileName As String, ByVal TableName As String) As Integer
        ' COUNT(*) comes back as a 64-bit value, which CLng and CInt narrow. A count above
        ' Integer.MaxValue raises an OverflowException; a Nothing result from RunSQL gives 0.
        Dim cds As DataSet = RunSQL(SQLiteFileName, "SELECT COUNT(*) FROM [" & TableName & "]", Nothing)
        If cds Is Nothing OrElse cds.Tables.Count = 0 Then Return 0
        Dim c As DataTable = cds.Tables(0)
        If c IsNot Nothing Then
            Return CInt(CLng(c.Rows(0)(0)))
        End If
        Return 0
    End Function
#End Region
#Region "11-1-7. GetIndexes method"
    Public Function GetIndexes(ByVal SqlFileName As String, ByVal TableName As String) As List(Of String)

        ' Parentheses are escaped so a name like T(1) is matched literally inside the regular
        ' expressions below.
        Dim tmp As String = Replace(Replace(TableName, "(", "\("), ")", "\)")
        ' A name containing a double quote becomes a single-quoted literal with its single quotes
        ' doubled. Any other name is wrapped in double quotes, relying on SQLite to read a
        ' double-quoted token that names no column as a string.
        If InStr(TableName, Chr(34)) Then
            TableName = "'" & Replace(TableName, "'", "''") & "'"
        Else
            TableName = Chr(34) & TableName & Chr(34)
        End If

        ' Only indexes with stored SQL are listed. Indexes that SQLite creates automatically for
        ' UNIQUE or PRIMARY KEY constraints have NULL sql and are excluded.
        Dim query As String = "SELECT sql FROM sqlite_master WHERE type='index' AND tbl_name = " & TableName & _
                              " AND sql IS NOT NULL" & _
                              " UNION ALL SELECT sql FROM sqlite_temp_master WHERE type='index' AND tbl_name = " & _
                              TableName & " AND sql IS NOT NULL ORDER BY sql;"

        Dim Lst As New List(Of String)


        Dim ds As DataSet = RunSQL(SqlFileName, query, Nothing)
        If ds IsNot Nothing Then
            Dim table As DataTable = ds.Tables(0)
            For Each dr As DataRow In table.Rows
                If Not dr(0) Is DBNull.Value Then
                    Dim s As String = dr(0)
                    ' Only three spellings are rewritten: all lower case, all upper case and
                    ' capitalised. The pattern keeps what follows the table name, so "CREATE INDEX
                    ' [ix] ON [T]([col])" yields "([col])".
                    If s.StartsWith("create ") Then
                        s = Regex.Replace(dr(0), "create index (.*) on .?" & tmp & ".?(.*)", "$2")
                    ElseIf s.StartsWith("CREATE") Then
                        s = Regex.Replace(dr(0), "CREATE INDEX (.*) ON .?" & tmp & ".?(.*)", "$2")

                    ElseIf s.StartsWith("Create") Then
                        s = Regex.Replace(dr(0), "Create Index (.*) On .?" & tmp & ".?(.*)", "$2")

                    End If
                    ' Dropping the first and last character turns "([col])" into "[col]". The
                    ' bracket and quote check below then strips the brackets to give "col".
                    s = s.Substring(1, s.Length - 2)
                    If (s.StartsWith("[") And s.EndsWith("]")) Or (s.StartsWith(Chr(34)) And _
                                                                 s.EndsWith(Chr(34))) Or _
                        (s.StartsWith("'") And s.EndsWith("'")) Then
                        s = s.Substring(1, s.Length - 2)
                    End If
                    Lst.Add(s)
                End If
            Next
        End If
        Return Lst

    End Function
#End Region
#Region "11-1-7. GetView method"
    ''' <summary>
    ''' Returns view names from the main and temporary schemas, sorted by name, or Nothing when
    ''' RunSQL returned Nothing.
    ''' </summary>
    Public Function GetViews(ByVal SqlFileName As String, Optional ByVal Pass As String = "") As List(Of String)

        Dim query As String
        query = "SELECT name FROM sqlite_master WHERE type='view' UNION ALL SELECT name FROM sqlite_temp_master WHERE type='view' ORDER BY name;"

        Dim rs As DataSet = RunSQL(SqlFileName, query, Nothing)
        Pass = Password

        If rs Is Nothing Then Return Nothing
        Dim dt As DataTable = rs.Tables(0)
        Dim lst As New List(Of String)

        For Each dr As DataRow In dt.Rows
            lst.Add(dr(0))
        Next
        Return lst


    End Function
#End Region
#Region "11-1-7. GetTableSQL method"
    ''' <summary>GetTableSQL method returns CREATE TABLE statement of input table name from target SQLite database file.</summary>
    ''' <param name="SQLiteFileName">Target SQLite datav=base file path.</param>
    ''' <param name="TableName">Table name which you want to get CREATE TABLE statement.</param>
    Public Function GetTableSQL(ByVal SQLiteFileName As String, ByVal TableName As String) As String

        Dim s As String = ""
        ' Both master tables are combined and limited to tables and views, so index and trigger
        ' rows that share the same tbl_name are never picked up.
        Dim query As String = "SELECT * FROM (SELECT * FROM sqlite_master " & _
            "UNION ALL SELECT * FROM sqlite_temp_master) WHERE type = 'table' OR type = 'view';"
        Dim sds As DataSet = RunSQL(SQLiteFileName, query, Nothing)
        If sds Is Nothing OrElse sds.Tables.Count = 0 Then Return ""
        Dim dt As DataTable = sds.Tables(0)
        Dim drs() As DataRow = dt.Select("tbl_name = '" & Replace(TableName, "'", "''") & "'")

        If drs.Length > 0 Then
            ' The first matching row's statement is used, and a semicolon is appended when missing
            ' so callers can run or concatenate it directly. An empty string means no such table
            ' or view.
            s = drs(0).Item("sql")
            If s.EndsWith(";") = False Then s = s & ";"
        Else
            Return ""
        End If
        Return s
    End Function
#End Region
#Region "11-1-7. GetComments method"
    ''' <summary>
    ''' Returns one comment per field, taken from the stored CREATE statement, where a comment is
    ''' the text after "--" on a column's line. The list is padded with "" or cut so its length
    ''' equals the field count from GetFields.
    ''' </summary>
    Public Function GetComments(ByVal SqlFilename As String, ByVal TbName As String) As List(Of String)
        Dim Lst As New List(Of String)

        Dim fieldNamesAndComments As New List(Of String)

        Dim query As String = GetTableSQL(SqlFilename, TbName)
        ' Whitespace is normalised before splitting. Tabs become a marker, spaces next to a marker
        ' are absorbed, runs of markers collapse, and each remaining marker becomes one space, so
        ' "a<tab><tab> b" ends as "a b".
        query = Replace(query, vbLf, vbCrLf)
        query = Replace(query, vbCrLf & vbCrLf, vbCrLf)
        query = Replace(query, vbTab, "<]>")
        query = Replace(query, " <]>", "<]>")
        query = Replace(query, "<]> ", "<]>")
        Do Until InStr(query, "<]><]>") = 0
            query = Replace(query, "<]><]>", "<]>")
        Loop
        query = Replace(query, "<]>", " ")

        Dim b As Boolean = False
        If Trim(Replace(query, vbCrLf, "")).ToLower.StartsWith("create table") Then
            ' 13 is the length of "create table ", and InStr returns a 1-based position. For
            ' "CREATE TABLE T (a INTEGER" the search starts at the space after T and finds "(" at
            ' 2, so the kept text begins at "a", right after the parenthesis.
            query = query.Substring(13 + TbName.Length + InStr(query.Substring(13 + TbName.Length), "("))
        ElseIf Trim(Replace(query, vbCrLf, "")).ToLower.StartsWith("create temporary table") Then
            query = query.Substring(13 + TbName.Length + InStr(query.Substring(23 + TbName.Length), "("))
        ElseIf Trim(Replace(query, vbCrLf, "")).ToLower.StartsWith("create temp table") Then
            query = query.Substring(13 + TbName.Length + InStr(query.Substring(18 + TbName.Length), "("))
        ElseIf Trim(Replace(query, vbCrLf, "")).ToLower.StartsWith("create view") _
            OrElse Trim(Replace(query, vbCrLf, "")).ToLower.StartsWith("create temporary view") _
            OrElse Trim(Replace(query, vbCrLf, "")).ToLower.StartsWith("create temp view") Then
            ' For views, the text up to the SELECT keyword is removed. When the mixed-case pattern
            ' changes nothing, the lowercased text is used instead and b is set, so field names
            ' are also lowercased for comparison.
            Dim findStr As String = "(create view (.*) a((.*)|((.*)\n(.*)))select)|(CREATE VIEW (.*) A((.*)|((.*)\n(.*)))SELECT)"
            Dim s As String = Regex.Replace(query, findStr, "")
            If query = s Then
                query = Regex.Replace(query.ToLower, _
                                             "create view (.*) a((.*)|((.*)\n(.*)))select", "")
                b = True
            Else
                query = s
            End If
        End If
        Dim l As List(Of String) = SplittoList(query, vbCrLf)
        ' With GetRowID True the field list may end with a synthetic ROWID entry, which also
        ' counts when the result is padded.
        Dim flds As List(Of Field) = GetFields(SqlFilename, TbName, True, False)
        Dim newL As New List(Of String)
        ' Line-break characters and semicolons are stripped from each line. Lines consisting only
        ' of an opening or closing parenthesis are dropped.
        For Each s As String In l
            If s.Length > 0 Then
                s = Replace(Replace(Replace(Replace(s, vbCrLf, ""), vbCr, ""), vbLf, ""), ";", "")
                If s IsNot Nothing Then
                    If s.Length > 0 Then
                        s = s.Trim
                        If (s = "(" Or s = ")") Then Continue For
                        newL.Add(s)
                    End If
                End If
            End If
        Next
        For irepeat As Integer = 0 To newL.Count - 1

            ' For "a INTEGER, --id", InStr finds "--" at 12. The comment becomes "id", and the
            ' definition becomes "a INTEGER" after trimming and removing the trailing comma. A
            ' line without "--" keeps an empty comment and the whole line as its definition.
            Dim idx As Integer = InStr(newL.Item(irepeat), "--")
            Dim cmnt As String = "", val As String = newL.Item(irepeat)
            If idx <> 0 Then
                cmnt = newL.Item(irepeat).Substring(idx + 1)
                cmnt = Replace(Replace(cmnt, vbCr, ""), vbLf, "")
                val = newL.Item(irepeat).Substring(0, idx - 1)
                ' Everything from " default " onward is cut, so default values cannot be mistaken
                ' for column-name tokens.
                idx = InStr(val.ToLower, " default ")
                If idx <> 0 Then
                    val = val.Substring(0, idx)
                End If

                val = Trim(val)

                If val.EndsWith(",") Then val = val.Substring(0, val.Length - 1)
            End If
            Dim s() As String = New String() {Chr(39), Chr(34), "[", "]"}
            Dim vals As New List(Of String)

            ' The definition is split into tokens at commas and spaces, so multi-word column names
            ' can be matched token by token.
            For Each s1 As String In Split(val, ",")
                For Each s2 As String In Split(s1, " ")
                    vals.Add(s2)
                Next
            Next

            For Each f As Field In flds
                Dim v As New List(Of String)
                Dim fldnm As String = f.Name
                If b = True Then fldnm = fldnm.ToLower

                For Each s1 As String In Split(fldnm, ",")
                    For Each s2 As String In Split(s1, " ")
                        v.Add(s2)
                    Next
                Next

                Dim icount As Integer = 0
                ' icount counts consecutive tokens that equal the field-name tokens once quotes
                ' and brackets are removed. A mismatch resets it to 0. For example, "[first name]
                ' TEXT" matches a field named "first name" after two tokens.
                For i2 As Integer = 0 To vals.Count - 1
                    If icount = v.Count Then Exit For
                    Dim j As String = vals(i2)
                    Dim jj As String = v.Item(icount)
                    For Each p As String In s
                        j = Replace(j, p, "")
                        jj = Replace(jj, p, "")
                    Next

                    If jj = j Then
                        icount += 1
                    Else
                        icount = 0
                    End If
                Next
                ' A line that matches several field names adds its comment once per match.
                ' Comments are added in line order, not field order.
                If v.Count = icount Then Lst.Add(cmnt)
            Next

        Next
        ' Missing entries are filled with "" and surplus entries removed, so the list length
        ' equals flds.Count.
        Dim icnt As Integer = Lst.Count
        For i As Integer = icnt To flds.Count - 1
            Lst.Add("")
        Next
        If Lst.Count > flds.Count Then
            For i2 As Integer = Lst.Count - 1 To flds.Count Step -1
                Lst.RemoveAt(i2)
            Next
        End If
        Return Lst
    End Function
#End Region
#Region "11-1-8. GetVersion method"
    ''' <summary>GetVersion method return SQLite VErsion which used in this.</summary>
    Public Shared Function GetVersion() As String

        ' The version of the SQLite engine loaded by System.Data.SQLite needs no connection, so
        ' the method is Shared.
        Return SQLiteConnection.SQLiteVersion
    End Function
#End Region
#Region "11-1-9. GetFields method"
    ''' <summary>
    ''' Builds Field objects from the provider's schema tables. It returns Nothing when the table
    ''' has no columns and an empty list when the connection cannot be opened, so callers must
    ''' handle both.
    ''' </summary>
    Public Function GetFields(ByVal SQLiteFileName As String, ByVal TableName As String, ByVal GetRowID As Boolean, ByVal TrueDataType As Boolean) As List(Of Field)
        Dim flds As New List(Of Field)
        Dim fldnames As New List(Of String)

        'SQLiteデータベースのコネクションを開く
        Dim Con As SQLiteConnection = GetConnection(SQLiteFileName)

        If Con Is Nothing = False Then
            Dim Drows() As DataRow
            With Con

                'テーブルフィールこのデータテーブルを取得
                Drows = .GetSchema("COLUMNS").Select("TABLE_NAME = '" & _
                                                     Replace(TableName, "'", "''") & "'")

                'データがない場合は抜ける
                If Drows.Length = 0 Then
                    .Close()
                    Return Nothing
                End If


                'インデックスフィールドを取得
                Dim IndexFieldDtbls() As DataRow
                ' Only index columns whose constraint name begins with Index_ are kept, and
                ' HasIndex is set from these rows alone.
                IndexFieldDtbls = .GetSchema("IndexColumns").Select("TABLE_NAME = '" & _
                                             Replace(TableName, "'", "''") & "' AND CONSTRAINT_NAME LIKE 'Index_%'")


                Dim ForeignKeysDtbls() As DataRow
                '外部キー情報を取得
                ForeignKeysDtbls = .GetSchema("ForeignKeys").Select("TABLE_NAME = '" & _
                                             Replace(TableName, "'", "''") & "'")

                'Sqliteのフィールド情報を取得していく
                Dim idxFld As Integer = -1
                Dim DefVal As String
                For Each Dr As DataRow In Drows
                    idxFld += 1
                    'デフォルト値を取得
                    If Dr("COLUMN_DEFAULT") IsNot DBNull.Value Then
                        DefVal = Dr("COLUMN_DEFAULT")
                        Dim s() As String = New String() {Chr(39), Chr(34), "[", "]"}
                        ' A default value quoted with ' or ", or enclosed in [ ], loses the outer
                        ' pair: 'abc' becomes abc and '' becomes an empty string. A database NULL
                        ' default gives Nothing.
                        If (DefVal.StartsWith(s(0)) And DefVal.EndsWith(s(0))) Or _
                            (DefVal.StartsWith(s(1)) And DefVal.EndsWith(s(1))) Or (DefVal.StartsWith(s(2)) And DefVal.EndsWith(s(3))) Then
                            If DefVal.Length > 2 Then
                                DefVal = DefVal.Substring(1, DefVal.Length - 2)
                            Else
                                DefVal = ""
                            End If
                        End If
                    Else
                        DefVal = Nothing

                    End If

                    Dim DataType As String = ""
                    ' TrueDataType selects the schema's DATA_TYPE column, otherwise EDM_TYPE.
                    ' Either value is then mapped through SQLite.Data.GetDataType.
                    If TrueDataType = True Then
                        DataType = Dr("DATA_TYPE")
                    Else
                        DataType = Dr("EDM_TYPE")

                    End If
                    Dim flen As Integer = Dr("CHARACTER_MAXIMUM_LENGTH")
                    ' A length is kept only for TEXT columns; every other type gets -1.
                    If SQLite.Data.GetDataType(DataType) <> SQLite.Data.Type.TEXT Then flen = -1
                    Dim fld As New Field(SQLiteFileName, Password, TableName, idxFld, Dr(("COLUMN_NAME")), SQLite.Data.GetDataType(DataType), flen, Dr("IS_NULLABLE"), DefVal, Dr("UNIQUE"), Dr("PRIMARY_KEY"), Dr("AUTOINCREMENT"))
                    If IndexFieldDtbls.Length > 0 Then
                        ' Exit For stops at the first matching index row. Until a match is found,
                        ' each non-matching row sets HasIndex to False.
                        For Each dr2 As DataRow In IndexFieldDtbls
                            If dr2("COLUMN_NAME").ToString = fld.Name Then
                                fld.HasIndex = True
                                Exit For
                            Else
                                fld.HasIndex = False
                            End If
                        Next
                    End If
                    If ForeignKeysDtbls.Length > 0 Then
                        ' Every foreign-key row for the column is applied in turn, so with several
                        ' rows the last one's target and actions remain.
                        For Each dr2 As DataRow In ForeignKeysDtbls
                            If dr2("FKEY_FROM_COLUMN").ToString = fld.Name Then
                                fld.FKeyToTable = dr2("FKEY_TO_TABLE")
                                fld.FkeyToColumn = dr2("FKEY_TO_COLUMN")
                                fld.FK_OnUpdate = dr2("FKEY_ON_UPDATE")
                                fld.FK_OnDelete = dr2("FKEY_ON_DELETE")
                                fld.FK_Match = dr2("FKEY_MATCH")
                            End If
                        Next
                    End If

                    flds.Add(fld)
                    fldnames.Add(fld.Name.ToLower)
                Next

                'ROWIDのインスタンス生成
                If fldnames.Contains("rowid") = False And GetRowID <> False Then
                    Dim fld As New Field(SQLiteFileName, Password, TableName, idxFld + 1, _
                                         "ROWID", SQLite.Data.Type.INTEGER, 9999999, True, "", True, False, False)
                    flds.Add(fld)
                ElseIf fldnames.Contains("rowid") = True Then
                    Me.HasRowid = True
                End If
                .Close()
            End With
        End If

        'フィールドを返す
        Return flds
    End Function
#End Region
#Region "11-1-10. GetFieldNames method"
    ''' <summary>
    ''' Returns column names in schema order. A connection that cannot be opened yields an empty
    ''' list, not Nothing.
    ''' </summary>
    Public Function GetFieldNames(ByVal SQLiteFileName As String, ByVal TableName As String) As List(Of String)
        Dim L As New List(Of String)

        Dim Con As SQLiteConnection = GetConnection(SQLiteFileName)

        If Con Is Nothing = False Then
            Dim Drows() As DataRow
            With Con

                'テーブルフィールこのデータテーブルを取得
                Drows = .GetSchema("Columns").Select("TABLE_NAME = '" & _
                                                     Replace(TableName, "'", "''") & "'")

                'フィールド名を返す
                For Each r As DataRow In Drows
                    L.Add(r("COLUMN_NAME"))
                Next
                Con.Close()
            End With
        End If

        'フィールド名を返ス
        Return L
    End Function
#End Region
#Region "GetConnection"
    ''' <summary>
    ''' Returns an open connection that the caller must close. It returns Nothing when opening fails
    ''' for any reason other than the handled password message.
    ''' </summary>
    Private Function GetConnection(ByVal SQLiteFileName As String) As SQLiteConnection
        Dim Conn As New SQLiteConnection
        Dim connStr As String = GetConnectionString(SQLiteFileName, False)
        Conn = New SQLiteConnection(connStr)

        While True
            Conn.SetPassword(Password)
            Try
                Conn.Open()
            Catch ex As Exception
                ' A stored password that produces this message is cleared and PasswordFalse
                ' raised, and the loop tries once more with an empty password. A second failure
                ' returns Nothing because Password is then "".
                If Password <> "" And ex.Message = "Password can only be set before the database is opened." Then
                    Me._Password = ""
                    Me._PasswordFalse = True
                    Continue While
                Else
                    Return Nothing
                End If
            End Try
            Exit While
        End While
        Return Conn
    End Function
#End Region
#Region "11-1-11. GetConnectionString method"
    ''' <summary>
    ''' Assembles every setting of this instance into one connection string. bl_New chooses between
    ''' New=True and New=False, and the journal mode follows wal.
    ''' </summary>
    Private Function GetConnectionString(ByVal sqlFileName As String, Optional ByVal bl_New As Boolean = False) As String
        Dim s2 As String
        Dim s4 As String
        Dim s5 As String
        Dim s10 As String
        Dim s11 As String
        Dim s As String

        Dim New_s As String = "New=False;"
        If bl_New = True Then New_s = "New=True;"


        Dim walMode As String = "Journal Mode=Delete;"
        If wal = True Then walMode = "Journal Mode=WAL;"

        Dim legacyFormat_s As String = ""
        If LegacyFormat = True Then legacyFormat_s = "Legacy Format=True;"

        Dim ForeinKeyMode As String = ""
        If UseForeinKey = True Then ForeinKeyMode = "foreign keys = True;"
        Dim Text_ As String = ""
        If UseUTF8 = True Then
            Text_ = "UTF8Encoding=True;"
        Else
            Text_ = "UTF8Encoding=False;"
        End If
        If UseUTF16 = True Then
            Text_ += "UseUTF16Encoding=True;"
        Else
            Text_ += "UTF16Encoding=False;"
        End If

        Dim Synchronous_s As String = ""
        Select Case Synchronous
            Case SynchronousType.Normal
                Synchronous_s = "Synchronous=Normal;"
            Case SynchronousType.Full
                Synchronous_s = "Synchronous=Full;"
            Case SynchronousType.Off
                Synchronous_s = "Synchronous=Off;"
        End Select


        Dim Compress_s As String = ""
        If Me.Compress = True Then
            Compress_s = "Compress=True;"
        Else
            Compress_s = "Compress=False;"
        End If
        s2 = "Cache Size=" & CStr(CacheSize) & ";"
        Dim BinaryGUID_s As String = "BinaryGUID="
        If BinaryGUID = True Then
            BinaryGUID_s = BinaryGUID_s & "ON;"
        Else
            BinaryGUID_s = BinaryGUID_s & "OFF;"
        End If
        s4 = "Page Size=" & CStr(Me.PageSize) & ";"
        Dim Enlist_s As String = "Enlist="
        If Enlist = True Then
            Enlist_s = Enlist_s & "Y;"
        Else
            Enlist_s = Enlist_s & "N;"
        End If
        Dim Pooling_s As String = "Pooling="
        If Pooling = True Then
            Pooling_s = Pooling_s & "True;"
        Else
            Pooling_s = Pooling_s & "False;"
        End If
        Dim FailIfMissing_s As String = "FailIfMissing="
        If FailIfMissing = True Then
            FailIfMissing_s = FailIfMissing_s & "True;"
        Else
            FailIfMissing_s = FailIfMissing_s & "False;"
        End If
        s11 = "Max Page Count=" & CStr(MaxPageCount) & ";"
        s5 = "Default Timeout=" & CStr(DefaultTimeout) & ";"
        Dim ReadOnly_s As String = "Read Only="
        If [ReadOnly] = True Then
            ReadOnly_s = ReadOnly_s & "True;"
        Else
            ReadOnly_s = ReadOnly_s & "False;"
        End If
        s10 = "Max Pool Size=" & CStr(MaxPoolSize) & ";"

        ' Backslashes become forward slashes and the path is double-quoted. With default settings
        ' and wal False, C:\data\a.db gives Version=3;Data
        ' Source="C:/data/a.db";New=False;Compress=True;UTF8Encoding=False;UTF16Encoding=False;Synchronous=Normal;Journal
        ' Mode=Delete;Legacy Format=True;Cache Size=2000;BinaryGUID=ON;Page
        ' Size=1024;Enlist=Y;Pooling=False;FailIfMissing=False;Max Page Count=0;Default
        ' Timeout=30;Read Only=False;Max Pool Size=100;
        s = "Version=3;Data Source=" & Chr(34) & Replace(sqlFileName, "\", "/") & Chr(34) & ";" & _
                                    New_s & Compress_s & Text_ & Synchronous_s & walMode & legacyFormat_s & _
                                    ForeinKeyMode & s2 & BinaryGUID_s & s4 & Enlist_s & Pooling_s & FailIfMissing_s & _
                                    s11 & s5 & ReadOnly_s & s10

        Return s
    End Function
#End Region
#Region "11-1-12. OpenTable method"

    ''' <summary>
    ''' OpenTable method create DataSet to display DataGridView.
    ''' </summary>
    ''' <param name="SqlFileName">target SQLite datanbase file path</param>
    ''' <param name="Table">target table name</param>
    ''' <param name="Lim">Max records value</param>
    ''' <param name="StrFilter">WHERE condition or whole SELECT statement</param>
    ''' <returns>ds</returns>
    Public Function OpenTable(ByVal SqlFileName As String, ByVal Table As String, ByVal Lim As String, ByVal GetRowID As Boolean _
                                  , Optional ByVal StrFilter As String = "") As DataSet
        'Define variables
        Dim flds As List(Of Field)
        Dim ds As DataSet
        ' The ROWID alias adds the row id as a visible column. Plain SELECT * is used when
        ' HasRowid is set, when the table has a column named exactly "rowid" (this list check is
        ' case-sensitive), or when GetRowID is False.
        Dim query As String = "SELECT *,ROWID AS ROWID FROM "
        If Me.HasRowid OrElse GetFieldNames(SqlFileName, Table).Contains("rowid") OrElse Not GetRowID Then
            query = "SELECT * FROM "
        End If
        Dim str1 As String = ""
        Dim str3 As String = ""
        If StrFilter <> "" Then
            ' A filter starting with "select" in any case replaces the whole statement, ignoring
            ' Table and the ROWID choice. Any other filter becomes a WHERE clause.
            If StrFilter.ToLower.StartsWith("select") Then
                str1 = StrFilter

            Else
                str3 = " WHERE " & StrFilter
                str1 = query & "[" & Table & "]" & str3
            End If
        Else
            str3 = ""
            str1 = query & "[" & Table & "]"
        End If

        ' Lim "0" means no limit. For table T, Lim "100", filter "id>5" and GetRowID True, the
        ' query is SELECT *,ROWID AS ROWID FROM [T] WHERE id>5 LIMIT 100.
        If Lim <> "0" Then str1 = str1 & " LIMIT " & Lim

        'Create DataGrid
        'Open SqliteFile.
        flds = GetFields(SqlFileName, Table, GetRowID, False)

        'Perform query
        ds = RunSQL(SqlFileName, str1, flds)
        ' A Nothing or empty result is returned unchanged. Otherwise the first table is renamed to
        ' the table name for display.
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return ds

        'Return Dataset
        ds.Tables(0).TableName = Table
        Return ds
    End Function


#End Region

#Region "11-1.Insert"
    ''' <summary>
    ''' Builds a literal INSERT statement. Both lists need at least one item and the same count; for
    ''' example ("T", {a, b}, {"x", Nothing}) gives INSERT INTO [T] ([a],[b]) VALUES ('x',NULL);
    ''' </summary>
    Public Function InsertStr(ByVal TableName As String, ByVal FieldsNames As List(Of String), ByVal Values As List(Of String)) As String
        Dim strFields As String = "[" & FieldsNames.Item(0) & "]"
        For i As Integer = 1 To FieldsNames.Count - 1
            strFields = strFields & ",[" & FieldsNames.Item(i) & "]"
        Next
        Dim strValues As String = ""
        ' A Nothing value becomes NULL here, while an empty string goes through SetQuort and
        ' becomes ''.
        If Values.Item(0) Is Nothing Then
            strValues = "NULL"
        Else
            strValues = SetQuort(Values.Item(0))
        End If
        For i As Integer = 1 To Values.Count - 1
            If Values.Item(i) Is Nothing Then
                strValues = strValues & ",NULL"
            Else
                strValues = strValues & "," & SetQuort(Values.Item(i))
            End If
        Next
        Return "INSERT INTO [" & TableName & "] (" & strFields & ") VALUES (" & strValues & ");"

    End Function
    ''' <summary>
    ''' Text containing ' or " is wrapped in double quotes with inner double quotes doubled, so
    ''' O'Hara gives "O'Hara". Any other text is wrapped in single quotes without escaping.
    ''' </summary>
    Public Shared Function SetQuort(ByVal Value As String) As String
        Dim strTmp As String = Value
        ' Both Nothing and the literal text NULL become the empty literal '' rather than SQL NULL.
        If Value Is Nothing = False AndAlso Value <> "NULL" Then
            If InStr(Value, Chr(34)) <> 0 OrElse InStr(Value, "'") <> 0 Then
                Return Chr(34) & Replace(Value, Chr(34), Chr(34) & Chr(34)) & Chr(34)
            Else
                Return "'" & Value & "'"
            End If

        Else
            strTmp = "''"
        End If
        Return strTmp
    End Function
#End Region
#Region "CSVInsert method"
    ''' <summary>
    ''' csvData(0) is the header, with names joined by "&lt;$#?&gt;", and each later item is one row
    ''' in the same layout. All rows go into one transaction; failed rows are collected and can be
    ''' saved to a file afterwards.
    ''' </summary>
    Public Function CSVInsert(ByVal SqlFileName As String, ByVal TableName As String, ByVal csvData As List(Of String)) As Boolean
        'Open sqlitefile

        Dim Opcn As New SQLiteConnection
        Dim connStr As String = GetConnectionString(SqlFileName, False)
        Opcn = New SQLiteConnection(connStr)
        Opcn.SetPassword(Password)
        Opcn.Open()

        'Create command
        Dim Cmd As New SQLiteCommand
        Cmd = Opcn.CreateCommand

        Dim trans As SQLiteTransaction
        trans = Opcn.BeginTransaction
        ' "a<$#?>b<$#?>c" becomes "[a],[b],[c]". The names are later split again at commas, so a
        ' column name containing a comma shifts the pairing of names and values.
        Dim strFieldsName As String = "[" & Replace(csvData.Item(0), "<$#?>", "],[") & "]"
        Dim errComments As New List(Of String)
        ' The first error entry is the header with commas, so a count above 1 means at least one
        ' row failed.
        errComments.Add(Replace(csvData.Item(0), "<$#?>", ","))

        ' The count starts at -1 so the first processed row shows 0 of the total. Rows containing
        ' only separators are skipped without advancing it.
        Dim progresscount As Integer = -1
        Dim querycount As Integer
        With Form_ProgressBar
            querycount = csvData.Count - 1
            .Text = TableName & "のデータを作成中"
            .Show()

            For i As Integer = 1 To csvData.Count - 1
                If Replace(csvData.Item(i), "<$#?>", "").Length > 0 Then
                    ' Tabs are removed, double quotes doubled, and every value wrapped in double
                    ' quotes. So "1<$#?><$#?>x" becomes "1"<$#?>""<$#?>"x", after which empty
                    ' middle values are replaced with NULL.
                    Dim strValues As String = Chr(34) & Replace(Replace(Replace(csvData.Item(i), _
                                                                                vbTab, ""), Chr(34), _
                                                                        Chr(34) & Chr(34)), "<$#?>", Chr(34) & "<$#?>" & Chr(34)) & Chr(34)
                    ' The replacement repeats because a single Replace misses overlapping matches:
                    ' two adjacent empty values share a separator.
                    Do Until InStr(strValues, "<$#?>" & Chr(34) & Chr(34) & "<$#?>") = 0
                        strValues = Replace(strValues, "<$#?>" & Chr(34) & Chr(34) & "<$#?>", "<$#?>NULL<$#?>")
                    Loop

                    ' A trailing empty value ends in the 7-character sequence <$#?>"", which is
                    ' cut and replaced the same way. A leading empty value stays as "" and is
                    ' dropped by the emptiness test below.
                    If strValues.EndsWith("<$#?>" & Chr(34) & Chr(34)) Then
                        strValues = strValues.Substring(0, strValues.Length - 7) & "<$#?>NULL"
                    End If

                    Dim fields() As String = Split(strFieldsName, ",")
                    Dim values2() As String = Split(strValues, "<$#?>")
                    strValues = Replace(strValues, "<$#?>", ",")
                    Dim strFields As String = ""
                    Dim strValues2 As String = ""
                    For j As Integer = 0 To values2.Length - 1
                        ' NULL and empty values are left out together with their column, so those
                        ' columns take their default. For example, "1"<$#?>NULL<$#?>"x" under
                        ' [a],[b],[c] gives INSERT INTO [T] ([a],[c]) VALUES ("1","x").
                        If values2(j) = "NULL" Or Replace(values2(j), Chr(34), "").Length = 0 Then
                            Continue For
                        Else
                            If strFields = "" Then
                                strFields = fields(j)
                                strValues2 = values2(j)
                            Else
                                strFields = strFields & "," & fields(j)
                                strValues2 = strValues2 & "," & values2(j)
                            End If
                        End If
                    Next
                    Cmd.CommandText = "INSERT INTO [" & TableName & "] (" & strFields & ") VALUES (" & strValues2 & ")"
                    Try
                        progresscount += 1
                        .ProgressBar1.Value = progresscount / querycount * 100
                        .Label1.Text = progresscount & "件/" & querycount & "件 完了"

                        Application.DoEvents()

                        Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' The error line stores the row with separators turned into commas,
                        ' followed by ",0005:" and the converted message.
                        errComments.Add(strValues & ",0005:" & ex.Message.ChangeErrorComment)
                    End Try
                End If
            Next
        End With
        Try
            Form_ProgressBar.ProgressBar1.Value = 100
            Form_ProgressBar.Label1.Text = "データのコミット中・・・"
            Application.DoEvents()
            ' As in RunQuery, the result reflects only the commit; failures of individual rows are
            ' reported through the error list.
            trans.Commit()
            Form_ProgressBar.Close()
            CSVInsert = True
        Catch ex As Exception
            Form_ProgressBar.Close()
            MsgBox("0006:" & ex.Message.ChangeErrorComment, MsgBoxStyle.Critical)
            CSVInsert = False
        End Try

        Opcn.Close()
        Cmd.Dispose()
        If errComments.Count > 1 Then
            If MsgBox("挿入できなかったデータが" & (errComments.Count - 1) & "件あります。" & vbCrLf & _
                      "挿入できなかったデータ一覧を出力しますか？", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel) <> MsgBoxResult.Cancel Then
                Dim sfd As New SaveFileDialog

                sfd.Filter = OpenCSVExp
                sfd.FileName = "エラーデータ一覧"
                If sfd.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    ' The file is written with code page 932 (Shift_JIS), overwriting any existing
                    ' file of that name.
                    Dim writer As System.IO.TextWriter = My.Computer.FileSystem.OpenTextFileWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding(932))
                    For Each s As String In errComments
                        writer.WriteLine(s)
                    Next
                    writer.Close()
                    MsgBox("出力しました。", MsgBoxStyle.Information)
                End If
            End If
        End If

    End Function
#End Region
#Region "11-1. SortField"
    ''' <summary>
    ''' Rebuilds TargetTable with the column definitions in NewFields. Rows pass through a temporary
    ''' table, the table is dropped and recreated, and the rows are copied back, all in one script
    ''' given to RunQuery.
    ''' </summary>
    Public Sub SortField(ByVal TargetSQLiteFile As String, ByVal TargetTable As String, ByVal OldFields As String, ByVal NewFields As String)

        ' The first definition line supplies the first name in the copy-back column list. Tokens
        ' are collected until one ends with "]", so "[first name] TEXT," contributes "[first
        ' name]"; when bla_e is "", only the first token is taken.
        Dim ChangeStr As String = Split(NewFields, vbCr)(0)
        Dim query As String
        Dim SelectField As String = ""
        Dim n As Integer

        For Each s As String In Split(ChangeStr, " ")
            If s.EndsWith("]") Or bla_e = "" Then
                If SelectField <> "" Then
                    SelectField = SelectField & " " & s
                    Exit For
                Else
                    SelectField = s
                    Exit For
                End If
            End If
            If SelectField <> "" Then
                SelectField = SelectField & " " & s
            Else
                SelectField = s
            End If
        Next

        For i As Integer = 1 To UBound(Split(NewFields, vbCr))

            ' Table-level PRIMARY KEY( lines define no column, so they are skipped when the column
            ' list is built.
            If InStr(Split(NewFields, vbCr)(i), "PRIMARY KEY(") = 0 Then
                Dim tmp As String = ""
                For Each s As String In Split(Split(NewFields, vbCr)(i), " ")
                    If s.EndsWith("]") Or bla_e = "" Then
                        If tmp <> "" Then
                            tmp = tmp & " " & s
                            Exit For
                        Else
                            tmp = s
                            Exit For
                        End If
                    End If
                    If tmp <> "" Then
                        tmp = tmp & " " & s
                    Else
                        tmp += s
                    End If
                Next
                SelectField = SelectField & "," & tmp

            End If
        Next
        ' The temporary table gets the same definitions with REFERENCES clauses cut off. For
        ' example, "[pid] INTEGER REFERENCES [P]([id])," becomes "[pid] INTEGER", followed by a
        ' comma unless it is the last line.
        Dim X() As String = Split(NewFields, vbCrLf)

        For n = 0 To X.Length - 1
            If InStr(X(n), " REFERENCES ") Then
                X(n) = X(n).Substring(0, InStr(X(n), " REFERENCES ") - 1)
                If n < X.Length - 1 Then
                    X(n) += ","
                End If
            End If
        Next
        Dim C As String = Join(X, vbCrLf)
        ' Rows are copied by position, so OldFields must list the old columns in the order of the
        ' new definitions. The script carries its own BEGIN TRANSACTION and COMMIT.
        query = "BEGIN TRANSACTION;" & vbCrLf & _
                "CREATE TEMPORARY TABLE test_temp (" & vbCrLf & C & vbCrLf & _
                ");" & vbCrLf & _
                "INSERT INTO test_temp SELECT " & OldFields & " FROM [" & TargetTable & "];" & vbCrLf & _
                "DROP TABLE [" & TargetTable & "];" & vbCrLf & _
                "CREATE TABLE " & bla_s & TargetTable & bla_e & " (" & vbCrLf & NewFields & vbCrLf & ");" & vbCrLf & _
                "INSERT INTO [" & TargetTable & "] SELECT " & SelectField & " FROM test_temp;" & vbCrLf & _
                "DROP TABLE test_temp;COMMIT;"

        RunQuery(TargetSQLiteFile, query, False)
    End Sub
#End Region
#Region "11-1 ReadExcel"
    ''' <summary>
    ''' Reads a sheet range through OLE DB. .xlsx files use the ACE 12.0 provider and all others the
    ''' Jet 4.0 provider, and the resulting table is renamed after ws.Name.
    ''' </summary>
    Public Function ReadExcel(ByVal ExcelFile As String, ByVal ws As Object) As DataSet
        Dim ex As String = Path.GetExtension(ExcelFile)
        Dim conn As System.Data.OleDb.OleDbConnection
        If ex = ".xlsx" Then
            conn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Chr(34) & _
                ExcelFile & Chr(34) & ";Extended Properties=" & Chr(34) & "Excel 12.0;IMEX=1;" & Chr(34))
        Else
            conn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.jet.OLEDB.4.0;Data Source=" & Chr(34) & _
                ExcelFile & Chr(34) & ";Extended Properties=" & Chr(34) & "Excel 8.0;IMEX=1;" & Chr(34))

        End If

        conn.Open()

        ' The $ signs are removed from the address, so Name "Sheet1" with address "$A$1:$C$10"
        ' reads from [Sheet1$A1:C10].
        Dim strQry As String = "SELECT * FROM [" & ws.Name & "$" & Replace(ws.UsedRange.Address, "$", "") & "]"
        Dim cmd As New System.Data.OleDb.OleDbCommand(strQry, conn)
        Dim adp As New System.Data.OleDb.OleDbDataAdapter

        adp.SelectCommand = cmd
        Dim ds2 As New DataSet

        adp.Fill(ds2, "XLData")
        conn.Close()
        ds2.Tables(0).TableName = ws.Name
        Return ds2

    End Function
#End Region
#Region "11-1-ImportBlob2SQLiteBlob"
    Public Sub File2SQLiteBlob(ByVal SqlFileName As String, _
                                   ByVal TableName As String, _
                                   ByVal FieldName As String, _
                                   ByVal SourceFilePath As String, _
                                   ByVal WHEREstr As String)

        Dim connStr As String = GetConnectionString(SqlFileName, False)
        'Open sqlitefile

        Dim Opcn As New SQLiteConnection(connStr)
        Dim Cmnd As SQLiteCommand
        ' With no condition, a new row is inserted with only this column filled. Otherwise
        ' WHEREstr is appended verbatim after the SET clause and must carry its own WHERE keyword.
        If WHEREstr = "" Then
            Cmnd = New SQLiteCommand("INSERT INTO [" & TableName & _
                                     "] ([" & FieldName & _
                                     "]) VALUES (@file)", Opcn)
        Else
            Cmnd = New SQLiteCommand("UPDATE [" & TableName & _
                                     "] SET [" & FieldName & _
                                     "] = @file " & WHEREstr, Opcn)
        End If

        Dim fs As New System.IO.FileStream(SourceFilePath, _
                                           System.IO.FileMode.Open, _
                                           System.IO.FileAccess.Read)
        ' The whole file is read into memory in a single Read call, and CInt limits its size to
        ' the Integer range.
        Dim b(CInt(fs.Length - 1)) As Byte
        fs.Read(b, 0, b.Length)
        fs.Close()

        Dim param As New SQLiteParameter()
        param.ParameterName = "@file"
        param.Value = b
        ' The bytes are bound as a Binary parameter, not embedded in the SQL text.
        param.DbType = DbType.Binary

        Cmnd.Parameters.Add(param)
        Opcn.SetPassword(Password)
        Opcn.Open()

        ' Finally closes and disposes the connection even when the statement fails; the exception
        ' still reaches the caller.
        Try
            Cmnd.ExecuteNonQuery()
        Finally
            Opcn.Close()
            Opcn.Dispose()
        End Try

    End Sub
#End Region

#Region "11-1-ChaeckHasTriggers"
    Public Function ChaeckHasTriggers(ByVal SQliteFileName As String, _
                                          ByVal TableName As String) As Boolean
        Dim valret As Boolean = False
        Dim connStr As String = GetConnectionString(SQliteFileName, False)
        Dim cn As New SQLiteConnection(connStr)
        Try
            cn.SetPassword(Password)
            cn.Open()
            ' The Triggers schema table lists each trigger with its table. The first row with an
            ' equal TABLE_NAME returns True, and Finally still closes the connection.
            Dim sdt As DataTable = cn.GetSchema("Triggers")
            For Each dr As DataRow In sdt.Rows
                If dr("TABLE_NAME") = TableName Then
                    Return True
                End If
            Next
        Catch ex As Exception
            ' Errors are shown prefixed with "12" and reported as False, the same result as a
            ' table without triggers.
            MsgBox("12" & ex.Message, MsgBoxStyle.Exclamation, Nothing)
            Return False
        Finally
            cn.Close()
            cn.Dispose()
        End Try
        Return valret
    End Function
#End Region
#Region "11-1. SQLiteBlob2File"
    Public Sub SQLiteBlob2File(ByVal SqlFileName As String, ByVal TableName As String, _
                               ByVal FieldName As String, ByVal DestFilePath As String, ByVal WHEREstr As String)
        Dim Ordinal As Integer = 0
        Dim connStr As String = GetConnectionString(SqlFileName, False)

        Dim Opcn As New SQLiteConnection(connStr)
        ' Only the first row of the result is read. WHEREstr follows the table name directly, so
        ' it must start with a space.
        Dim Cmd As New SQLiteCommand("SELECT [" & FieldName & "] FROM [" & TableName & "]" & WHEREstr, _
                                     Opcn)
        Opcn.SetPassword(Password)
        Opcn.Open()
        Dim RD As SQLiteDataReader = Cmd.ExecuteReader

        Dim b() As Byte
        RD.Read()

        Try

            ' GetBytes with a Nothing buffer returns the field length, which sizes the array
            ' before the second call copies the data. No row, a NULL or a non-binary value throws
            ' and leads to the message below.
            ReDim b(CInt(RD.GetBytes(Ordinal, 0, Nothing, 0, Int32.MaxValue) - 1))
            RD.GetBytes(Ordinal, 0, b, 0, b.Length)
            RD.Close()
            Opcn.Close()

            ' FileMode.Create replaces any existing file at DestFilePath.
            Dim fs As New System.IO.FileStream(DestFilePath, _
                                               System.IO.FileMode.Create, _
                                               System.IO.FileAccess.Write)
            fs.Write(b, 0, b.Length)
            fs.Close()
        Catch ex As Exception
            RD.Close()
            Opcn.Close()
            MsgBox("BLOBにファイル以外が設定されています。" & vbCrLf & _
                   "WelriTecではBLOBはファイルのみ登録、出力、確認が可能です。", MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the same way as SQLiteBlob2File but returns the bytes. When the value cannot be read
    ''' as bytes, it shows the message and returns Nothing.
    ''' </summary>
    Public Function SQLiteBlob2Byte(ByVal sqlFileName As String, ByVal TableName As String, _
                           ByVal FieldName As String, ByVal WHEREstr As String) As Byte()
        Dim Ordinal As Integer = 0
        Dim connStr As String = GetConnectionString(sqlFileName, False)

        Dim Opcn As New SQLiteConnection(connStr)
        Dim Cmd As New SQLiteCommand("SELECT [" & FieldName & "] FROM [" & TableName & "]" & WHEREstr, _
                                     Opcn)
        Opcn.SetPassword(Password)
        Opcn.Open()
        Dim RD As SQLiteDataReader = Cmd.ExecuteReader

        Dim b() As Byte
        RD.Read()
        Dim r() As Byte
        Try

            ReDim b(CInt(RD.GetBytes(Ordinal, 0, Nothing, 0, Int32.MaxValue) - 1))
            RD.GetBytes(Ordinal, 0, b, 0, b.Length)
            RD.Close()
            Opcn.Close()
            r = b
        Catch ex As Exception
            RD.Close()
            Opcn.Close()
            MsgBox("BLOBにファイル以外が設定されています。" & vbCrLf & _
                   "WelriTecではBLOBはファイルのみ登録、出力、確認が可能です。", MsgBoxStyle.Information)
            Return Nothing
        End Try

        Return r


    End Function
#End Region

#End Region


#End Region
#Region "Constructor"
    ''' <summary>
    ''' Delegates with Legacy False, then replaces the error list with a fresh one.
    ''' </summary>
    Public Sub New(ByVal Pass As String, ByVal UseForein As Boolean)
        Me.New(Pass, False, UseForein)
        Me.ErrorComments = New List(Of String)
    End Sub

    Public Sub New(ByVal Password_ As String, ByVal Legacy As Boolean, ByVal UseForein As Boolean)
        ' Encoding flags come from Enc by substring, and the synchronous mode from Syn: "Full" and
        ' "Off" are recognised, anything else gives Normal. The other settings are fixed:
        ' BinaryGUID True, cache 2000, page 1024, Enlist True, no pooling, FailIfMissing False,
        ' page limit 0, timeout 30, writable, pool size 100.
        Me.New(Password_, _
               InStr(Enc, "UTF8Encoding=True") > 0, _
               InStr(Enc, "UTF16Encoding=True") > 0, _
               True, _
               2000, _
               If(Syn = "Full", SynchronousType.Full, If(Syn = "Off", SynchronousType.Off, SynchronousType.Normal)), _
               1024, _
               True, _
               False, _
               False, _
               0, _
               Legacy, _
               30, _
               False, _
               100, UseForein)
    End Sub


    ''' <summary>
    ''' Compress is not a parameter, so it keeps its field default of True.
    ''' </summary>
    Public Sub New(ByVal Password_ As String, _
                   ByVal UseUTF8_ As Boolean, _
                   ByVal UseUTF16_ As Boolean, _
                   ByVal BinaryGUID_ As Boolean, _
                   ByVal CacheSize_ As Long, _
                   ByVal Synchronous_ As SynchronousType, _
                   ByVal PageSize_ As Long, _
                   ByVal Enlist_ As Boolean, _
                   ByVal Pooling_ As Boolean, _
                   ByVal FailIfMissing_ As Boolean, _
                   ByVal MaxPageCount_ As Long, _
                   ByVal LegacyFormat_ As Boolean, _
                   ByVal DefaultTimeout_ As Integer, _
                   ByVal ReadOnly_ As Boolean, _
                   ByVal MaxPoolSize_ As Long, _
                   ByVal UseForein As Boolean)
        MyBase.New()
        Me.Password = Password_
        Me.UseUTF8 = UseUTF8_
        Me.UseUTF16 = UseUTF16_
        Me.BinaryGUID = BinaryGUID_
        Me.CacheSize = CacheSize_
        Me.Synchronous = Synchronous_
        Me.PageSize = PageSize_
        Me.Enlist = Enlist_
        Me.Pooling = Pooling_
        Me.FailIfMissing = FailIfMissing_
        Me.MaxPageCount = MaxPageCount_
        Me.LegacyFormat = LegacyFormat_
        Me.DefaultTimeout = DefaultTimeout_
        Me.ReadOnly = ReadOnly_
        ' CInt throws an OverflowException when MaxPoolSize_ is outside the Integer range.
        Me.MaxPoolSize = CInt(MaxPoolSize_)
        Me.UseForeinKey = UseForein
    End Sub
#End Region

#Region "Import"
    ''' <summary>
    ''' Creates a new SQLite file at SavePath and copies each listed table: a CREATE TABLE is built
    ''' from the converted field definitions, then every row becomes a literal INSERT run by
    ''' RunQuery. It returns False only when the target exists without Overwrite or a BLOB column is
    ''' met.
    ''' </summary>
    Public Function MDB2SQLite(ByVal SouceFile As String, ByVal SavePath As String, ByVal Overwrite As Boolean, Optional ByVal tbls As List(Of String) = Nothing) As Boolean

        'Open sql database file
        If Overwrite = True And IO.File.Exists(SavePath) Then
            ' Kill deletes the existing file so that CreateDB starts from a fresh one.
            Kill(SavePath)
        ElseIf IO.File.Exists(SavePath) = True Then
            MsgBox(SavePath & "はすでに存在します。" _
                   & vbCrLf & "違うファイル名を指定してください。", MsgBoxStyle.Exclamation, Nothing)
            Return False
        End If
        Me.CreateDB(SavePath)

        'Open MDB file and get table list.
        Dim Pass As String = ""
        If tbls Is Nothing OrElse tbls.Count = 0 Then
            tbls = GetMDBTableNames(SouceFile, Pass)
        End If

        'Loop
        For Each tblName As String In tbls
            'Gen table SQL statement
            Dim flds As List(Of Field) = GetMDBFieldsToSQLiteFiled(SouceFile, tblName, Pass)
            ' Counts key fields. With more than one, every field line ends in a comma and a
            ' separate PRIMARY KEY clause closes the statement; otherwise GetStatement receives
            ' False and the last field line closes it.
            Dim bl_KeyExist As Integer = 0
            Dim pkey As String = ""

            For Each fld As Field In flds
                If fld.ISPrimaryKey Then
                    bl_KeyExist += 1
                    If pkey = "" Then
                        pkey = "[" & fld.Name & "]"
                    Else
                        pkey = pkey & ",[" & fld.Name & "]"
                    End If

                End If
            Next
            Dim MultipKey As Boolean = False
            If bl_KeyExist > 1 Then MultipKey = True

            Dim s As String = "CREATE TABLE [" & tblName & "]("
            For i As Integer = 0 To flds.Count - 1
                If flds.Item(i).DataType = SQLite.Data.Type.BLOB Then
                    MsgBox("BLOB型のデータを含むテーブルは変換できません。", MsgBoxStyle.Critical)
                    ' A BLOB column stops the whole import; tables already converted remain in the
                    ' new file.
                    Return False
                End If
                Dim cmnt As String = flds.Item(i).Comment
                If cmnt <> "" Then
                    cmnt = "--" & cmnt
                End If
                ' Each field sits on its own line, with its "--" comment after the comma or
                ' closing parenthesis, so the next line break ends the comment. For key fields a
                ' and b, the statement ends with PRIMARY KEY([a],[b]) and then ");".
                If MultipKey = True OrElse i < flds.Count - 1 Then
                    s = s & vbCrLf & flds(i).GetStatement(MultipKey, SQLite.Field.DBType.SQLite) & ", " & cmnt


                Else
                    s = s & vbCrLf & flds(i).GetStatement(MultipKey, SQLite.Field.DBType.SQLite) & ") " & cmnt

                End If
            Next
            If pkey <> "" Then
                If Split(pkey, ",").Length > 1 Then
                    s = s & vbCrLf & "PRIMARY KEY(" & pkey & ")" & vbCrLf & ");"
                End If
            End If

            'Input field information
            Dim bl As String = Me.RunQuery(SavePath, s, False)

            'Input-data
            'Create insert-data-query and run query.
            If bl = "True" Then
                ' DBNull values are passed on as "" and so arrive as the empty literal ''. The FDB
                ' and MDF imports differ here: they leave such columns out.
                Dim dt As DataTable = OpenMDB(SouceFile, tblName, Pass).Tables(0)
                Dim qs As New List(Of String)
                Dim progcount As Integer
                Dim Query As Integer
                With Form_ProgressBar
                    progcount = -1
                    Query = dt.Rows.Count
                    .Text = tblName & "のINSERT文を作成中・・・"
                    .Show()

                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim n As New List(Of String)
                        Dim v As New List(Of String)

                        For i2 As Integer = 0 To dt.Columns.Count - 1

                            n.Add(dt.Columns(i2).Caption)
                            If dt.Rows(i)(i2) Is DBNull.Value = False Then
                                v.Add(dt.Rows(i)(i2).ToString)
                            Else
                                v.Add("")
                            End If
                        Next
                        qs.Add(Me.InsertStr(tblName, n, v))
                        progcount += 1
                        ' The same progress form is reused by RunQuery below for the execution
                        ' phase.
                        .ProgressBar1.Value = progcount / Query * 100
                        .Label1.Text = progcount & "件/" & Query & "件 完了"

                        Application.DoEvents()

                    Next


                End With

                ' RunQuery's result is not checked, so statements that fail are reported only
                ' through ErrorComments.
                Me.RunQuery(SavePath, tblName, qs)
                Form_ProgressBar.Close()
            End If
        Next

        'Return value
        Return True


    End Function

    ''' <summary>
    ''' Follows the same flow as MDB2SQLite for a source read through Module_FireBird, but with no
    ''' primary-key clause or comments in the generated definitions.
    ''' </summary>
    Public Function FDB2SQLite(ByVal SouceFile As String, ByVal SavePath As String, ByVal Overwrite As Boolean, Optional ByVal tbls As List(Of String) = Nothing) As Boolean

        'Open sql database file
        If Overwrite = True And IO.File.Exists(SavePath) Then
            Kill(SavePath)
        ElseIf IO.File.Exists(SavePath) = True Then
            MsgBox(SavePath & "はすでに存在します。" _
                   & vbCrLf & "違うファイル名を指定してください。", MsgBoxStyle.Exclamation, Nothing)
            Return False
        End If
        Me.CreateDB(SavePath)

        'Open FDB file and get table list.
        Dim Pass As String = ""
        If tbls Is Nothing OrElse tbls.Count = 0 Then
            tbls = GetFDBTableNames(SouceFile)
        End If

        For Each tblName As String In tbls
            Dim flds As List(Of Field) = GetFDBFieldsToSQLiteFiled(SouceFile, tblName)
            Dim s As String = "CREATE TABLE [" & tblName & "]("
            For Each Field As SQLite.Field In flds
                If Field.DataType = SQLite.Data.Type.BLOB Then
                    MsgBox("BLOB型のデータを含むテーブルは変換できません。", MsgBoxStyle.Critical)
                    Return False
                End If
                s = s & vbCrLf & Field.GetStatement(False, SQLite.Field.DBType.SQLite) & ","
            Next
            ' Removes the comma after the last field definition before the closing parenthesis is
            ' added.
            s = s.Substring(0, s.Length - 1)
            s = s & vbCrLf & ")"
            Dim bl As String = Me.RunQuery(SavePath, s, False)

            If bl = "True" Then
                Dim dt As DataTable = Module_FireBird.OpenFDB(SouceFile, tblName).Tables(0)
                Dim qs As New List(Of String)
                Dim progcount As Integer
                Dim Query As Integer
                With Form_ProgressBar
                    progcount = -1
                    Query = dt.Rows.Count
                    .Text = tblName & "のINSERT文を作成中・・・"
                    .Show()

                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim n As New List(Of String)
                        Dim v As New List(Of String)

                        For i2 As Integer = 0 To dt.Columns.Count - 1

                            ' Columns holding DBNull are left out of that row's INSERT, so they
                            ' receive the column default or NULL.
                            If dt.Rows(i)(i2) Is DBNull.Value = False Then
                                n.Add(dt.Columns(i2).Caption)
                                v.Add(dt.Rows(i)(i2).ToString)
                            End If

                        Next
                        qs.Add(Me.InsertStr(tblName, n, v))
                        progcount += 1
                        .ProgressBar1.Value = progcount / Query * 100
                        .Label1.Text = progcount & "件/" & Query & "件 完了"

                        Application.DoEvents()

                    Next


                End With

                Me.RunQuery(SavePath, tblName, qs)
                Form_ProgressBar.Close()
            End If
        Next

        'Return value
        Return True


    End Function

    ''' <summary>
    ''' Follows the same flow as FDB2SQLite, with table names and field definitions taken from
    ''' ConnectionString through Module_MDF and SetMDFSchema; SetMDFSchema fills flds in place.
    ''' </summary>
    Public Function MDF2SQLite(ByVal ConnectionString As String, ByVal SouceFile As String, ByVal SavePath As String, ByVal Overwrite As Boolean, Optional ByVal tbls As List(Of String) = Nothing) As Boolean

        'Open sql database file
        If Overwrite = True And IO.File.Exists(SavePath) Then
            Kill(SavePath)
        ElseIf IO.File.Exists(SavePath) = True Then
            MsgBox(SavePath & "はすでに存在します。" _
                   & vbCrLf & "違うファイル名を指定してください。", MsgBoxStyle.Exclamation, Nothing)
            Return False
        End If
        Me.CreateDB(SavePath)

        'Open MDF file and get table list.
        Dim Pass As String = ""
        If tbls Is Nothing OrElse tbls.Count = 0 Then
            tbls = Module_MDF.GetTables4mdf(ConnectionString)
        End If

        For Each tblName As String In tbls
            Dim flds As New List(Of Field)
            SetMDFSchema(ConnectionString, tblName, flds)
            Dim s As String = "CREATE TABLE [" & tblName & "]("
            For Each Field As SQLite.Field In flds
                If Field.DataType = SQLite.Data.Type.BLOB Then
                    MsgBox("BLOB型のデータを含むテーブルは変換できません。", MsgBoxStyle.Critical)
                    Return False
                End If
                s = s & vbCrLf & Field.GetStatement(False, SQLite.Field.DBType.SQLite) & ","
            Next
            s = s.Substring(0, s.Length - 1)
            s = s & vbCrLf & ")"
            Dim bl As String = Me.RunQuery(SavePath, s, False)

            If bl = "True" Then
                Dim dt As DataTable = OpenMDF(ConnectionString, SouceFile, tblName, "").Tables(0)
                Dim qs As New List(Of String)
                Dim progcount As Integer
                Dim Query As Integer
                With Form_ProgressBar
                    progcount = -1
                    Query = dt.Rows.Count
                    .Text = tblName & "のINSERT文を作成中・・・"
                    .Show()

                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim n As New List(Of String)
                        Dim v As New List(Of String)

                        For i2 As Integer = 0 To dt.Columns.Count - 1

                            If dt.Rows(i)(i2) Is DBNull.Value = False Then
                                n.Add(dt.Columns(i2).Caption)
                                v.Add(dt.Rows(i)(i2).ToString)
                            End If

                        Next
                        qs.Add(Me.InsertStr(tblName, n, v))
                        progcount += 1
                        .ProgressBar1.Value = progcount / Query * 100
                        .Label1.Text = progcount & "件/" & Query & "件 完了"

                        Application.DoEvents()

                    Next


                End With

                Me.RunQuery(SavePath, tblName, qs)
                Form_ProgressBar.Close()
            End If
        Next

        'Return value
        Return True


    End Function

#End Region
#Region "SQLitePlusMDB"
    ''' <summary>
    ''' Appends MDB rows to SQLite tables of the same name. MDB tables with no equally named SQLite
    ''' table are skipped, and only columns present under the same name in both are copied.
    ''' </summary>
    Public Sub SQLitePlusMDB(ByVal SQLiteFileName As String, ByVal MDBFileName As String, Optional ByVal SouceTableNames As List(Of String) = Nothing)
        Dim MDBTables As List(Of String)
        If SouceTableNames Is Nothing OrElse SouceTableNames.Count = 0 Then
            MDBTables = GetMDBTableNames(MDBFileName, "")

        Else
            MDBTables = SouceTableNames

        End If

        Dim SQLiteTables As List(Of String) = Me.GetTables(SQLiteFileName)
        For Each MDBTbl As String In MDBTables
            For Each SQLiteTbl As String In SQLiteTables
                If MDBTbl = SQLiteTbl Then
                    Dim ColNames As List(Of String) = GetMDBFieldNames(MDBFileName, MDBTbl)
                    Dim SQLiteColName As List(Of String) = Me.GetFieldNames(SQLiteFileName, SQLiteTbl)
                    Dim ColNames2 As New List(Of String)
                    For Each Col As String In ColNames
                        Dim bl As Boolean = False
                        For Each sqliteColNm As String In SQLiteColName
                            ' Column names are compared exactly, including case.
                            If sqliteColNm = Col Then
                                ColNames2.Add(Col)
                                Exit For
                            End If
                        Next
                    Next

                    Dim tmpTbl As DataTable = OpenMDB(MDBFileName, MDBTbl, "").Tables(0)
                    Dim qs As New List(Of String)
                    Dim progcount As Integer
                    Dim Query As Integer

                    With Form_ProgressBar
                        progcount = -1
                        Query = tmpTbl.Rows.Count
                        .Text = MDBTbl & "のINSERT文を作成中・・・"
                        .Show()

                        For i As Integer = 0 To tmpTbl.Rows.Count - 1
                            Dim n As New List(Of String)
                            Dim v As New List(Of String)

                            For i2 As Integer = 0 To ColNames2.Count - 1


                                ' Null values are left out of the INSERT, so the SQLite column
                                ' default applies.
                                If tmpTbl.Rows(i)(ColNames2(i2)) Is DBNull.Value = False Then
                                    n.Add(ColNames2(i2))
                                    v.Add(tmpTbl.Rows(i)(ColNames2(i2)).ToString)
                                End If

                            Next
                            qs.Add(Me.InsertStr(MDBTbl, n, v))
                            progcount += 1
                            .ProgressBar1.Value = progcount / Query * 100
                            .Label1.Text = progcount & "件/" & Query & "件 完了"
                            Application.DoEvents()
                        Next


                    End With

                    Me.RunQuery(SQLiteFileName, MDBTbl, qs)
                    Form_ProgressBar.Close()

                End If

            Next
        Next

    End Sub
#End Region

#Region "QA"
    ''' <summary>
    ''' Writes each DataTable to SaveFileName as a new table. Column types are mapped to SQLite
    ''' types, Form_Main.CreateTable creates the table, and CSVInsert loads the rows converted by
    ''' DataTable2List.
    ''' </summary>
    Public Function DataSet2SQLite(ByVal DS As DataSet, ByVal SaveFileName As String) As Boolean
        For Each tbl As DataTable In DS.Tables

            Dim Flds As New List(Of SQLite.Field)
            For Each col As DataColumn In tbl.Columns
                Dim dtype As SQLite.Data.Type = SQLite.Data.Type.TEXT
                ' Types are matched by full name. Unlisted types, such as System.Decimal or
                ' System.Boolean, keep the TEXT default, and a byte-array column aborts the whole
                ' conversion.
                Select Case col.DataType.ToString
                    Case "System.Byte"
                        dtype = SQLite.Data.Type.INTEGER
                    Case "System.Int32"
                        dtype = SQLite.Data.Type.INTEGER
                    Case "System.Int64"
                        dtype = SQLite.Data.Type.INTEGER
                    Case "System.Int16"
                        dtype = SQLite.Data.Type.INTEGER
                    Case "System.String"
                        dtype = SQLite.Data.Type.TEXT
                    Case "System.Single"
                        dtype = SQLite.Data.Type.REAL
                    Case "System.Double"
                        dtype = SQLite.Data.Type.REAL
                    Case "System.Byte[]"
                        dtype = SQLite.Data.Type.BLOB
                        MsgBox("BLOB型を含むテーブルは変換できません。", MsgBoxStyle.Critical)
                        Return False
                    Case "System.Date"
                        dtype = SQLite.Data.Type.DATETIME
                    Case "System.DateTime"
                        dtype = SQLite.Data.Type.DATETIME
                End Select
                Dim fld As New SQLite.Field
                fld.Name = col.Caption
                fld.DataType = dtype
                fld.ISNullable = True
                fld.ISPrimaryKey = False
                fld.Unique = False
                fld.Comment = ""
                fld.HasIndex = False
                ' Index follows column position, starting at 0.
                fld.Index = Flds.Count
                fld.ParentTableName = tbl.TableName
                Flds.Add(fld)
            Next
            Dim bl_CreateHedding As Boolean = True
            Dim hedds As List(Of Field) = Nothing
            ' CSVInsert takes the first entry of qs as its header line, which is why the heading
            ' flag is set here.
            Dim qs As List(Of String) = DataTable2List(tbl, bl_CreateHedding, hedds)


            ' A separate instance, with an empty password and the Foreign setting, performs the
            ' inserts.
            Dim Sql As New SQLiteOperation("", Foreign)
            With Form_Main
                ' The first table that fails to be created or loaded ends the method with False;
                ' tables written earlier stay in the file.
                If .CreateTable(SaveFileName, Flds, tbl.TableName) = False Then Return False
                If Sql.CSVInsert(SaveFileName, tbl.TableName, qs) = False Then Return False
            End With


        Next

        Return True
    End Function
#End Region

End Class
