' Registers TOWIDE as a one-argument SQLite scalar function that converts narrow characters to
' wide ones.
Imports System.Data.SQLite
''' <summary>
''' 半角を全角に変換
''' </summary>
<SQLiteFunction(Name:="TOWIDE", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class ToWide
    Inherits SQLiteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) IsNot DBNull.Value Then
            Try
                Dim result As String = StrConv(CStr(args(0)), VbStrConv.Wide, 0)
                ' A leading or trailing percent sign is turned back to narrow, so "%ab%" becomes
                ' "%ａｂ%".
                If result.StartsWith("％") Then
                    result = "%" & result.Substring(1)
                End If
                If result.EndsWith("％") Then
                    result = result.Substring(0, result.Length - 1) & "%"
                End If
                Return result
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            ' SQL NULL gives the literal text "(NULL)", while a failed conversion returns Nothing.
            Return "(NULL)"
        End If
    End Function
End Class
