''' <summary>
''' Reads a SQL Server database through the SQLOLEDB OLE DB provider: it lists the base tables,
''' loads every row of one table into a DataSet, and turns a table's column schema into SQLite.Field
''' descriptions. Each routine builds its own connection string, using Windows integrated security
''' when either User or Password is empty and UID/PWD otherwise. Each opens a connection for that
''' one call and closes it before returning, so no state is shared and the routines can be called in
''' any order.
''' </summary>
Module Module_SQLServer

    ''' <summary>
    ''' Returns Nothing instead of a DataSet when the query fails, after showing the error in a
    ''' message box, so callers must check for it. The table name is wrapped in brackets with each ]
    ''' doubled, so a name such as a]b is sent as [a]]b].
    ''' </summary>
    Public Function GetDataSet4SQLServer(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String, ByVal TableName As String) As DataSet

        Dim ds As New DataSet
        Dim ADO As OleDb.OleDbDataAdapter
        Dim SQLS As String
        If User = "" Or Password = "" Then
            SQLS = String.Format("Provider=SQLOLEDB;Data Source = {0};Initial Catalog = {1};Integrated Security = SSPI;", Host, DataBaseName)
        Else
            SQLS = String.Format("Provider=SQLOLEDB;Data Source = {0};Initial Catalog = {1};UID={2};PWD={3};", Host, DataBaseName, User, Password)
        End If

        Dim Cn4SQL As New OleDb.OleDbConnection(SQLS)
        Cn4SQL.Open()

        Try
            ADO = New OleDb.OleDbDataAdapter("select * from [" & TableName.Replace("]", "]]") & "];", Cn4SQL)
            ADO.Fill(ds)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            ds = Nothing

        End Try

        Cn4SQL.Close()

        Return ds

    End Function

    Public Sub SetSQLServerSchema(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String, ByVal TableName As String, ByRef Fields As List(Of SQLite.Field))

        Dim SQLS As String
        If User = "" Or Password = "" Then
            SQLS = String.Format("Provider=SQLOLEDB;Data Source = {0};Initial Catalog = {1};Integrated Security = SSPI;", Host, DataBaseName)
        Else
            SQLS = String.Format("Provider=SQLOLEDB;Data Source = {0};Initial Catalog = {1};UID={2};PWD={3};", Host, DataBaseName, User, Password)
        End If

        Dim Cn4SQL As New OleDb.OleDbConnection(SQLS)
        Cn4SQL.Open()
        Try

        ' Column, data type and index metadata come from the provider's GetSchema collections and
        ' are filtered in memory by DataTable.Select. Single quotes in the table name are doubled
        ' to keep the filter expression valid.
        Dim rowTables() As DataRow = CType(Cn4SQL.GetSchema("Columns"), DataTable).Select("TABLE_NAME = '" & TableName.Replace("'", "''") & "'")

        Dim rowTypes As DataTable = Cn4SQL.GetSchema("DataTypes")

        Dim rowPKs() As DataRow = CType(Cn4SQL.GetSchema("Indexes"), DataTable).Select("TABLE_NAME = '" & TableName.Replace("'", "''") & "' AND PRIMARY_KEY = 'True'")

        ' Fields is replaced, not appended to: the caller's reference ends up on a new list with
        ' one entry per column, in the order the Columns schema rows are returned.
        Fields = New List(Of SQLite.Field)
        ' Starts at -1 and is incremented before use, so the first column gets Index 0.
        Dim Index As Int32 = -1

        ' Counts the columns flagged as primary key, so a composite key can be detected after the
        ' loop.
        Dim pkam As Int32 = 0

        For Each row In rowTables
            Dim textf As New SQLite.Field

            Index += 1

            Dim mNameProviderDbType As String = row("DATA_TYPE").ToString

            ' The column's DATA_TYPE code is matched against ProviderDbType in the DataTypes
            ' collection to find the .NET type name used for mapping. With no match the column
            ' falls back to TEXT without autoincrement.
            Dim row2() As DataRow = rowTypes.Select("ProviderDbType = '" & mNameProviderDbType & "'")
            If row2.Length > 0 Then

                textf.AutoIncrement = CBool(row2(0)("IsAutoincrementable"))

                ' The substring tests run first, so System.Int16, Int32, Int64 and their unsigned
                ' forms map to INTEGER, and System.DateTime, DateTimeOffset and TimeSpan map to
                ' DATETIME before the Select Case is reached.
                If InStr(row2(0)("DataType").ToString, "Int") Then
                    textf.DataType = SQLite.Data.Type.INTEGER
                ElseIf InStr(row2(0)("DataType").ToString, "Time") Then
                    textf.DataType = SQLite.Data.Type.DATETIME
                Else
                    Select Case row2(0)("DataType").ToString
                        Case "System.Decimal"
                            ' Decimal maps to INTEGER alongside the byte types; only Double and
                            ' Single give REAL.
                            textf.DataType = SQLite.Data.Type.INTEGER
                        Case "System.Byte"
                            textf.DataType = SQLite.Data.Type.INTEGER
                        Case "System.Byte[]"
                            textf.DataType = SQLite.Data.Type.BLOB
                        Case "System.Double"
                            textf.DataType = SQLite.Data.Type.REAL
                        Case "System.Single"
                            textf.DataType = SQLite.Data.Type.REAL
                        Case "System.SByte"
                            textf.DataType = SQLite.Data.Type.INTEGER
                        Case Else
                            textf.DataType = SQLite.Data.Type.TEXT
                    End Select

                End If

            Else
                textf.AutoIncrement = False
                textf.DataType = SQLite.Data.Type.TEXT

            End If


            If Not row("CHARACTER_MAXIMUM_LENGTH") Is DBNull.Value Then
                textf.CharacterMaxLen = CLng(row("CHARACTER_MAXIMUM_LENGTH"))
            Else
                textf.CharacterMaxLen = 0
            End If

            If row("DESCRIPTION") IsNot DBNull.Value Then
                textf.Comment = CStr(row("DESCRIPTION"))
            Else
                textf.Comment = ""
            End If

            If (row("COLUMN_DEFAULT") IsNot DBNull.Value) AndAlso Not (row("COLUMN_DEFAULT") = "") Then
                textf.DefaultValue = CStr(row("COLUMN_DEFAULT"))

                If textf.DataType = SQLite.Data.Type.DATETIME Then
                    If textf.DefaultValue = "" Then textf.DefaultValue = Nothing
                    ' A DATETIME column keeps its type only when its default, once outer
                    ' parentheses and quotes are stripped, is accepted by IsDate. A function
                    ' default such as (getdate()) trims to getdate, fails IsDate, and the column
                    ' becomes TEXT.
                    If textf.DefaultValue Is Nothing OrElse Not IsDate(textf.DefaultValue.Trim("("c, ")"c, "'"c)) Then textf.DataType = SQLite.Data.Type.TEXT

                ElseIf textf.DataType = SQLite.Data.Type.BLOB Then
                    If Not textf.DefaultValue Is Nothing Then textf.DefaultValue = Nothing
                End If

                If textf.DefaultValue IsNot Nothing AndAlso (textf.DefaultValue.StartsWith("('") And textf.DefaultValue.EndsWith("')")) Then
                    ' Removes the wrapping SQL Server puts around literal defaults: ('abc') has
                    ' length 7, so Substring(2, 3) yields abc. Defaults of other shapes, such as
                    ' ((0)), are kept as stored.
                    textf.DefaultValue = textf.DefaultValue.Substring(2, textf.DefaultValue.Length - 4)
                End If
            Else
                textf.DefaultValue = Nothing
            End If

            textf.HasIndex = False
            textf.Index = Index
            textf.ISNullable = CBool(row("IS_NULLABLE"))
            textf.Name = CStr(row("COLUMN_NAME"))
            textf.ISPrimaryKey = False
            textf.Unique = False

            ' A column found among the primary-key index rows is flagged as key and unique and is
            ' made not nullable.
            If rowPKs.Length > 0 Then
                For Each rowPK As DataRow In rowPKs

                    If rowPK("COLUMN_NAME").ToString = textf.Name Then
                        textf.ISPrimaryKey = True

                        pkam += 1

                        textf.Unique = True
                        textf.ISNullable = False
                        Exit For
                    End If
                Next
            End If

            textf.ParentTableName = TableName
            Fields.Add(textf)

        Next

        ' With a composite key no single column is unique, so the key and unique flags are cleared
        ' on every key column. Their ISNullable stays False.
        If pkam > 1 Then
            For Each fld As SQLite.Field In Fields
                If fld.ISPrimaryKey Then
                    fld.ISPrimaryKey = False
                    fld.Unique = False
                End If
            Next
        End If

        Finally
            ' Closes the connection even when a schema lookup or conversion throws; the exception
            ' still reaches the caller.
            Cn4SQL.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns base table names only, because views and system tables carry other TABLE_TYPE
    ''' values. On any failure, including the connection not opening, the error is shown and the
    ''' names gathered so far are returned, so the result is never Nothing.
    ''' </summary>
    Public Function GetTables4SQLServer(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String) As List(Of String)

        Dim TableList As New List(Of String)
        Dim SQLS As String
        If User = "" Or Password = "" Then
            SQLS = String.Format("Provider=SQLOLEDB;Data Source = {0};Initial Catalog = {1};Integrated Security = SSPI;", Host, DataBaseName)
        Else
            SQLS = String.Format("Provider=SQLOLEDB;Data Source = {0};Initial Catalog = {1};UID={2};PWD={3};", Host, DataBaseName, User, Password)
        End If

        Dim Cn4SQL As New OleDb.OleDbConnection(SQLS)

        Try
            Cn4SQL.Open()

            Dim rowTables() As DataRow = CType(Cn4SQL.GetSchema("TABLES"), DataTable).Select("TABLE_TYPE = 'TABLE'")

            For Each row In rowTables
                TableList.Add(CStr(row("TABLE_NAME")))
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try

        Cn4SQL.Close()

        Return TableList

    End Function

End Module
