' Reads table data and column schema out of SQL Server database files attached through
' AttachDbFilename, and turns that schema into Field objects typed for SQLite. GetConnectionString
' builds the connection text that the host/user overloads pass on to the matching
' connection-string overloads' logic. Each function opens its own SqlConnection and closes it
' before it returns, so no connection state is shared between calls. Failures while reading show a
' message box and return Nothing, so callers must check for Nothing. SetMDFSchema instead lets
' exceptions propagate, closing the connection in its Finally block.
Imports System.Data.SqlClient
Imports WelriTec.SQLite

Module Module_MDF

#Region "Open"
    Public Function GetConnectionString(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String) As String
        Dim ret As String
        ' If either the user or the password is empty, Windows authentication is used. For
        ' example, User "sa" with Password "" still gives integrated security=true, and the user
        ' name is dropped.
        If User = "" Or Password = "" Then
            ret = String.Format("Data Source = {0};AttachDbFilename= {1};integrated security=true;", Host, DataBaseName)

        Else

            Dim connectionstring As String = "Data Source = {0};AttachDbFilename= {1};integrated security=false;UID={2};PWD={3};"
            ret = String.Format(connectionstring, Host, DataBaseName, User, Password)
        End If
        Return ret
    End Function
    Public Function GetDataSet4mdf(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String, ByVal TableName As String) As DataSet
        Dim ret As New DataSet
        Dim cn As SqlConnection
        Dim connectionstring As String = GetConnectionString(Host, User, Password, DataBaseName)
        cn = New SqlConnection(connectionstring)
        ' Open sits outside the Try, so a failure to connect throws to the caller rather than
        ' showing a message box.
        cn.Open()
        Try
            ' The table name goes inside square brackets, with any ] doubled, so a name such as
            ' a]b becomes [a]]b]. Fill puts the rows into a table inside the DataSet that bears
            ' the adapter's default name.
            Dim da As New SqlDataAdapter("select * from [" & Replace(TableName, "]", "]]") & "];", cn)
            da.Fill(ret)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ' Callers get Nothing, not an empty DataSet, when the query fails.
            ret = Nothing
            cn.Close()
            Exit Function
        End Try
        cn.Close()
        Return ret
    End Function
    ''' <summary>
    ''' This overload works the same way as the one above but takes a ready-made connection string.
    ''' </summary>
    Public Function GetDataSet4mdf(ByVal ConnectionString As String, ByVal TableName As String) As DataSet
        Dim ret As New DataSet
        Dim cn As SqlConnection
        cn = New SqlConnection(ConnectionString)
        cn.Open()
        Try
            Dim da As New SqlDataAdapter("select * from [" & Replace(TableName, "]", "]]") & "];", cn)
            da.Fill(ret)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ret = Nothing
            cn.Close()
            Exit Function
        End Try
        cn.Close()
        Return ret
    End Function

    Public Function GetTables4mdf(ByVal Host As String, ByVal User As String, ByVal Password As String, ByVal DataBaseName As String) As List(Of String)
        Dim ret As New List(Of String)
        Dim cn As SqlConnection
        Dim connectionstring As String = GetConnectionString(Host, User, Password, DataBaseName)
        cn = New SqlConnection(connectionstring)
        Try
            cn.Open()
            ' The Tables schema also lists views; filtering on BASE TABLE keeps only real tables.
            Dim tables() As DataRow = cn.GetSchema("Tables").Select("TABLE_TYPE = 'BASE TABLE'")
            For Each row As DataRow In tables
                ret.Add(row.Item("TABLE_NAME"))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ret = Nothing
            cn.Close()
            Exit Function

        End Try
        cn.Close()
        Return ret
    End Function
    Public Function GetTables4mdf(ByVal ConnectionString As String) As List(Of String)
        Dim ret As New List(Of String)
        Dim cn As SqlConnection
        cn = New SqlConnection(ConnectionString)
        Try
            cn.Open()
            Dim tables() As DataRow = cn.GetSchema("Tables").Select("TABLE_TYPE = 'BASE TABLE'")
            For Each row As DataRow In tables
                ret.Add(row.Item("TABLE_NAME"))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ret = Nothing
            cn.Close()
            Exit Function

        End Try
        cn.Close()
        Return ret
    End Function

    ''' <summary>
    ''' Replaces Fields with a new list that holds one Field per column of TableName, in the order
    ''' the Columns schema returns them.
    ''' </summary>
    Sub SetMDFSchema(ByVal ConnectionString As String, ByVal TableName As String, ByRef Fields As List(Of Field))
        Dim cn As SqlConnection
        cn = New SqlConnection(ConnectionString)
        cn.Open()
        Try

        ' In a DataTable.Select filter, single quotes in the table name are doubled so they stay
        ' inside the quoted literal.
        Dim columnschema As DataRow() = cn.GetSchema("Columns").Select("TABLE_NAME = '" & Replace(TableName, "'", "''") & "'")
        Dim datatypes As DataTable = cn.GetSchema("DataTypes")
        ' Key columns are found only by constraint names that start with PK_, so a primary key
        ' named any other way is not detected.
        Dim indexes() As DataRow = cn.GetSchema("IndexColumns").Select("TABLE_NAME = '" & Replace(TableName, "'", "''") & "' AND CONSTRAINT_NAME LIKE 'PK_%'")

        Fields = New List(Of Field)
        Dim i As Integer = -1
        Dim PrimCount As Integer = 0
        For Each row As DataRow In columnschema

            Dim f As New Field

            i = i + 1
            Dim ColumnDataType As String = row("DATA_TYPE").ToString
            ' The SQL type name is looked up in the DataTypes schema to get its .NET type name,
            ' which then picks the SQLite type. A type name that is not listed falls to the Else
            ' branch and becomes TEXT with no auto-increment.
            Dim dt As DataRow() = datatypes.Select("TypeName = '" & ColumnDataType & "'")
            If dt.Length > 0 Then
                f.AutoIncrement = dt(0)("IsAutoincrementable")
                ' Any .NET type name that contains Int, such as System.Int32 or System.Int64, maps
                ' to INTEGER. A name that contains Time, such as System.DateTime, maps to
                ' DATETIME.
                If InStr(dt(0)("DataType").ToString, "Int") Then
                    f.DataType = SQLite.Data.Type.INTEGER
                ElseIf InStr(dt(0)("DataType").ToString, "Time") Then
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
            ' A length is kept only for TEXT columns. A non-TEXT column that has a length keeps
            ' whatever CharacterMaxLen the new Field already had.
            If row("CHARACTER_MAXIMUM_LENGTH") IsNot DBNull.Value Then
                If f.DataType = SQLite.Data.Type.TEXT Then
                    f.CharacterMaxLen = row("CHARACTER_MAXIMUM_LENGTH")
                End If

            Else
                f.CharacterMaxLen = 0
            End If
            If row("COLUMN_DEFAULT") IsNot DBNull.Value AndAlso Not row("COLUMN_DEFAULT") = "" Then
                f.DefaultValue = row("COLUMN_DEFAULT")
                If f.DataType = SQLite.Data.Type.DATETIME Then
                    If f.DefaultValue = "" Then
                        f.DefaultValue = Nothing
                    End If
                    ' SQL Server wraps defaults in brackets and quotes. The default (getdate())
                    ' trims down to getdate, which is not a date, so the column drops back to
                    ' TEXT.
                    If f.DefaultValue Is Nothing OrElse Not IsDate(f.DefaultValue.Trim("("c, ")"c, "'"c)) Then
                        f.DataType = SQLite.Data.Type.TEXT
                    End If
                ElseIf f.DataType = SQLite.Data.Type.BLOB Then
                    If Not f.DefaultValue Is Nothing Then
                        f.DefaultValue = Nothing
                    End If
                End If
                ' A quoted text default loses its wrapper. For example, ('abc') has length 7, and
                ' Substring(2, 3) gives abc. Defaults such as ((0)) are left as they are.
                If f.DefaultValue IsNot Nothing AndAlso f.DefaultValue.StartsWith("('") AndAlso f.DefaultValue.EndsWith("')") Then
                    f.DefaultValue = f.DefaultValue.Substring(2, f.DefaultValue.Length - 4)
                End If
            Else
                f.DefaultValue = Nothing
            End If
            f.HasIndex = False
            f.Index = i
            If row("IS_NULLABLE") = "NO" Then
                f.ISNullable = False
            Else
                f.ISNullable = True
            End If
            f.Name = row("COLUMN_NAME")
            f.ISPrimaryKey = False
            f.Unique = False
            If indexes.Length > 0 Then
                For Each irow As DataRow In indexes
                    If irow.Item("COLUMN_NAME").ToString = f.Name Then
                        f.ISPrimaryKey = True
                        PrimCount = PrimCount + 1
                        f.Unique = True
                        f.ISNullable = False
                        Exit For
                    End If
                Next
            End If
            f.ParentTableName = TableName
            Fields.Add(f)
        Next
        ' When two or more columns belong to the key, it is a composite key. Every column then
        ' loses its primary-key and unique flags, though each one stays non-nullable.
        If PrimCount > 1 Then
            For Each fld As Field In Fields
                If fld.ISPrimaryKey Then
                    fld.ISPrimaryKey = False
                    fld.Unique = False
                End If
            Next
        End If
        Finally
            cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Fill opens and closes the connection by itself, so no explicit Open or Close is needed here.
    ''' The DataSet and the filled table both take the table's name.
    ''' </summary>
    Public Function OpenMDF(ByVal ConnectionString As String, ByVal MDFFileName As String, ByVal Table As String, Optional ByRef Password As String = "") As DataSet

        Dim cn As New SqlConnection(ConnectionString)

        Dim SQLstr As String = "SELECT * FROM [" & Replace(Table, "]", "]]") & "]"
        Dim da As New SqlDataAdapter(SQLstr, cn)
        Dim ds As New DataSet(Table)
        Try
            da.Fill(ds, Table)

            Return ds
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try

    End Function

#End Region



End Module
