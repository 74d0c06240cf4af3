Imports System.Data.SQLite
Imports System.Text.RegularExpressions

<SQLiteFunctionAttribute(Name := "REGEXP", Arguments := 3, FuncType := FunctionType.Scalar)> _
Public Class Regexp
    Inherits SQLiteFunction

    Public Overrides Function Invoke(args As Object()) As Object
        ' The first argument is the text and the second the pattern; the third is cast to
        ' RegexOptions.
        Return Text.RegularExpressions.Regex.IsMatch(Convert.ToString(args(0)), Convert.ToString(args(1)), CType(args(2), RegexOptions))
    End Function
End Class
