' Reads Oracle table names, rows and column layouts through System.Data.OracleClient, and turns
' column metadata into SQLite.Field lists. Each public routine builds its own connection string
' from data source, user and password, then opens and closes its own connection. GetTables4Ora
' lists the user's tables and GetDataSet4Ora loads one table's rows. SetOraSchema describes the
' table's columns, and it calls GetPrimaryKeys on its already open connection first so that key
' columns can be marked as each field is built.
Imports System.Data.OracleClient

Module Module_Oracle
    ''' <summary>
    ''' Returns every row of TableName in a new DataSet. If the query fails, it shows the error text
    ''' in a message box and returns Nothing. A failure to open the connection reaches the caller,
    ''' because Open runs before the Try.
    ''' </summary>
    Function GetDataSet4Ora(User As String, Password As String, DataBaseName As String, TableName As String) As DataSet
        '*----------------From Oracle得到数据集---------------*

        Dim ds As New DataSet
        Dim cn As New OracleConnection
        Dim strCon As String
        strCon = String.Format("Data Source={0};User ID={1};Password={2};", DataBaseName, User, Password)
        cn = New OracleConnection(strCon)
        cn.Open()
        Try
            ' The name is wrapped in double quotes, with any embedded quote doubled, so A"B
            ' becomes "A""B". Quoted Oracle identifiers are case-sensitive, so TableName must
            ' match the stored case.
            Dim da = New OracleDataAdapter("SELECT * FROM """ & Replace(TableName, """", """""") & """", cn)
            da.Fill(ds)
        Catch ex As Exception
            cn.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ds = Nothing
            Exit Function
        End Try
        cn.Close()
        Return ds
    End Function

    ''' <summary>
    ''' Finds TableName's primary key columns by joining two schema collections on INDEX_NAME.
    ''' PrimaryKeys gives the key's index for the owner and table, and IndexColumns lists the
    ''' columns of that index. An empty list means no key was found.
    ''' </summary>
    Private Function GetPrimaryKeys(ByRef cn As OracleConnection, User As String, tn As String) As List(Of String)
        Dim rowPK, rowIndex As DataRow
        Dim booNext As Boolean

        Dim lstPK As New List(Of String)
        Dim dtPK = cn.GetSchema("PrimaryKeys")
        Dim adrPK = dtPK.Select("OWNER='" & User & "' AND TABLE_NAME='" & tn & "'")
        Dim dtIndex = cn.GetSchema("IndexColumns")
        Dim adrIndex = dtIndex.Select("TABLE_OWNER='" & User & "' AND TABLE_NAME='" & tn & "'")
        For Each rowPK In adrPK
            booNext = False
            For Each rowIndex In adrIndex
                ' A composite key yields one entry per column, in IndexColumns order.
                If rowPK("INDEX_NAME") = rowIndex("INDEX_NAME") Then lstPK.Add(rowIndex("COLUMN_NAME"))
            Next
            If booNext Then Exit For
        Next
        '得到主键返回
        Return lstPK
    End Function

    ''' <summary>
    ''' Rebuilds Fields with one SQLite.Field per column of User's TableName, in Columns schema
    ''' order. Each field gets its SQLite type, length, default, nullability and primary key flag.
    ''' </summary>
    Sub SetOraSchema(User As String, Password As String, DataBaseName As String, TableName As String,
                   ByRef Fields As List(Of SQLite.Field))
        '针对Oracle
        Dim cn As New OracleConnection
        Dim strCon As String
        strCon = String.Format("Data Source={0};User ID={1};Password={2};", DataBaseName, User, Password)
        cn = New OracleConnection(strCon)
        cn.Open()

        Dim dtColumns As DataTable = cn.GetSchema("Columns")
        Dim adrCols = dtColumns.Select("OWNER='" & User & "' AND TABLE_NAME = '" & TableName & "'")
        Dim dtTypes As DataTable = cn.GetSchema("DataTypes")
        Dim rowCol As DataRow
        Dim fld As SQLite.Field
        Dim strT As String
        Dim adr() As DataRow

        Dim lstPK As List(Of String)

        '先交每个主键,方便头创建字段时
        lstPK = GetPrimaryKeys(cn, User, TableName)

        Fields = New List(Of SQLite.Field)
        Dim FieldIndex As Integer = -1
        Dim PrimaryCount As Integer = 0
        For Each rowCol In adrCols
            fld = New SQLite.Field

            FieldIndex += 1

            strT = rowCol("DATATYPE").ToString.ToUpper
            ' The Oracle type name is looked up in DataTypes, and the mapped .NET type decides the
            ' SQLite type. InStr returns a position, so "System.Int32" gives 8, which counts as
            ' true and means INTEGER. A type containing "Date" means DATETIME. Unknown type names
            ' become TEXT without autoincrement.
            adr = dtTypes.Select("TypeName = '" & strT & "'")
            If adr.Length > 0 Then
                fld.AutoIncrement = adr(0)("IsAutoincrementable")
                If InStr(adr(0)("DataType").ToString, "Int") Then
                    fld.DataType = SQLite.Data.Type.INTEGER
                ElseIf InStr(adr(0)("DataType").ToString, "Date") Then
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

            ' A null LENGTH is stored as 0.
            If rowCol("LENGTH") Is DBNull.Value = False Then
                fld.CharacterMaxLen = rowCol("LENGTH")
            Else
                fld.CharacterMaxLen = 0
            End If
            fld.Comment = ""

            ' The existence of the COLUMN_DEFAULT column is checked first because the schema table
            ' may lack it. A DATETIME default that IsDate cannot parse turns the field into TEXT,
            ' and BLOB fields keep no default.
            If (rowCol.Table.Columns("COLUMN_DEFAULT") Is Nothing) = False _
            AndAlso (rowCol("COLUMN_DEFAULT") Is DBNull.Value) = False AndAlso Not rowCol("COLUMN_DEFAULT") = "" Then
                fld.DefaultValue = rowCol("COLUMN_DEFAULT")
                If fld.DataType = SQLite.Data.Type.DATETIME Then
                    If fld.DefaultValue = "" Then fld.DefaultValue = Nothing
                    If IsDate(fld.DefaultValue) = False Then fld.DataType = SQLite.Data.Type.TEXT
                ElseIf fld.DataType = SQLite.Data.Type.BLOB Then
                    If Not fld.DefaultValue Is Nothing Then fld.DefaultValue = Nothing
                End If
            Else
                fld.DefaultValue = Nothing
            End If
            fld.HasIndex = False
            fld.Index = FieldIndex
            ' Only the text Y makes a column nullable.
            If rowCol("NULLABLE") = "Y" Then
                fld.ISNullable = True
            Else
                fld.ISNullable = False
            End If
            fld.Name = rowCol("COLUMN_NAME")
            fld.ISPrimaryKey = False
            fld.Unique = False
            ' Key columns are forced non-nullable whatever the schema says.
            If lstPK.Contains(fld.Name) Then
                fld.ISPrimaryKey = True
                PrimaryCount += 1
                fld.ISNullable = False
            End If

            fld.ParentTableName = TableName
            If Fields.Contains(fld) = False Then Fields.Add(fld)
        Next

        cn.Close()
    End Sub

    ''' <summary>
    ''' Returns the names of tables owned by User. On an error it shows the text in a message box
    ''' and returns whatever names were gathered, and Finally closes the connection in both cases.
    ''' </summary>
    Function GetTables4Ora(User As String, Password As String, DataBaseName As String) As List(Of String)
        Dim rT As New List(Of String)

        Dim cn As New OracleConnection
        Dim strCon As String
        strCon = String.Format("Data Source={0};User ID={1};Password={2};", DataBaseName, User, Password)
        cn = New OracleConnection(strCon)

        Try
            cn.Open()
            Dim dtTables As DataTable = cn.GetSchema("TABLES")
            Dim row As DataRow
            For Each row In dtTables.Select("OWNER='" & User & "'")
                rT.Add(row("TABLE_NAME"))

            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            cn.Close()
        End Try
        Return rT
    End Function

End Module
