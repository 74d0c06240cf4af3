Imports WelriTec.SQLite
Imports MySql.Data.MySqlClient

Module Module_MySQL

    Public Function GetDataSet4MySQL(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String, ByVal TableName As String) As DataSet
        Dim ret As New DataSet
        Dim cn As New MySqlConnection
        Dim connectionstring As String = "Server={0};User ID={1};Password={2};Initial Catalog={3};Convert Zero Datetime=true"
        connectionstring = String.Format(connectionstring, Host, User, Password, DataBaseName)
        cn = New MySqlConnection(connectionstring)
        cn.Open()
        Try
            ' The table name is wrapped in backticks, and any backtick inside it is doubled.
            Dim da As New MySqlDataAdapter("select * from `" & Replace(TableName, "`", "``") & "`;", cn)
            da.Fill(ret)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ' The caller gets Nothing when the query fails, but a failure inside Open throws
            ' before the Try is reached.
            ret = Nothing
            cn.Close()
            Exit Function
        End Try
        cn.Close()
        Return ret
    End Function
    ''' <summary>
    ''' Builds a fresh Fields list for TableName, one entry per column. The key, nullability and
    ''' default rules mirror the SQL Server version, with MySQL schema columns.
    ''' </summary>
    Public Sub SetMySQLSchema(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String, ByVal TableName As String, ByRef Fields As List(Of Field))
        Dim cn As New MySqlConnection
        Dim connectionstring As String = "Server={0};User ID={1};Password={2};Initial Catalog={3};Convert Zero Datetime=true"
        connectionstring = String.Format(connectionstring, Host, User, Password, DataBaseName)
        cn = New MySqlConnection(connectionstring)
        cn.Open()
        Try
        Dim columnschema As DataRow() = cn.GetSchema("Columns").Select("TABLE_NAME = '" & Replace(TableName, "'", "''") & "'")
        Dim datatypes As DataTable
        datatypes = cn.GetSchema("DataTypes")
        Dim indexes As DataRow()
        ' Primary-key columns are the index columns whose index is named PRIMARY, the fixed name
        ' MySQL gives a primary key.
        indexes = cn.GetSchema("IndexColumns").Select("TABLE_NAME = '" & Replace(TableName, "'", "''") & "' AND INDEX_NAME = 'PRIMARY'")
        Fields = New List(Of Field)
        Dim i As Integer = -1
        Dim PrimCount As Integer = 0
        For Each row As DataRow In columnschema

            Dim f As New Field

            i = i + 1
            ' The type name is upper-cased before the lookup, so the Columns value matches the
            ' TypeName spelling in the DataTypes schema.
            Dim ColumnDataType As String = row("DATA_TYPE").ToString.ToUpper
            Dim dt As DataRow() = datatypes.Select("TypeName = '" & ColumnDataType & "'")
            If dt.Length > 0 Then
                ' Auto-increment comes from the column's EXTRA text and not from what the type
                ' allows.
                f.AutoIncrement = row("EXTRA").ToString.ToLower.Contains("auto_increment")
                If InStr(dt(0)("DataType").ToString, "Int") Then
                    f.DataType = SQLite.Data.Type.INTEGER
                ElseIf InStr(dt(0)("DataType").ToString, "Date") Then
                    f.DataType = SQLite.Data.Type.DATETIME
                Else
                    Select Case dt(0)("DataType").ToString
                        Case "System.Decimal" : f.DataType = SQLite.Data.Type.INTEGER
                        Case "System.Byte" : f.DataType = SQLite.Data.Type.INTEGER
                        Case "System.Byte[]" : f.DataType = SQLite.Data.Type.BLOB
                        Case "System.Double" : f.DataType = SQLite.Data.Type.REAL
                        Case "System.Single" : f.DataType = SQLite.Data.Type.REAL
                        Case "System.SByte" : f.DataType = SQLite.Data.Type.INTEGER
                        Case Else : f.DataType = SQLite.Data.Type.TEXT
                    End Select
                End If
            Else
                f.AutoIncrement = False
                f.DataType = SQLite.Data.Type.TEXT
            End If
            If row("CHARACTER_MAXIMUM_LENGTH") IsNot DBNull.Value Then
                ' Unlike the SQL Server path, the length is copied for every data type that
                ' reports one.
                f.CharacterMaxLen = row("CHARACTER_MAXIMUM_LENGTH")
            Else
                f.CharacterMaxLen = 0
            End If
            If row("COLUMN_COMMENT") IsNot DBNull.Value Then
                f.Comment = row("COLUMN_COMMENT")
            Else
                f.Comment = ""
            End If
            ' MariaDB reports a column with no default as the text NULL.
            If row("COLUMN_DEFAULT") IsNot DBNull.Value AndAlso Not row("COLUMN_DEFAULT") = "" AndAlso Not row("COLUMN_DEFAULT") = "NULL" Then
                f.DefaultValue = row("COLUMN_DEFAULT")
                If f.DataType = SQLite.Data.Type.DATETIME Then
                    If f.DefaultValue = "" Then
                        f.DefaultValue = Nothing
                    End If
                    ' The default is tested as it is, with no trimming. A default of
                    ' CURRENT_TIMESTAMP is not a date, so the column becomes TEXT.
                    If Not IsDate(f.DefaultValue) Then
                        f.DataType = SQLite.Data.Type.TEXT
                    End If
                ElseIf f.DataType = SQLite.Data.Type.BLOB Then
                    If Not f.DefaultValue Is Nothing Then
                        f.DefaultValue = Nothing
                    End If
                End If
            Else
                f.DefaultValue = Nothing
            End If
            f.HasIndex = False
            f.Index = i
            ' Only the exact text YES makes a column nullable. Every other value counts as NOT
            ' NULL.
            If row("IS_NULLABLE") = "YES" Then
                f.ISNullable = True
            Else
                f.ISNullable = False
            End If
            f.Name = row("COLUMN_NAME")
            f.ISPrimaryKey = False
            f.Unique = False
            If indexes.Length > 0 Then
                For Each irow As DataRow In indexes
                    If irow.Item("COLUMN_NAME").ToString = f.Name Then
                        f.ISPrimaryKey = True
                        PrimCount = PrimCount + 1
                        f.ISNullable = False
                        Exit For
                    End If
                Next
            End If
            f.ParentTableName = TableName
            Fields.Add(f)
        Next

        Finally
            cn.Close()
        End Try

    End Sub
    Public Function GetTables4MySQL(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String) As List(Of String)
        Dim ret As New List(Of String)
        Dim cn As New MySqlConnection
        Dim connectionstring As String = "Server={0};User ID={1};Password={2};Initial Catalog={3};Convert Zero Datetime=true"
        connectionstring = String.Format(connectionstring, Host, User, Password, DataBaseName)
        cn = New MySqlConnection(connectionstring)
        Try
            cn.Open()

            ' The second restriction value limits the list to tables in DataBaseName.
            Dim Tables As DataTable = cn.GetSchema("TABLES", New String() {Nothing, DataBaseName})

            For Each row As DataRow In Tables.Rows
                ret.Add(row("TABLE_NAME"))
            Next
        Catch ex As Exception
            ' Errors are only shown here. The function still returns its list, which may be empty
            ' or partly filled, and never Nothing.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            cn.Close()
        End Try
        Return ret
    End Function


End Module
