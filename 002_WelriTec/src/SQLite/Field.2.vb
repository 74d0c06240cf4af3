' Assembles a column definition by concatenating, in fixed order, the bracketed name, type, NOT
' NULL, DEFAULT, UNIQUE and PRIMARY KEY parts; each helper returns "" when its option is off.
' Example: ("id", INTEGER, 0, False, "", False, True, True) gives "[id] INTEGER NOT NULL PRIMARY
' KEY AUTOINCREMENT ".
Option Strict Off
Namespace SQLite
Public Class Field
    ''' <summary>
    ''' Bounds is Integer, so a Long passed by MakeFieldString is narrowed implicitly under Option
    ''' Strict Off and throws OverflowException outside the Integer range.
    ''' </summary>
    Public Shared Function GetStatement(ByVal Name As String, ByVal Type As Data.Type, ByVal Bounds As Integer, ByVal Nullable As Boolean, ByVal [Default] As String, ByVal Unique As Boolean, ByVal PrimaryKey As Boolean, ByVal IsAutoIncrement As Boolean) As String
        Return "[" & Name & "]" & GetTypeStr(Type, Bounds) & GetNullAble(Nullable) & GetDefalt([Default]) & GetUnique(Unique) & GetPkey(PrimaryKey, IsAutoIncrement)
    End Function

    Private Shared Function GetTypeStr(ByVal DataType As Data.Type, ByVal Bounds As Integer) As String
        ' Only TEXT carries a length, e.g. Bounds 50 gives " TEXT(50)" and 0 gives " TEXT(0)";
        ' other types use the enum member name.
        If DataType = Data.Type.TEXT Then
            Return " TEXT(" & Bounds & ")"
        Else
            Return " " & DataType.ToString
        End If

    End Function

    Private Shared Function GetNullAble(ByVal Nullable As Boolean) As String
        If Nullable = False Then
            Return " NOT NULL"
        Else
            Return ""
        End If
    End Function

    Private Shared Function GetDefalt([Default] As String) As String

        ' Nothing and "" both mean no DEFAULT; any other value is quoted through SetQuort.
        If [Default] = "" Or [Default] Is Nothing Then
            Return ""
        Else
            Return " DEFAULT " & SQLiteOperation.SetQuort([Default])
        End If

    End Function

    Private Shared Function GetUnique(ByVal Unique As Boolean) As String
        If Unique = True Then
            Return " UNIQUE "
        Else
            Return ""
        End If
    End Function

    Private Shared Function GetPkey(ByVal pkey As Boolean, ByVal IsAutoIncrement As Boolean) As String
        If pkey = True Then
            If IsAutoIncrement Then
                Return " PRIMARY KEY AUTOINCREMENT "
            Else
                Return " PRIMARY KEY "
            End If
        Else
            Return ""
        End If
    End Function
End Class
End Namespace
