''' <summary>
''' Creates Access database files through ADOX and reads or writes Access databases through OLE DB,
''' choosing the Jet 4.0 provider for ".mdb" paths and the ACE 12.0 provider for ".accdb" paths. The
''' reading functions share one pattern. They build a connection string from the extension and an
''' optional password, then try to open it. On a wrong-password error they keep prompting until the
''' open succeeds or the prompt is left empty, and the ByRef password parameter hands an accepted
''' password back to the caller. The schema readers turn the column and index schema into SQLite
''' field objects or SQLite column-definition text, mapping types through ChangeDataType.
''' Access_RunQuery and Access_Insert open without a password and report execution errors in message
''' boxes.
''' </summary>
Module Module_OperationMDB
	''' <summary>
	''' MDB/ACCDBファイルを新規作成する
	''' </summary>
	''' <param name="FileName">データベース名</param>
	''' <param name="FileType">1:MDB(Jet3), 2:MDB(Jet4), 3:ACCDB(Jet15)</param>
	Public Function CreateAccessFile(ByVal FileName As String, ByVal FileType As Integer) As Boolean
		' The catalog is created late-bound, so Create and ActiveConnection are resolved at run
		' time, and the Finally block releases the COM object whether or not Create succeeded.
		Dim objADOX As Object = CreateObject("ADOX.Catalog")
		Dim strMsg As String = ""
		Try
			' Each case stores its provider message before calling Create, so the Catch shows the
			' text for the provider in use; any exception, not only a missing provider, ends there
			' and returns False. A FileType outside 1 to 3 skips creation, and the result then
			' depends only on whether the file already exists.
			Select Case FileType
				Case 1
					strMsg = "OLEDB Provider Microsoft.Jet.OLEDB.4.0がありません。"
					objADOX.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & FileName & """;Jet OLEDB:Engine Type=4;")
				Case 2
					strMsg = "OLEDB Provider Microsoft.Jet.OLEDB.4.0がありません。"
					objADOX.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & FileName & """;Jet OLEDB:Engine Type=5;")
				Case 3
					strMsg = "OLEDB Provider Microsoft.ACE.OLEDB.12.0がありません。"
					objADOX.create("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & FileName & """;Jet OLEDB:Engine Type=6;")
			End Select
			' Closing the connection that Create left open means the catalog holds no open
			' connection to the new file when it is released.
			If objADOX.ActiveConnection IsNot Nothing Then objADOX.ActiveConnection.Close()
		Catch ex As Exception
			MsgBox(strMsg, MsgBoxStyle.Exclamation)
			Return (False)
		Finally
			If System.Runtime.InteropServices.Marshal.IsComObject(objADOX) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objADOX)
		End Try
		' Success is judged by the file existing on disk afterwards, not by any value from Create.
		If System.IO.File.Exists(FileName) Then
			Return (True)
		Else
			Return (False)
		End If
	End Function


#Region "MDBに関する関数・プロシージャ"

	''' <summary>
	''' MDBを読み込み、DataSetを返す
	''' </summary>
	''' <param name="MDBFileName">MDBであるファイルのフルパス</param>
	''' <param name="Table">テーブル名</param>
	''' <returns>DataSet</returns>
	Public Function OpenMDB(ByVal MDBFileName As String, ByVal Table As String, Optional ByRef Password As String = "") As DataSet
		' An ".mdb" path always gets a Jet password clause, even an empty one, while ".accdb" adds
		' the ACE clause only when a password is given. Any other extension leaves the connection
		' string empty, so Open fails with a message other than the password text and the function
		' returns Nothing.
		Dim olecn As New System.Data.OleDb.OleDbConnection()

		If MDBFileName.ToLower.EndsWith(".mdb") Then
			olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;Jet OLEDB:Database Password=" & Password
		ElseIf MDBFileName.ToLower.EndsWith(".accdb") Then
			If Password = "" Then
				olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;"
			Else
				olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;ACE OLEDB:Database Password=" & Password
			End If
		End If

		'パスワードのチェック
		Try
			' This Open and Close only test the password; the data adapter below opens and closes
			' the connection itself during Fill.
			olecn.Open()
			olecn.Close()
		Catch ex As Exception
			' The retry branch is taken only when the exception message equals this exact text, so
			' the same error reported in other wording falls to the Else and returns Nothing.
			If ex.Message = "パスワードが正しくありません。" Then
				'入力されたパスワードが間違っている
				Do
					' An empty answer, which InputBox also returns on Cancel, ends the loop with
					' Nothing; because Password is ByRef, the last value typed is also left in the
					' caller's variable.
					Password = InputBox("パスワードを入力してください。", "パスワードの入力", "", -1, -1)
					If Password = "" Then
						Return (Nothing)
					End If

					If MDBFileName.ToLower.EndsWith(".mdb") Then
						olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;Jet OLEDB:Database Password=" & Password
					ElseIf MDBFileName.ToLower.EndsWith(".accdb") Then
						If Password = "" Then
							olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;"
						Else
							olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;ACE OLEDB:Database Password=" & Password
						End If
					End If
					Try
						olecn.Open()
						olecn.Close()
						Exit Do
					Catch ex1 As Exception
						' Another wrong password keeps the loop going and prompts again; any other
						' failure is shown and ends the call.
						If ex1.Message <> "パスワードが正しくありません。" Then
							MsgBox(ex1.Message)
							Return (Nothing)
						End If
					End Try
				Loop
			Else
				Return (Nothing)
			End If
		End Try

		Dim adp As System.Data.OleDb.OleDbDataAdapter
		Dim SQLString As String
		' The square brackets allow table names with spaces or reserved words, e.g. My Table
		' becomes SELECT * FROM [My Table].
		SQLString = "SELECT * FROM [" & Table & "]"
		adp = New System.Data.OleDb.OleDbDataAdapter(SQLString, olecn)
		' Both the DataSet and its single filled table carry the table name, so callers can read
		' the result as ds.Tables(0) or ds.Tables(Table).
		Dim ds As New DataSet(Table)
		Try
			adp.Fill(ds, Table)
		Catch ex As Exception
			MsgBox(ex.Message)
			Return (Nothing)
		End Try
		Return (ds)
	End Function

	''' <summary>
	''' MDB/ACCDBファイル内のテーブル名を取得する
	''' </summary>
	''' <param name="MDBFileName">MDB/ACCDBであるファイルのフルパス</param>
	''' <returns>返り値 ファイル内のテーブル名の配列</returns>
	Public Function GetMDBTableNames(ByVal MDBFileName As String, Optional ByRef Password As String = "") As List(Of String)
		' Unlike OpenMDB, the connection stays open after the password check so GetSchema can run
		' on it, and it is closed only after the schema is read.
		Dim olecn As New System.Data.OleDb.OleDbConnection
		Dim SchemaTable As DataTable
		If MDBFileName.ToLower.EndsWith(".mdb") Then
			olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;Jet OLEDB:Database Password=" & Password
		ElseIf MDBFileName.ToLower.EndsWith(".accdb") Then
			If Password = "" Then
				olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;"
			Else
				olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;ACE OLEDB:Database Password=" & Password
			End If
		End If

		'パスワードのチェック
		Try
			olecn.Open()
		Catch ex As Exception
			If ex.Message = "パスワードが正しくありません。" Then
				'入力されたパスワードが間違っている
				Do
					Password = InputBox("パスワードを入力してください。", "パスワードの入力", "", -1, -1)
					If Password = "" Then
						Return (Nothing)
					End If

					If MDBFileName.ToLower.EndsWith(".mdb") Then
						olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;Jet OLEDB:Database Password=" & Password
					ElseIf MDBFileName.ToLower.EndsWith(".accdb") Then
						If Password = "" Then
							olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;"
						Else
							olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;ACE OLEDB:Database Password=" & Password
						End If
					End If
					Try
						olecn.Open()
						Exit Do
					Catch ex1 As Exception
						If ex1.Message <> "パスワードが正しくありません。" Then
							MsgBox(ex1.Message)
							Return (Nothing)
						End If
					End Try
				Loop
			Else
				Return (Nothing)
			End If
		End Try

		SchemaTable = olecn.GetSchema("Tables")
		olecn.Close()

		Dim ar As New List(Of String)
		For i As Integer = 0 To SchemaTable.Rows.Count - 1
			Dim type As String
			type = SchemaTable.Rows(i).Item("TABLE_TYPE").ToString
			' Only rows whose TABLE_TYPE is exactly "TABLE" are kept, so system tables, views and
			' other types are left out; a file with no user tables returns an empty list, not
			' Nothing.
			If type = "TABLE" Then
				ar.Add(SchemaTable.Rows(i).Item("TABLE_NAME"))
			End If
		Next i

		Return (ar)
	End Function

	''' <summary>
	''' 特定のMDBファイルの特定テーブルのフィールド名を取得する
	''' </summary>
	''' <param name="MDBFileName">データベース名。データベースファイルのフルパス</param>
	''' <param name="TableName">特定テーブル名</param>
	''' <returns>特定テーブルのフィールド名</returns>
	''' <remarks>VistaとXPで動作確認済み</remarks>
	Public Function GetMDBFieldNames(ByVal MDBFileName As String, ByVal TableName As String) As List(Of String)
		Dim ar As New List(Of String)
		' OpenMDB is called without a password, so a protected file triggers its prompt; the whole
		' table is read only to obtain its columns.
		Dim ds As DataSet = OpenMDB(MDBFileName, TableName)
		' On any failure the result is an empty list rather than Nothing, so callers can loop over
		' it without a check.
		If ds Is Nothing Then Return (ar)
		Dim baseCol As DataColumn
		For Each baseCol In ds.Tables(0).Columns
			' A DataColumn's Caption defaults to its ColumnName, so these are the column names in
			' the table's column order.
			ar.Add(baseCol.Caption)
		Next
		Return (ar)
	End Function
#End Region

#Region "MDFに関すること"

	''' <summary>
	''' 特定のMDFファイルの特定テーブルのフィールド名を取得する
	''' </summary>
	''' <param name="ConnectionString">SQLServerに接続している場合、サーバー名を指定する。それ以外は、Nothingを指定する</param>
	''' <param name="MDFFileName">データベース名。データベースファイルのフルパス</param>
	''' <param name="TableName">特定テーブル名</param>
	''' <returns>特定テーブルのフィールド名</returns>
	Public Function GetMDFFieldNames(ByVal ConnectionString As String, ByVal MDFFileName As String, ByVal TableName As String) As List(Of String)
		Dim ar As New List(Of String)
		Dim ds As DataSet = OpenMDF(ConnectionString, MDFFileName, TableName)
		' As with the MDB version, a failed open yields an empty list instead of Nothing.
		If ds Is Nothing Then Return (ar)
		Dim baseCol As DataColumn
		For Each baseCol In ds.Tables(0).Columns
			ar.Add(baseCol.Caption)
		Next
		Return (ar)
	End Function
#End Region

#Region "MDBをSQLiteへ変換"
	''' <summary>
	''' MDBのフィールド情報をSQLiteのFieldに変換する（MDBのExport用）
	''' </summary>
	''' <param name="MDBFileName">データベース名。データベースファイルのフルパス</param>
	''' <param name="TableName">テーブル名</param>
	''' <returns>SQLiteのFieldクラスのリスト</returns>
	''' <remarks>ExportMDBのみでしか使用していないよう</remarks>
	Public Function GetMDBFieldsToSQLiteFiled(ByVal MDBFileName As String, ByVal TableName As String, Optional ByRef Password As String = "") As List(Of SQLite.Field)
		Dim ar As New List(Of SQLite.Field)
		Dim olecn As New System.Data.OleDb.OleDbConnection
		If MDBFileName.ToLower.EndsWith(".mdb") Then
			olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;Jet OLEDB:Database Password=" & Password
		ElseIf MDBFileName.ToLower.EndsWith(".accdb") Then
			If Password = "" Then
				olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;"
			Else
				olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;ACE OLEDB:Database Password=" & Password
			End If
		End If
		'パスワードのチェック
		Try
			olecn.Open()
		Catch ex As Exception
			If ex.Message = "パスワードが正しくありません。" Then
				'入力されたパスワードが間違っている
				Do
					Password = InputBox("パスワードを入力してください。", "パスワードの入力", "", -1, -1)
					If Password = "" Then
						Return (Nothing)
					End If

					If MDBFileName.ToLower.EndsWith(".mdb") Then
						olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;Jet OLEDB:Database Password=" & Password
					ElseIf MDBFileName.ToLower.EndsWith(".accdb") Then
						If Password = "" Then
							olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;"
						Else
							olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;ACE OLEDB:Database Password=" & Password
						End If
					End If
					Try
						olecn.Open()
						Exit Do
					Catch ex1 As Exception
						If ex1.Message <> "パスワードが正しくありません。" Then
							MsgBox(ex1.Message)
							Return (Nothing)
						End If
					End Try
				Loop
			Else
				Return (Nothing)
			End If
		End Try

		'フィールド情報を取得
		Dim dt As DataTable = olecn.GetSchema("Columns")

		'インデックス情報を取得
		Dim dt2 As DataTable = olecn.GetSchema("Indexes")
		olecn.Close()

		' The schema tables cover every table in the file, so rows are filtered by name here.
		' Doubling single quotes keeps the filter expression valid, e.g. O'Brien becomes
		' 'O''Brien'. Sorting by ORDINAL_POSITION keeps fields in their defined order.
		Dim dr() As DataRow = dt.Select("TABLE_NAME = '" & TableName.Replace("'", "''") & "'", "ORDINAL_POSITION")
		' Each index schema row describes one column of one index, so a primary key over two
		' columns yields two matching rows here.
		Dim dr2() As DataRow = dt2.Select("TABLE_NAME = '" & TableName.Replace("'", "''") & "' AND PRIMARY_KEY = True")						'プライマリーキー
		Dim dr3() As DataRow = dt2.Select("TABLE_NAME = '" & TableName.Replace("'", "''") & "' AND UNIQUE = True")										'ユニーク

		Dim drw As DataRow
		' For each field, the DATA_TYPE code is reduced to TEXT, INTEGER or REAL by
		' ChangeDataType, lowercased, and then passed to SQLite.Data.GetDataType.
		For Each drw In dr
			'データタイプ
			Dim DataType As SQLite.Data.Type = SQLite.Data.GetDataType(ChangeDataType(CLng(drw("DATA_TYPE"))).ToLower)

			'その他必要な情報を取得
			Dim sf As New SQLite.Field
			sf.Name = drw("COLUMN_NAME")		'列名
			sf.DataType = DataType				'データタイプ
			sf.ISNullable = drw("IS_NULLABLE")	'Null可

			'プライマリーキーかどうか
			sf.ISPrimaryKey = False
			For Each drw2 As DataRow In dr2
				' The first primary-key row naming this column marks the field and stops the
				' search.
				If drw2("TABLE_NAME") = TableName AndAlso drw2("COLUMN_NAME") = sf.Name AndAlso CBool(drw2("PRIMARY_KEY")) = True Then
					sf.ISPrimaryKey = True
					Exit For
				End If
			Next
			'ユニークかどうか
			If sf.ISPrimaryKey = False Then
				' Uniqueness is looked up only for fields that are not primary keys, so a
				' primary-key field keeps whatever Unique value a new SQLite.Field starts with;
				' the first matching unique index row decides.
				For Each drw3 As DataRow In dr3
					If drw3("TABLE_NAME") = TableName AndAlso drw3("COLUMN_NAME") = sf.Name Then
						sf.Unique = CBool(drw3("UNIQUE"))
						Exit For
					End If
				Next
			End If

			' DBNull is turned into Nothing, an empty string and zero respectively, so these three
			' properties never receive DBNull.Value; a numeric column, for example, has no
			' CHARACTER_MAXIMUM_LENGTH and gets CharacterMaxLen 0.
			If drw("COLUMN_DEFAULT") Is System.DBNull.Value Then
				sf.DefaultValue = Nothing
			Else
				sf.DefaultValue = drw("COLUMN_DEFAULT")	'列のデフォルト値
			End If
			If drw("DESCRIPTION") Is System.DBNull.Value Then
				sf.Comment = ""
			Else
				sf.Comment = drw("DESCRIPTION")					'コメント
			End If
			If drw("CHARACTER_MAXIMUM_LENGTH") Is System.DBNull.Value Then
				sf.CharacterMaxLen = 0
			Else
				sf.CharacterMaxLen = drw("CHARACTER_MAXIMUM_LENGTH")	'文字列の場合、最大長を代入
			End If
			' Index is the zero-based position after sorting: the first field gets 0 and the third
			' gets 2.
			sf.Index = ar.Count
			ar.Add(sf)
		Next
		Return (ar)
	End Function

	''' <summary>
	''' Returns one SQLite column-definition line per field, in ORDINAL_POSITION order, each ending
	''' with a comma except the last. Example: ID (integer, primary key, no description) followed by
	''' Name (text, description "名前") gives "[ID] INTEGER PRIMARY KEY," and "[Name] TEXT --名前".
	''' </summary>
	Public Function GetMDBFields(ByVal MDBFileName As String, ByVal TableName As String, Optional ByRef Password As String = "") As List(Of String)
		Dim ar As New List(Of String)
		Dim olecn As New System.Data.OleDb.OleDbConnection()
		If MDBFileName.ToLower.EndsWith(".mdb") Then
			olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;Jet OLEDB:Database Password=" & Password
		ElseIf MDBFileName.ToLower.EndsWith(".accdb") Then
			If Password = "" Then
				olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;"
			Else
				olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;ACE OLEDB:Database Password=" & Password
			End If
		End If
		'パスワードのチェック
		Try
			olecn.Open()
		Catch ex As Exception
			If ex.Message = "パスワードが正しくありません。" Then
				'入力されたパスワードが間違っている
				Do
					Password = InputBox("パスワードを入力してください。", "パスワードの入力", "", -1, -1)
					If Password = "" Then
						Return (Nothing)
					End If

					If MDBFileName.ToLower.EndsWith(".mdb") Then
						olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;Jet OLEDB:Database Password=" & Password
					ElseIf MDBFileName.ToLower.EndsWith(".accdb") Then
						If Password = "" Then
							olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;"
						Else
							olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & MDBFileName & """;Persist Security Info=false;ACE OLEDB:Database Password=" & Password
						End If
					End If
					Try
						olecn.Open()
						Exit Do
					Catch ex1 As Exception
						If ex1.Message <> "パスワードが正しくありません。" Then
							MsgBox(ex1.Message)
							Return (Nothing)
						End If
					End Try
				Loop
			Else
				Return (Nothing)
			End If
		End Try
		'フィールド情報を取得
		Dim dt As DataTable = olecn.GetSchema("Columns")

		'インデックス情報を取得
		Dim dt2 As DataTable = olecn.GetSchema("Indexes")
		olecn.Close()

		' The first column is read as dr(0) below, so the table must exist and have at least one
		' column.
		Dim dr() As DataRow = dt.Select("TABLE_NAME = '" & TableName.Replace("'", "''") & "'", "ORDINAL_POSITION")
		' Here all index rows of the table are kept. UNIQUE comes from an index whose INDEX_NAME
		' equals the column name, and PRIMARY KEY comes from any primary-key row naming the
		' column.
		Dim dr2() As DataRow = dt2.Select("TABLE_NAME = '" & TableName.Replace("'", "''") & "'")

		Dim TableSyntax, FieldDataType, FieldIsNullTest, FieldOthers, FieldComment As String

		'データタイプの定義名を取得する
		FieldDataType = ChangeDataType(CLng(dr(0).Item("DATA_TYPE")))

		'Not Nullか調べ必要ならば記述
		FieldIsNullTest = ""
		' NOT NULL is written only when the column also has a default, so a non-nullable column
		' without a default gets no constraint.
		If CStr(dr(0)("IS_NULLABLE")).ToLower = "false" AndAlso dr(0).Item("COLUMN_DEFAULT") IsNot System.DBNull.Value Then
			FieldIsNullTest = " Not NULL DEFAULT " & dr(0).Item("COLUMN_DEFAULT")
		End If

		'インデックスを調べ必要ならば記述
		FieldOthers = ""
		For Each rw1 As DataRow In dr2
			If rw1.Item("INDEX_NAME") = dr(0).Item("COLUMN_NAME") Then
				If CStr(rw1.Item("UNIQUE")).ToLower = "true" Then
					FieldOthers = " UNIQUE"
				End If
				Exit For
			End If
		Next

		'フィールドのコメントを調べる
		FieldComment = ""
		If dr(0).Item("DESCRIPTION") IsNot System.DBNull.Value Then
			' The comma comes before the "--" text, so the separator stays in the definition and
			' the description follows it.
			FieldComment = ", --" & dr(0).Item("DESCRIPTION")
		Else
			FieldComment = ","
		End If
		' UBound(dr) = 0 means a one-column table, whose first column is also its last and so
		' loses the leading comma: ", --memo" becomes " --memo" and "," becomes "".
		If UBound(dr) = 0 Then
			FieldComment = FieldComment.Substring(1)
		End If

		'その他調べ必要ならば記述
		Dim OtherOption As String = ""
		For Each rw2 As DataRow In dr2
			If CBool(rw2.Item("PRIMARY_KEY")) = True AndAlso rw2.Item("COLUMN_NAME") = dr(0)("COLUMN_NAME") Then
				OtherOption = " PRIMARY KEY"
				Exit For
			End If
		Next

		' Parts are joined in the order type, PRIMARY KEY, NOT NULL DEFAULT, UNIQUE, comment; the
		' Replace below collapses each pair of spaces once, e.g. "TEXT  UNIQUE" becomes "TEXT
		' UNIQUE".
		TableSyntax = FieldDataType & OtherOption & FieldIsNullTest & FieldOthers & FieldComment

		'スペースを一つに変換
		TableSyntax = Replace(TableSyntax, "  ", " ")

		'OPTION:SQLiteのCREATE TABLE構文を文字列で返す
		ar.Add("[" & dr(0).Item("COLUMN_NAME") & "]" & " " & TableSyntax)

		Dim R As Integer
		' The remaining columns repeat the same steps, and only the one at UBound(dr) drops its
		' comma; for a one-column table this loop does not run.
		For R = 1 To UBound(dr)
			FieldDataType = ChangeDataType(CLng(dr(R).Item("DATA_TYPE")))

			'Not Nullか調べ必要ならば記述
			FieldIsNullTest = ""
			If CStr(dr(R)("IS_NULLABLE")).ToLower = "false" AndAlso dr(R).Item("COLUMN_DEFAULT") IsNot System.DBNull.Value Then
				FieldIsNullTest = " Not NULL DEFAULT " & dr(R).Item("COLUMN_DEFAULT")
			End If

			'インデックスを調べ必要ならば記述
			FieldOthers = ""
			For Each rw1 As DataRow In dr2
				If rw1.Item("INDEX_NAME") = dr(R).Item("COLUMN_NAME") Then
					If CStr(rw1.Item("UNIQUE")).ToLower = "true" Then
						FieldOthers = " UNIQUE"
					End If
					Exit For
				End If
			Next

			'その他調べ必要ならば記述
			OtherOption = ""
			For Each rw2 As DataRow In dr2
				If CBool(rw2.Item("PRIMARY_KEY")) = True AndAlso rw2.Item("COLUMN_NAME") = dr(R).Item("COLUMN_NAME") Then
					OtherOption = " PRIMARY KEY"
					Exit For
				End If
			Next

			If dr(R).Item("DESCRIPTION") IsNot System.DBNull.Value Then
				FieldComment = ", --" & dr(R).Item("DESCRIPTION")
			Else
				FieldComment = ","
			End If

			If R = UBound(dr) Then
				FieldComment = FieldComment.Substring(1)
			End If

			TableSyntax = FieldDataType & OtherOption & FieldIsNullTest & FieldOthers & FieldComment

			'スペースを一つに変換
			TableSyntax = Replace(TableSyntax, "  ", " ")

			'OPTION:SQLiteのCREATE TABLE構文を文字列で返す
			ar.Add("[" & dr(R).Item("COLUMN_NAME") & "]" & " " & TableSyntax)
		Next

		Return (ar)
	End Function

	''' <summary>
	''' Maps OLE DB type codes to SQLite type names. SmallInt, Integer, UnsignedTinyInt and Numeric
	''' give "INTEGER", Single and Double give "REAL", and every other code, such as dates, currency
	''' or booleans, gives "TEXT". For example, a Numeric column with decimal places still maps to
	''' "INTEGER".
	''' </summary>
	Private Function ChangeDataType(ByVal MDBdatatype As Integer) As String
		'参考:http://www.atmarkit.co.jp/fwin2k/win2ktips/300odbcsqltype/odbcsqltype.html
		Dim SQLitetype As String

		Select Case MDBdatatype
			Case OleDb.OleDbType.SmallInt
				'SMALLINT    System.Int16    OleDb.OleDbType.SmallInt
				SQLitetype = "INTEGER"
			Case OleDb.OleDbType.Integer
				'INT Int32 OleDb.OleDbType.Integer
				SQLitetype = "INTEGER"
			Case OleDb.OleDbType.UnsignedTinyInt
				'TINYINT System.Byte       OleDb.OleDbType.UnsignedTinyInt
				SQLitetype = "INTEGER"
			Case OleDb.OleDbType.Numeric
				'NUMERIC System.Decimal OleDb.OleDbType.Numeric
				SQLitetype = "INTEGER"
			Case OleDb.OleDbType.Single
				'REAL System.Single    OleDb.OleDbType.Single
				SQLitetype = "REAL"
			Case OleDb.OleDbType.Double
				'FLOAT System.Double OleDb.OleDbType.Double
				SQLitetype = "REAL"
			Case Else
				SQLitetype = "TEXT"
		End Select

		Return (SQLitetype)
	End Function

	''' <summary>
	''' SQL構文をOleDbConnectionを用い実行する
	''' </summary>
	''' <param name="SQL">実行するSQL</param>
	Public Function Access_RunQuery(ByVal FileName As String, ByVal SQL As String) As Boolean
		Dim olecn As New System.Data.OleDb.OleDbConnection
		' An empty path returns False before any connection is made; any extension other than
		' ".mdb" uses the ACE provider.
		If FileName = "" Then
			Return (False)
		End If

		If IO.Path.GetExtension(FileName).ToLower = ".mdb" Then
			'パスワードが必要な場合はそのパスワードもここで指定する
			olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & FileName & """;Persist Security Info=false"
		Else
			olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & FileName & """;Persist Security Info=false"
		End If
		' Open is outside the Try, so an error here, such as a missing file or provider, reaches
		' the caller instead of a message box.
		olecn.Open()

		Dim olecmd As New System.Data.OleDb.OleDbCommand
		' The command from CreateCommand replaces the one created on the line above and is already
		' bound to olecn.
		olecmd = olecn.CreateCommand

		Try
			olecmd.CommandText = SQL
			olecmd.ExecuteNonQuery()
			Return (True)
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation)
			Return (False)
		Finally
			' Finally runs even after the Return in Try or Catch, so the connection is closed and
			' the command disposed on both paths.
			olecn.Close()
			olecmd.Dispose()
		End Try
	End Function


	''' <summary>
	''' レコードの追加
	''' </summary>
	''' <param name="TableName">追加する特定のテーブル</param>
	''' <param name="Fields">追加する特定のフィールド名(フィールド名,という形式)</param>
	''' <param name="Values">フィールドに入れる値(値,という形式)</param>
	''' <returns>成功すればTrue、失敗すればFalse</returns>
	'''<remarks>値は半角の等号を使えないため、全角に変換する</remarks>
	Public Function Access_Insert(ByVal FileName As String, ByVal TableName As String, ByVal Fields As String, ByVal Values As List(Of String)) As Boolean
		' Each entry of Values is the VALUES list for one row, already written as SQL literals,
		' e.g. "1,'abc'"; rows are inserted one statement at a time, without a password.
		Dim olecn As New System.Data.OleDb.OleDbConnection
		If FileName = "" Then
			Return (False)
		End If

		If IO.Path.GetExtension(FileName).ToLower = ".mdb" Then
			'パスワードが必要な場合はそのパスワードもここで指定する
			olecn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & FileName & """;Persist Security Info=false"
		Else
			olecn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & FileName & """;Persist Security Info=false"
		End If
		olecn.Open()

		Dim olecmd As New System.Data.OleDb.OleDbCommand
		olecmd = olecn.CreateCommand

		Dim ErrS As New List(Of String)

		Dim x As Integer
		Dim i As Integer
		' Form_ProgressBar is used through its default instance: it is shown before the loop and
		' closed after it.
		With Form_ProgressBar
			x = 0
			i = Values.Count
			.Text = TableName & "のINSERTを実行中・・・"
			.Show()

			For R As Integer = 0 To Values.Count - 1
				' Fields is inserted as given inside the parentheses and must list the columns in
				' the same order as each Values entry.
				olecmd.CommandText = "INSERT INTO [" & TableName & "](" & Fields & ") VALUES(" & Values(R) & ");"
				' Every "=" in the finished statement, including any inside Fields or the table
				' name, becomes the full-width "＝", e.g. 'a=b' is stored as 'a＝b'.
				olecmd.CommandText = Replace(olecmd.CommandText, "=", "＝")
				Try
					' DoEvents lets the progress form repaint between statements.
					Application.DoEvents()
					olecmd.ExecuteNonQuery()
					x += 1
					' x counts only successful rows, so failures hold the bar back; with 3 of 8
					' rows done, CInt(37.5) rounds to 38 percent. An empty Values list skips the
					' loop, so the division by i = 0 is never reached.
					.ProgressBar1.Value = CInt(x / i * 100)
					.Label1.Text = x & "/" & i
				Catch ex As Exception
					' A failing row is recorded with its statement text and code 0105, and the
					' loop continues, so one bad row does not stop the remaining inserts.
					ErrS.Add("""" & olecmd.CommandText & """,0105:" & ex.Message)
				End Try
			Next
		End With

		Try
			Form_ProgressBar.ProgressBar1.Value = 100
			Form_ProgressBar.Label1.Text = "データのコミット中・・・"
			Application.DoEvents()
			Form_ProgressBar.Close()
			' All collected errors are shown together, one per line, and the call returns False
			' even though the other rows were inserted.
			If ErrS.Count > 0 Then
				MsgBox(String.Join(vbCrLf, ErrS.ToArray()), MsgBoxStyle.Exclamation)
				Return (False)
			End If
			Return (True)
		Catch ex As Exception
			Form_ProgressBar.Close()
			' Code 0006 marks a failure while finishing the progress form or showing the error
			' list, as distinct from the per-row 0105 errors.
			MsgBox("0006:" & ChangeErrorComment(ex.Message), MsgBoxStyle.Critical)
			Return (False)
		Finally
			olecn.Close()
			olecmd.Dispose()
		End Try
	End Function

#End Region

End Module
