Namespace SQLite
Public Class Field

    Public Enum DBType
        SQLite
        Access
        MySQL
    End Enum

#Region "Properties"
    'Name           : Name of the Field/Column
    'DataType       : Type of data in this Field/Column
    'ISNullable     : True if allows used to insert NULL in this Field/Column 
    'Unique         : True if (value of ) Field/Column is unique ,false if NAME or similar
    'Statement      : The full CREATE/ALTER TABLE statement to be used to create/add/modify fields.
    'Index          : The Field/Column order (column index cause order is important for inserting data)
    '                 ( For 1st column,the Index is 0,for 2nd column 1 e.t.c )
    'ParentTableName: The name of the Table that contains this Field/Column 
    'SQLiteFileName : The filename where the parent DB exists
    'Password       : The password of this DB 
    'Comment        : Comment for this column
    'CharacterMaxLen: The maximum char/varchar string this Field/Column can hold
    'lngMaxValue    : The maximum signed value of integer/number this Field/Column can hold

    'For FK and REFERENCES
    'FKeyToTable    : The Name of parent Table that this Field's value is derived. Relationship between two tables (Typically the other table is the primary table)
    'FkeyToColumn   : The Name of Field/Column to the parent Table 
    'FK_Match       : Optional , MATCH clause
    'FK_OnDelete    : Optional , ON DELETE action
    'FK_OnUpdate    : Optional , ON UPDATE action

    Public Property Name As String
    Public Property DataType As Data.Type
    Public Property ISNullable As Boolean
    Public Property Unique As Boolean
    Public Property Statement As String
    Public Property Index As Integer
    Public Property DefaultValue As String
    ''' <returns>Defines if this column is Primary Key</returns>
    ''' <remarks>So that the Statement will be "fieldname" INTEGER PRIMARY KEY AUTOINCREMENT</remarks>
    Public Property ISPrimaryKey As Boolean
    ''' <returns>Defines if this column has Index</returns>
    Public Property HasIndex As Boolean
    ''' <summary>
    ''' if True, every time you add a row without this column to this table,
    ''' an increment number is inserted at this column
    ''' </summary>
    ''' <remarks>For QUOTE from SQLite, the column definition must be of the form:
    ''' NAME INTEGER PRIMARY KEY</remarks>
    Public Property AutoIncrement As Boolean
    Public Property ParentTableName As String
    Public Property SQLiteFileName As String
    Public Property Password As String
    Public Property Comment As String
    Public Property CharacterMaxLen As Long
    ''' <summary>
    ''' The max value for numbers
    ''' </summary>
    Public Property lngMaxValue As Long
#Region "Foreign key props"
    Public Property FKeyToTable As String = ""
    Public Property FkeyToColumn As String = ""
    Public Property FK_Match As String = ""
    Public Property FK_OnDelete As String = ""
    Public Property FK_OnUpdate As String = ""
#End Region
#End Region

#Region "Constructors"
    Public Sub New()
    End Sub
    Public Sub New(ByVal SQLiteFileName As String, ByVal Password As String, ByVal TableName As String, ByVal Index As Integer, ByVal FieldName As String, ByVal DataType As Data.Type, _
                   ByVal MaxLen As Integer, ByVal OKNull As Boolean, ByVal DefaultValue As String, ByVal ISUnique As Boolean, Optional ByVal ISPrimary As Boolean = False, Optional ByVal AutoIncrement As Boolean = False)
        Me.SQLiteFileName = SQLiteFileName : Me.Password = Password
        Me.ParentTableName = TableName
        Me.Index = Index
        Me.Name = FieldName
        Me.DataType = DataType
        Me.ISNullable = OKNull
        Me.DefaultValue = DefaultValue
        Me.Unique = ISUnique
        Me.ISPrimaryKey = ISPrimary
        Me.AutoIncrement = AutoIncrement
        Me.CharacterMaxLen = MaxLen
    End Sub
    Public Sub New(ByVal SQLiteFileName As String, ByVal Password As String, ByVal TableName As String, ByVal FieldName As String)
        Me.SQLiteFileName = SQLiteFileName : Me.Password = Password
        Me.ParentTableName = TableName
        Me.Name = FieldName
    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds one column definition in the order name, type, NOT NULL, DEFAULT, UNIQUE, PRIMARY
    ''' KEY. WithoutPk drops both UNIQUE and PRIMARY KEY, for use when the key is given in a
    ''' separate table clause.
    ''' </summary>
    Public Overridable Function GetStatement(ByVal WithoutPk As Boolean, _
                                             Optional ByVal DataBaseType As WelriTec.SQLite.Field.DBType = WelriTec.SQLite.Field.DBType.SQLite) As String
        Dim Null As String = ""
        If ISNullable = False Then Null = " NOT NULL"
        Dim Unique As String = ""
        If Me.Unique = True And WithoutPk = False Then Unique = " UNIQUE"

        Dim sDefault As String = ""
        ' This writes back to the DefaultValue property. Outer quotes are stripped first and then
        ' put back below, so calling this again does not add a second layer of quotes.
        If Me.DefaultValue IsNot Nothing AndAlso Me.DefaultValue.Length > 1 Then
            If Me.DefaultValue.StartsWith("'") AndAlso Me.DefaultValue.EndsWith("'") Then
                Me.DefaultValue = Me.DefaultValue.Substring(1, Me.DefaultValue.Length - 2)
            ElseIf Me.DefaultValue.StartsWith("""") AndAlso Me.DefaultValue.EndsWith("""") Then
                Me.DefaultValue = Me.DefaultValue.Substring(1, Me.DefaultValue.Length - 2)
            End If
        End If
        If Me.DefaultValue IsNot Nothing Then

            ' These keywords stay unquoted so the database evaluates them instead of storing the
            ' literal text.
            If Me.DefaultValue = "CURRENT_DATE" Or Me.DefaultValue = "CURRENT_TIME" Or Me.DefaultValue = "CURRENT_TIMESTAMP" Then
                Me.DefaultValue = Me.DefaultValue
            ElseIf InStr(Me.DefaultValue, "'") = 0 Then
                Me.DefaultValue = "'" & Me.DefaultValue & "'"
            ElseIf InStr(Me.DefaultValue, """") = 0 Then
                Me.DefaultValue = """" & Me.DefaultValue & """"
            ElseIf InStr(Me.DefaultValue, "'") > InStr(Me.DefaultValue, """") Then
                sDefault = " DEFAULT '" & Me.DefaultValue.Replace("'", "''") & "'"
                Me.DefaultValue = "'" & Me.DefaultValue & "'"
            Else
                sDefault = " DEFAULT '" & Me.DefaultValue.Replace("'", "''") & "'"
                Me.DefaultValue = """" & Me.DefaultValue & """"
            End If
            If sDefault = "" Then sDefault = " DEFAULT " & Me.DefaultValue
        End If

        Dim DataType As String = WelriTec.SQLite.Data.ToStrings(Me.DataType, Me.CharacterMaxLen, DataBaseType)
        Dim PrimeKey As String = ""
        If Me.ISPrimaryKey = True And WithoutPk = False Then
            PrimeKey = " PRIMARY KEY"
            ' A primary key column gets no NOT NULL, UNIQUE or DEFAULT, even when those properties
            ' are set.
            Null = "" : Unique = "" : sDefault = ""
            If Me.AutoIncrement = True Then
                Select Case DataBaseType
                    Case SQLite.Field.DBType.SQLite
                        PrimeKey &= " AUTOINCREMENT"
                    Case SQLite.Field.DBType.Access
                        ' Access has no auto-increment keyword, so the column type itself is
                        ' replaced.
                        DataType = "Counter(1)"
                    Case SQLite.Field.DBType.MySQL
                        PrimeKey &= " AUTO_INCREMENT"
                End Select
            End If
        End If
        ' Access names are wrapped in square brackets.
        If DataBaseType = SQLite.Field.DBType.Access Then
            bla_s = "[" : bla_e = "]"
        End If
        Return bla_s + Me.Name + bla_e & " " & DataType & Null & sDefault & Unique & PrimeKey
    End Function

    ''' <summary>
    ''' Builds a definition with no file, password or table, at index 0, always in the SQLite form
    ''' and always including the key parts.
    ''' </summary>
    Public Shared Function GetStatement(ByVal FieldName As String, ByVal Datatype As Data.Type, ByVal MaxLen As Integer, ByVal OKNull As Boolean, _
                                            ByVal DefaultString As String, ByVal ISUnique As Boolean, Optional ByVal ISPrimary As Boolean = False, Optional ByVal AutoIncrement As Boolean = False) As String
        Dim F As New WelriTec.SQLite.Field("", "", "", 0, FieldName, Datatype, MaxLen, OKNull, DefaultString, ISUnique, ISPrimary, AutoIncrement)
        Return F.GetStatement(WithoutPk:=False)
    End Function

    ''' <summary>
    ''' Joins names with commas and no quoting, so {"a","b"} gives PRIMARY KEY(a,b). An empty list
    ''' gives PRIMARY KEY().
    ''' </summary>
    Public Shared Function GetPrimaryKey(ByVal PrimaryFieldName As Collections.Generic.List(Of String)) As String
        Dim Result As String = "PRIMARY KEY("
        For iField As Integer = 0 To PrimaryFieldName.Count - 1
            If iField = PrimaryFieldName.Count - 1 Then
                Result &= PrimaryFieldName(iField)
            Else
                Result &= PrimaryFieldName(iField) & ","
            End If
        Next
        Result &= ")"
        Return Result
    End Function
#End Region
End Class
End Namespace
