' Translates between a small set of column type codes, the SQL type text written into column
' definitions, and .NET type names. ToStrings turns a code into SQL text, varying the output for
' Access, and Field.GetStatement uses it to build each column's type. GetTrueDataType turns a code
' into a .NET type name, and GetDataType parses a type string back into a code. The methods share
' no state and can be called in any order.
Namespace SQLite
Public Class Data
    Public Enum Type As Byte
        TEXT = 0
        [INTEGER] = 1
        REAL = 2
        BLOB = 3
        DATETIME = 4
        [BOOLEAN] = 5
    End Enum
    Public Property DataType As Data.Type
    ''' <summary>
    ''' TextLen matters only for TEXT and for the fallback case; DBtype defaults to SQLite.
    ''' </summary>
    Public Shared Function ToStrings(ByVal Datatype As Data.Type, ByVal TextLen As Long, Optional ByVal DBtype As WelriTec.SQLite.Field.DBType = WelriTec.SQLite.Field.DBType.SQLite) As String
        Select Case Datatype
            Case Data.Type.TEXT
                ' For non-Access targets, a length of 0 or of at least 2147483647 counts as
                ' unbounded and gives TEXT, so SQLite with TextLen 50 gives VARCHAR(50) but
                ' TextLen 0 gives TEXT.
                If DBtype <> Field.DBType.Access AndAlso (TextLen = 0 Or TextLen >= 2147483647) Then : Return "TEXT" : End If
                If DBtype = SQLite.Field.DBType.Access Then
                    ' Access caps VARCHAR at 255, so TextLen 1000 becomes VARCHAR(255).
                    If TextLen > 255 Then
                        Return "VARCHAR(" & 255 & ")"
                    Else
                        Return "VARCHAR(" & TextLen & ")"
                    End If
                Else
                    Return "VARCHAR(" & TextLen & ")"
                End If
            Case Data.Type.INTEGER : Return "INTEGER"
            Case Data.Type.REAL
                ' Access spells REAL as FLOAT and BOOLEAN as YESNO; other targets keep the enum's
                ' own names.
                If DBtype = Field.DBType.Access Then
                    Return "FLOAT"
                Else
                    Return "REAL"
                End If
            Case Data.Type.BLOB : Return "BLOB"
            Case Data.Type.DATETIME : Return "DATETIME"
            Case Data.Type.BOOLEAN
                If DBtype = Field.DBType.Access Then
                    Return "YESNO"
                Else
                    Return "BOOLEAN"
                End If
            ' The enum is Byte-backed, so any other cast value lands here and is treated as text.
            Case Else
                If DBtype <> Field.DBType.Access Then
                    Return "TEXT"
                Else
                    Return "VARCHAR(" & TextLen & ")"
                End If
        End Select
    End Function
    ''' <summary>
    ''' Unknown codes map to System.String, the same as TEXT.
    ''' </summary>
    Public Shared Function GetTrueDataType(ByVal SQLiteDataType As Data.Type) As String
        Select Case SQLiteDataType
            Case Data.Type.BLOB : Return "System.Byte[]"
            Case Data.Type.BOOLEAN : Return "System.Boolean"
            Case Data.Type.DATETIME : Return "System.DateTime"
            Case Data.Type.INTEGER : Return "System.Int64"
            Case Data.Type.REAL : Return "System.Double"
            Case Data.Type.TEXT : Return "System.String"
            Case Else : Return "System.String"
        End Select
    End Function
    ''' <summary>
    ''' Gets SQLiteDatatype from a datatype string
    ''' </summary>
    ''' <returns>Returns WelriTec.SQLite.Data.TYPE</returns>
    Public Shared Function GetDataType(ByVal DataTypeString As String) As Data.Type

        ' These case-insensitive substring checks run first, so "BIGINT" gives INTEGER and
        ' "varchar(50)" gives TEXT before the exact-match list is consulted.
        If InStr(DataTypeString.ToLower, "int") Then
            Return Data.Type.INTEGER
        ElseIf InStr(DataTypeString.ToLower, "char") Then
            Return Data.Type.TEXT
        End If
        ' The remaining matches are exact and case-sensitive: "REAL" and "real" match, but "Real"
        ' falls through to TEXT.
        Select Case DataTypeString
            Case "text" : Return Data.Type.TEXT 'By Name 
            Case "real", "REAL" : Return Data.Type.REAL
            Case "float", "FLOAT" : Return Data.Type.REAL
            Case "blob", "BLOB" : Return Data.Type.BLOB
            Case "datetime", "DATETIME" : Return Data.Type.DATETIME
            Case "boolean", "BOOLEAN" : Return Data.Type.BOOLEAN
            Case "System.Byte" : Return Data.Type.INTEGER
            Case "System.Int32" : Return Data.Type.INTEGER
            Case "System.Int64" : Return Data.Type.INTEGER
            Case "System.Int16" : Return Data.Type.INTEGER
            Case "System.String" : Return Data.Type.TEXT
            Case "System.Single" : Return Data.Type.REAL
            Case "System.Double" : Return Data.Type.REAL
            Case "System.Byte[]" : Return Data.Type.BLOB
            Case "System.Date" : Return Data.Type.DATETIME
            Case "bit" : Return Data.Type.BOOLEAN
            Case Else : Return Data.Type.TEXT
        End Select
    End Function
End Class
End Namespace
