' Reads PostgreSQL tables over ODBC with the PostgreSQL Unicode driver, and each routine builds
' the same connection string from host, port, database, user and password. GetTables4postgre
' returns names as owner.table. SetpostgreSchema expects that form, because it splits the name on
' the dot to filter the Columns schema by owner and table, then turns each column into a
' SQLite.Field. GetDataSet4postgre loads the rows.
Imports System.Data.Odbc

Module Module_postgre
    ''' <summary>
    ''' Returns every row of TableName in a new DataSet, or shows a message box and returns Nothing
    ''' if the query fails. The name is inserted unquoted, so an owner.table name works as given. An
    ''' error in Open reaches the caller, because it runs before the Try.
    ''' </summary>
    Function GetDataSet4postgre(Host As String, User As String, Password As String, DataBaseName As String, TableName As String, port As Integer) As DataSet
        '*---------------从postgre得到数据集--------------*

        Dim ds As New DataSet
        Dim strCon As String
        strCon = "Driver={PostgreSQL Unicode};Server=" & Host & ";Port=" & port &
                             ";Database=" & DataBaseName & ";Uid=" & User & ";Pwd=" & Password & ";"
        Dim c As New OdbcConnection(strCon)
        c.Open()
        Try
            Dim da As New OdbcDataAdapter("select * from " & TableName & ";", c)
            da.Fill(ds)
            da.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ds = Nothing
            c.Close()
            Exit Function
        End Try
        c.Close()
        Return ds

    End Function

    Function GetTables4postgre(Host As String, User As String, Password As String, DataBaseName As String, port As Integer) As List(Of String)
        Dim rT As New List(Of String)

        Dim strCon As String
        strCon = "Driver={PostgreSQL Unicode};Server=" & Host & ";Port=" & port &
                             ";Database=" & DataBaseName & ";Uid=" & User & ";Pwd=" & Password & ";"
        Dim cn As New OdbcConnection(strCon)

        Try
            cn.Open()
            Dim adr As DataRow()
            Dim row As DataRow

            ' Only entries of type TABLE are kept, so views are left out.
            adr = cn.GetSchema("TABLES").Select("TABLE_TYPE = 'TABLE'")

            For Each row In adr
                rT.Add(row("TABLE_OWNER") & "." & row("TABLE_NAME"))
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        cn.Close()
        Return rT
    End Function


    ''' <summary>
    ''' Rebuilds Fields with one SQLite.Field per column, in Columns schema order. Finally closes
    ''' the connection even if a step throws.
    ''' </summary>
    Sub SetpostgreSchema(Host As String, User As String, Password As String, DataBaseName As String, TableName As String,
                   ByRef Fields As List(Of SQLite.Field), port As Integer)
        Dim strCon As String
        strCon = "Driver={PostgreSQL Unicode};Server=" & Host & ";Port=" & port &
                             ";Database=" & DataBaseName & ";Uid=" & User & ";Pwd=" & Password & ";"
        Dim cn As New OdbcConnection(strCon)
        cn.Open()
        Try

        Dim tS As String
        ' TableName must have the owner.table form: without a dot the index 1 lookup throws, and
        ' with more dots only the second part is used. ParentTableName later gets only the bare
        ' table part.
        tS = Split(TableName, ".")(0)
        TableName = Split(TableName, ".")(1)

        Dim dtColumns As DataTable = cn.GetSchema("Columns")
        Dim adrCols = dtColumns.Select("TABLE_NAME = '" & TableName & "' AND TABLE_OWNER = '" & tS & "'")
        Dim dtTypes As DataTable = cn.GetSchema("DataTypes")
        Dim rowCol As DataRow
        Dim fld As SQLite.Field
        Dim strT As String
        Dim adr() As DataRow
        'postgresql
        Dim adrPrimary = cn.GetSchema("Columns").Select("TABLE_NAME = '" & TableName & "_pkey' AND TABLE_OWNER = '" & tS & "'")
        '---主键

        Fields = New List(Of SQLite.Field)
        Dim FieldIndex As Integer = -1
        Dim PrimaryCount As Integer = 0
        For Each rowCol In adrCols
            fld = New SQLite.Field

            FieldIndex += 1
            strT = rowCol("TYPE_NAME").ToString
            adr = dtTypes.Select("TypeName = '" & strT & "'")
            If adr.Length > 0 Then
                fld.AutoIncrement = adr(0)("IsAutoincrementable")
                ' "Int" is tested before "Time", so System.Int64 becomes INTEGER. System.DateTime
                ' and System.TimeSpan both contain "Time" and become DATETIME. Unknown type names
                ' fall back to TEXT.
                If InStr(adr(0)("DataType").ToString, "Int") Then
                    fld.DataType = SQLite.Data.Type.INTEGER
                ElseIf InStr(adr(0)("DataType").ToString, "Time") Then
                    fld.DataType = SQLite.Data.Type.DATETIME
                Else
                    Select Case adr(0)("DataType").ToString
                        Case "System.Decimal"
                            fld.DataType = SQLite.Data.Type.INTEGER
                        Case "System.Byte"
                            fld.DataType = SQLite.Data.Type.INTEGER
                        Case "System.Byte[]"
                            fld.DataType = SQLite.Data.Type.BLOB
                        Case "System.Double"
                            fld.DataType = SQLite.Data.Type.REAL
                        Case "System.Single"
                            fld.DataType = SQLite.Data.Type.REAL
                        Case "System.SByte"
                            fld.DataType = SQLite.Data.Type.INTEGER
                        Case Else
                            fld.DataType = SQLite.Data.Type.TEXT
                    End Select
                End If
            Else
                fld.AutoIncrement = False
                fld.DataType = SQLite.Data.Type.TEXT
            End If

            ' Precision is copied only for TEXT fields. Other types keep CharacterMaxLen as the
            ' new Field holds it, and a null precision gives 0.
            If rowCol("PRECISION") Is DBNull.Value = False Then
                If fld.DataType = SQLite.Data.Type.TEXT Then
                    fld.CharacterMaxLen = rowCol("PRECISION")
                End If
            Else
                fld.CharacterMaxLen = 0
            End If
            fld.Comment = ""

            If rowCol("COLUMN_DEF") Is DBNull.Value = False AndAlso Not rowCol("COLUMN_DEF") = "" Then
                ' A default may carry a cast suffix, so only the part before :: is kept. For
                ' example, 'abc'::character varying gives 'abc', and the quotes are stripped
                ' below.
                fld.DefaultValue = Split(rowCol("COLUMN_DEF").ToString, "::")(0)
                If fld.DataType = SQLite.Data.Type.DATETIME Then
                    If fld.DefaultValue = "" Then fld.DefaultValue = Nothing
                    ' A DATETIME default that is not a date once its quotes are trimmed, such as
                    ' now(), turns the field into TEXT.
                    If fld.DefaultValue Is Nothing OrElse IsDate(fld.DefaultValue.Trim("'"c)) = False Then fld.DataType = SQLite.Data.Type.TEXT
                ElseIf fld.DataType = SQLite.Data.Type.BLOB Then
                    If Not fld.DefaultValue Is Nothing Then fld.DefaultValue = Nothing
                End If
                If fld.DefaultValue IsNot Nothing AndAlso (fld.DefaultValue.StartsWith("'") And fld.DefaultValue.EndsWith("'")) Then
                    ' For 'abc' (length 5), Substring(1, 3) yields abc.
                    fld.DefaultValue = fld.DefaultValue.Substring(1, fld.DefaultValue.Length - 2)
                End If
            Else
                fld.DefaultValue = Nothing
            End If
            fld.HasIndex = False
            fld.Index = FieldIndex


            ' The ODBC NULLABLE code converts to Boolean, so 0 gives False and any nonzero value
            ' gives True.
            fld.ISNullable = rowCol("NULLABLE")
            fld.Name = rowCol("COLUMN_NAME")
            fld.ISPrimaryKey = False
            fld.Unique = False
            ' Key columns come from the Columns schema entries for the relation named table_pkey,
            ' which is PostgreSQL's default primary key index name, so a key under another name is
            ' not detected. Matching fields become non-nullable.
            If adrPrimary.Length > 0 Then
                For Each row As DataRow In adrPrimary
                    If row("COLUMN_NAME").ToString = fld.Name Then
                        fld.ISPrimaryKey = True
                        PrimaryCount += 1
                        fld.ISNullable = False
                        Exit For
                    End If
                Next
            End If

            fld.ParentTableName = TableName
            Fields.Add(fld)
        Next

        Finally
            cn.Close()
        End Try
    End Sub

End Module
