' Registers FORMAT as a two-argument SQLite scalar function that formats a value with a Visual
' Basic format string.
Imports System.Data.SQLite
''' <summary>
''' 数値・日付をフォーマットする
''' </summary>
<SQLiteFunction(Name:="FORMAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class StringFormat
    Inherits SQLiteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object
        ' Numbers are checked first, so the text "12" is formatted as the number 12 rather than as
        ' text. Date-like text goes through DateTime.
        If IsNumeric(args(0)) Then
            Return Format(Convert.ToDouble(args(0)), Convert.ToString(args(1)))
        ElseIf IsDate(args(0)) Then
            Return Format(Convert.ToDateTime(args(0)), Convert.ToString(args(1)))
        Else
            Return Format(args(0), Convert.ToString(args(1)))
        End If

    End Function
End Class
