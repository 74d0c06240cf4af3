' Describes one table column: its name, type, nullability, uniqueness, default, key, foreign-key
' and check settings. GetStatement renders it as a column-definition clause in the SQLite, Access
' or MySQL dialect. The constructors record the database file, password and table, and create a
' ColumnRelation that carries the same file and password. A separate list counts how many times
' each integer color value has been added or removed. The shared helpers render a definition
' without a table context and build a table-level primary key clause.
Namespace SQLite
Public Class Columns
    Public Property Name As String
    Public Property DataType As WelriTec.SQLite.Data.Type
    Public Property ISNullable As Boolean
    Public Property Unique As Boolean
    Public Property Statement As String
    Public Property Index As Integer
    ''' <summary>
    ''' ColorItem is a structure, so reading it from the list yields a copy; AddColor and
    ''' RemoveColor must write the changed item back by index or the change is lost.
    ''' </summary>
    Public Structure ColorItem
        ''' <summary>新着の色１ですか               Las nuevas noticias de la recomendación 1</summary>
        Public Color As Integer
        ''' <summary>新着の色１の個数　l.a cantidad de la recomendación nueva 1</summary>
        Public Count As Integer
    End Structure
    Public ReadOnly Property ColorItems As List(Of ColorItem)
    Get
        Return _ColorItems
    End Get
    End Property
    ''' <summary>
    ''' Entries stay unique per color: an existing entry's count goes up by one, otherwise a new
    ''' entry starts at 1.
    ''' </summary>
    Public Sub AddColor(ByVal clr As Integer)
        Dim flg As Boolean = False
        For i As Integer = 0 To ColorItems.Count - 1
            Dim c As ColorItem = ColorItems(i)
            If c.Color = clr Then
                '個数プラス　el número plus
                c.Count += 1
                ColorItems(i) = c
                flg = True
                Exit For
            End If
        Next
        If flg = False Then
            '新規追加　N. suplemento del evento
            Dim cc As ColorItem = Nothing
            cc.Color = clr
            cc.Count = 1
            ColorItems.Add(cc)
        End If
    End Sub
    ''' <summary>
    ''' Colors not in the list are ignored. Example: with [(5,2)], calling RemoveColor(5) twice
    ''' leaves an empty list.
    ''' </summary>
    Public Sub RemoveColor(ByVal clr As Integer)
        For i As Integer = 0 To ColorItems.Count - 1
            Dim c As ColorItem = ColorItems(i)
            If c.Color = clr Then
                '個数マイナス　el número menos
                c.Count -= 1
                If c.Count <= 0 Then
                    ' Leaving the loop right after RemoveAt matters, because the loop's upper
                    ' bound was fixed at the start and would otherwise index past the shortened
                    ' list.
                    ColorItems.RemoveAt(i)
                    Exit For
                End If
                ColorItems(i) = c
            End If
        Next
    End Sub
    ''' <summary>
    ''' The list is replaced, not cleared, so a reference taken earlier from ColorItems keeps its
    ''' old entries.
    ''' </summary>
    Public Sub ClearColors()
        _ColorItems = New List(Of ColorItem)
    End Sub

    Private _ColorItems As List(Of ColorItem)
    Public Enum DBType
        SQLite
        Access
        MySQL
    End Enum
    Public Property HaCompositeUnique() As Boolean
    Public Property DefaultValue As String
    Public Property ISPrimaryKey As Boolean
    Public Property IndexName As String
    Public Property AutoIncrement As Boolean
    Public Property ParentTableName As String
    Public Property SQLiteFileName As String
    Public Property Password As String
    Public Property Comment As String
    Public Property CharacterMaxLen As Long
    Public Property Relation As ColumnRelation
    ''' <summary>
    ''' 最大の値
    ''' </summary>
    Property lngMaxValue As Long
    'このフィルドを参照しているFPKEYから抽出
    Public Property FKeyToTable As String = ""
    Public Property FkeyToColumn As String = ""

    Public Property FK_Match As String = ""
    Public Property FK_OnDelete As String = ""
    Public Property FK_OnUpdate As String = ""
    Public Property CheckConstraint As Class_CheckConstraint = Nothing

    Public Sub New()

        ' ColorItems returns this field directly, so every constructor must create the list or
        ' AddColor would fail on Nothing.
        _ColorItems = New List(Of ColorItem)
        Relation = New ColumnRelation

    End Sub


    Public Sub New(ByVal SQLiteFileName As String, ByVal Password As String, ByVal TableName As String, ByVal Index As Integer, ByVal FieldName As String, ByVal DataType As Data.Type, ByVal MaxLen As Integer, ByVal OKNull As Boolean, ByVal DefaultValue As String, ByVal ISUnique As Boolean, Optional ByVal ISPrimary As Boolean = False, Optional AutoIncrement As Boolean = False)
        Me.SQLiteFileName = SQLiteFileName
        Me.Password = Password
        Me.ParentTableName = TableName
        Me.Index = Index
        Me.Name = FieldName
        Me.DataType = DataType
        Me.ISNullable = OKNull
        Me.DefaultValue = DefaultValue
        Me.Unique = ISUnique
        Me.ISPrimaryKey = ISPrimary
        ' A primary key with an empty default has Unique cleared; with a default it keeps
        ' ISUnique.
        If ISPrimary = True Then
            If DefaultValue = "" Then
                Me.Unique = False
            End If
        End If

        Me.AutoIncrement = AutoIncrement
        CharacterMaxLen = MaxLen
        _ColorItems = New List(Of ColorItem)

        Relation = New ColumnRelation
        Relation.DBPassword = Password
        Relation.FileName = SQLiteFileName
    End Sub
    Public Sub New(ByVal SQLiteFileName As String, ByVal Password As String, ByVal TableName As String, ByVal FieldName As String)
        Me.SQLiteFileName = SQLiteFileName
        Me.Password = Password
        Me.ParentTableName = TableName

        Me.Name = FieldName

        _ColorItems = New List(Of ColorItem)

        Relation = New ColumnRelation
        Relation.DBPassword = Password
        Relation.FileName = SQLiteFileName
    End Sub
    ''' <summary>
    ''' Output has the form "name type [NOT NULL][DEFAULT x][UNIQUE][PRIMARY KEY ...][CHECK(...)]".
    ''' WithoutPk suppresses both UNIQUE and PRIMARY KEY. DefaultValue is rewritten in place, but
    ''' stripping and re-quoting keeps repeated calls stable: 'abc' stays 'abc'.
    ''' </summary>
    Public Overridable Function GetStatement(ByVal WithoutPk As Boolean, Optional ByVal DataBaseType As Columns.DBType = Columns.DBType.SQLite) As String
		Dim NULL__1 As String = "" 'NOTではないときのNULL文字列
		If Me.ISNullable = False Then
			NULL__1 = " NOT NULL"
		End If
		Dim NQ As String = "" 'ユニーク設定
		If (Me.Unique = True) And WithoutPk = False Then
			NQ = " UNIQUE"
		End If
		Dim DFS As String = ""
		' One pair of matching outer quotes is stripped so the value can be re-quoted below;
		' values of one character or less are left alone.
		If Me.DefaultValue IsNot Nothing Then
			If Me.DefaultValue.Length > 1 Then
				If Me.DefaultValue.StartsWith("'") And Me.DefaultValue.EndsWith("'") Then
					Me.DefaultValue = Me.DefaultValue.Substring(1, Me.DefaultValue.Length - 2)
				ElseIf Me.DefaultValue.StartsWith("""") And Me.DefaultValue.EndsWith("""") Then
					Me.DefaultValue = Me.DefaultValue.Substring(1, Me.DefaultValue.Length - 2)
				End If
			End If
		End If

		If Me.DefaultValue IsNot Nothing Then
			' CURRENT_DATE, CURRENT_TIME, CURRENT_TIMESTAMP and parenthesized expressions stay
			' unquoted. Other values get a quote mark they don't contain, so it's becomes "it's".
			' If both marks appear, the one whose first occurrence comes later is used: a"b'c is
			' wrapped in single quotes.
			If Me.DefaultValue = "CURRENT_DATE" Or Me.DefaultValue = "CURRENT_TIME" Or Me.DefaultValue = "CURRENT_TIMESTAMP" _
			  Or Me.DefaultValue.ToLower.StartsWith("(") Then
				'何もしない
				Me.DefaultValue = Me.DefaultValue
			Else

				If InStr(Me.DefaultValue, "'") = 0 Then
					Me.DefaultValue = "'" + Me.DefaultValue + "'"
				ElseIf InStr(Me.DefaultValue, """") = 0 Then
					Me.DefaultValue = """" + Me.DefaultValue + """"
				Else
					If InStr(Me.DefaultValue, "'") > InStr(Me.DefaultValue, """") Then
						Me.DefaultValue = "'" + Me.DefaultValue + "'"
					Else
						Me.DefaultValue = """" + Me.DefaultValue + """"
					End If
				End If
			End If
			DFS = " DEFAULT " + Me.DefaultValue
		End If


		' The type text comes from Data.ToStrings using the length and dialect; Access
		' autoincrement replaces it below.
		Dim dtstr As String = WelriTec.SQLite.Data.ToStrings(Me.DataType, Me.CharacterMaxLen, DataBaseType)



		Dim PK As String = ""
		' A column-level primary key drops NOT NULL, DEFAULT and UNIQUE. Autoincrement then adds
		' AUTOINCREMENT for SQLite or AUTO_INCREMENT for MySQL, and for Access replaces the type
		' with Counter(1).
		If Me.ISPrimaryKey = True And WithoutPk = False Then
			PK = " PRIMARY KEY"
			NULL__1 = ""
			NQ = ""
			DFS = ""
			If Me.AutoIncrement = True Then
				Select Case DataBaseType
					Case Columns.DBType.SQLite
						PK += " AUTOINCREMENT"
					Case Columns.DBType.Access
						dtstr = "Counter(1)"
					Case Columns.DBType.MySQL
						PK += " AUTO_INCREMENT"
					Case Else

				End Select
			End If
		End If
		' For Access the column name is enclosed in square brackets.
		If DataBaseType = Columns.DBType.Access Then
			bla_s = "["
			bla_e = "]"
		End If


		Dim CC As String = ""
		' CHECK is appended only when an attached constraint has non-empty text.
		If Me.CheckConstraint IsNot Nothing AndAlso Me.CheckConstraint.Text <> "" Then
			CC = " CHECK(" + Me.CheckConstraint.Text + ")"
		End If

		GetStatement = bla_s + Me.Name + bla_e + " " + dtstr + NULL__1 + DFS + NQ + PK + CC
	End Function
	''' <summary>
	''' Builds a temporary column with empty file, password and table and index 0, then renders it
	''' in the SQLite dialect with the primary key included.
	''' </summary>
	Public Shared Function GetStatement(ByVal FieldName As String, ByVal Datatype As Data.Type, ByVal MaxLen As Integer, ByVal OKNull As Boolean, ByVal DefaultString As String, ByVal ISUnique As Boolean, ByVal ISPrimary As Boolean, ByVal AutoIncrement As Boolean) As String
        Dim uc As Columns = New Columns("", "", "", 0, FieldName, Datatype, MaxLen, OKNull, DefaultString, ISUnique, ISPrimary, AutoIncrement)
        Return uc.GetStatement(False)

    End Function
    ''' <summary>
    ''' Names are bracketed in every dialect and joined with commas, with no comma after the last:
    ''' [a],[b] gives PRIMARY KEY([a],[b]). An empty list yields PRIMARY KEY().
    ''' </summary>
    Public Shared Function GetPrimaryKey(ByVal PrimaryFieldName As List(Of String)) As String
        Dim str As String = "PRIMARY KEY("
        For i As Integer = 0 To PrimaryFieldName.Count - 1
            If i = PrimaryFieldName.Count - 1 Then
                str += "[" + PrimaryFieldName(i) + "]"
            Else
                str += "[" + PrimaryFieldName(i) + "],"
            End If
        Next
        str += ")"
        Return str

    End Function
End Class
End Namespace
