Imports FirebirdSql.Data.FirebirdClient

Module Module_FireBird

    ' The file is opened by Firebird's embedded engine, with no server: its client library is
    ' fbembed on Windows, Debian's libfbclient.so.2 under Mono. Without pooling each Close detaches;
    ' pooled connections left for the process's exit keep it from ending under Mono.
    Private ReadOnly FDBConnection As String = "ServerType = 1; User = SYSDBA; Pooling = false; ClientLibrary = " & If(OnMono, "libfbclient.so.2", "fbembed") & "; Database = "

#Region " Information Schema "

    ''' <summary>
    ''' Get list of tables in FireBird database file.
    ''' </summary>
    ''' <param name="FDBFilename">Firebird filename.</param>
    ''' <returns>Names of tables successfully extracted.</returns>
    Public Function GetTables4FDB(ByVal FDBFilename As String) As List(Of String)
        Dim tbls As List(Of String) = New List(Of String)

        Dim fbcon As FbConnection = New FbConnection(FDBConnection & FDBFilename)

        ' Any failure, including opening the file, leaves the list with whatever was added so far.
        Try

            fbcon.Open()
            Dim dtSchema As DataTable = fbcon.GetSchema("Tables")
            Dim foundRows() As DataRow = dtSchema.Select("TABLE_TYPE = 'TABLE'")

            If foundRows.Length > 0 Then
                For Each drow As DataRow In foundRows
                    tbls.Add(CType(drow("TABLE_NAME"), String))
                Next
            End If


        Catch ex As Exception

        Finally
            fbcon.Close()
        End Try

        Return tbls

    End Function
    ''' <summary>
    ''' Get list of table names in database file.
    ''' </summary>
    ''' <param name="FDBFileName">Firebird filename.</param>
    ''' <returns>Table names as list.</returns>
    Public Function GetFDBTableNames(ByVal FDBFileName As String) As List(Of String)
        Dim fbcon As FbConnection = New FbConnection(FDBConnection & FDBFileName)
        Dim tbls As DataTable

        Try

            fbcon.Open()
            tbls = fbcon.GetSchema("Tables")

            fbcon.Close()

            Dim tbllist As New List(Of String)

            For i As Integer = 0 To tbls.Rows.Count - 1
                If tbls.Rows(i)("TABLE_TYPE").ToString = "TABLE" Then
                    tbllist.Add(CStr(tbls.Rows(i)("TABLE_NAME")))
                End If
            Next

            Return tbllist

        Catch ex As Exception
            ' Callers get Nothing on failure here, while GetTables4FDB returns an empty or partial
            ' list instead.
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Get list of fields as WelriTec SQLite.Field formart .
    ''' </summary>
    ''' <param name="FDBFileName">Firebird filename.</param>
    ''' <param name="TableName">Selected table name.</param>
    ''' <returns>Fields of selected table.</returns>
    Public Function GetFDBFieldsToSQLiteFiled(ByVal FDBFileName As String, ByVal TableName As String) As List(Of SQLite.Field)

        Dim FDBFiels As New List(Of SQLite.Field)
        Dim fbcon As FbConnection = New FbConnection(FDBConnection & FDBFileName)

        Try

            fbcon.Open()
            Dim tblDTColumns As DataTable = fbcon.GetSchema("Columns") 'Columns
            Dim tblDTpk As DataTable = fbcon.GetSchema("PrimaryKeys") 'Primary key
            Dim tblDTuk As DataTable = fbcon.GetSchema("UniqueKeys") 'Unique key
            ' The three schema tables stay in memory, so all filtering below runs without an open
            ' connection.
            fbcon.Close()

            ' Doubled single quotes keep a table name containing a quote inside one string literal
            ' in the Select filters below.
            Dim FilterName As String = Replace(TableName, "'", "''")

            'Column fields
            Dim drColumnParam() As DataRow = tblDTColumns.Select("TABLE_NAME = '" & FilterName & "'")
            'Primary key fields
            Dim drPK() As DataRow = tblDTpk.Select("TABLE_NAME = '" & FilterName & "'")
            'Unique key fields
            Dim drUK() As DataRow = tblDTuk.Select("TABLE_NAME = '" & FilterName & "'")

            Dim DataType As String
            Dim df As SQLite.Data.Type

            For Each drColum As DataRow In drColumnParam

                DataType = ChangeDataType(drColum("COLUMN_DATA_TYPE")).ToLower
                df = SQLite.Data.GetDataType(DataType)

                Dim fd As SQLite.Field = New SQLite.Field
                fd.Name = drColum("COLUMN_NAME")
                fd.DataType = df
                fd.ISNullable = drColum("IS_NULLABLE")


                'Unique keys
                For Each drRowUK As DataRow In drUK

                    If drRowUK("TABLE_NAME") = TableName AndAlso drRowUK("COLUMN_NAME") = fd.Name Then
                        fd.Unique = True
                        Exit For
                    End If
                Next


                'Primary key
                fd.ISPrimaryKey = False

                For Each drPrimaryKey As DataRow In drPK
                    If drPrimaryKey("TABLE_NAME") = TableName AndAlso drPrimaryKey("COLUMN_NAME") = fd.Name Then
                        fd.ISPrimaryKey = True
                        Exit For
                    End If
                Next

                'Default value
                If drColum("COLUMN_DEFAULT") Is DBNull.Value Then
                    fd.DefaultValue = Nothing
                Else
                    Dim DfValue As String = drColum("COLUMN_DEFAULT").ToString
                    ' A quoted value drops the first nine characters and the last one, so a
                    ' 20-character value keeps characters 9 to 18. An unquoted value keeps
                    ' everything after the leading keyword and space.
                    If DfValue.Length >= 10 AndAlso DfValue.EndsWith("'") Then
                        fd.DefaultValue = DfValue.Substring(9, DfValue.Length - 10)
                    Else
                        fd.DefaultValue = DfValue.Substring(8)
                    End If
                End If

                'Comment
                If drColum("DESCRIPTION") Is DBNull.Value Then
                    fd.Comment = ""
                Else
                    fd.Comment = CStr(drColum("DESCRIPTION"))
                End If

                'CharacterMaxLen
                If drColum("CHARACTER_OCTET_LENGTH") Is DBNull.Value Then
                    fd.CharacterMaxLen = 0
                Else
                    ' The length is only copied for TEXT columns; other types keep the Field's own
                    ' default length.
                    If fd.DataType = WelriTec.SQLite.Data.Type.TEXT Then
                        fd.CharacterMaxLen = drColum("CHARACTER_OCTET_LENGTH")
                    End If
                End If

                ' Zero-based position among the returned fields, following the order of the schema
                ' rows.
                fd.Index = FDBFiels.Count

                FDBFiels.Add(fd)
            Next

        Catch ex As Exception
            Throw
        End Try

        Return FDBFiels

    End Function
    ''' <summary>
    ''' Sqlite datatype convert.
    ''' </summary>
    ''' <param name="FDBdatatype">Firebird datatype.</param>
    ''' <returns>Sqlite datatype.</returns>
    Private Function ChangeDataType(ByVal FDBdatatype As String) As String

        ' Only these exact spellings are mapped; any other type name falls through to text.
        Select Case FDBdatatype

            Case "date"
                Return "datetime"
            Case "decimal"
                Return "integer"
            Case "double precision"
                Return "real"
            Case "integer"
                Return "integer"
            Case "float"
                Return "real"
            Case "numeric"
                Return "integer"
            Case "smallint"
                Return "integer"
            Case "time"
                Return "text"
            Case "timestamp"
                Return "datetime"
            Case "blob"
                Return "blob"
            Case "blob sub_type 1"
                Return "blob"
            Case Else
                Return "text"
        End Select


    End Function

#End Region

#Region " OPEN "
    ''' <summary>
    ''' Open Firebird table as dataset.
    ''' </summary>
    ''' <param name="FDBFileName">Firebird filename.</param>
    ''' <param name="Table">Selected table.</param>
    ''' <returns>Dataset.</returns>
    Public Function OpenFDB(ByVal FDBFileName As String, ByVal Table As String) As DataSet

        Dim fbcon As FbConnection = New FbConnection(FDBConnection & FDBFileName)

        Dim sqlcommand As String = "SELECT * FROM """ & Replace(Table, """", """""") & """"

        Dim fbData_adapt As FbDataAdapter = New FbDataAdapter(sqlcommand, fbcon)

        Dim TableDS As DataSet = New DataSet(Table)

        Try

            ' Fill opens the closed connection itself and closes it again when done.
            fbData_adapt.Fill(TableDS, Table)

        Catch ex As Exception
            MsgBox(ex.Message)
            ' After the message is shown, callers receive Nothing rather than an empty data set.
            TableDS = Nothing
        End Try

        Return TableDS

    End Function

#End Region

End Module
