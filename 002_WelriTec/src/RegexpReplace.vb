' Registers REGEXP_REPLACE as a four-argument SQLite scalar function that applies Regex.Replace to
' text.
Imports System.Data.SQLite
''' <summary>
''' 正規表現で対象の文字を指定して、置換する関数定義
''' </summary>
''' <remarks></remarks>
<SQLiteFunction(Name:="REGEXP_REPLACE", Arguments:=4, FuncType:=FunctionType.Scalar)>
Public Class RegexpReplace
    Inherits SQLiteFunction
    ''' <param name="args">
    ''' 0:処理対象の文字列
    ''' 1:正規表現パターンの文字列
    ''' 2:置換後の文字列
    ''' 3:正規表現のオプション文字列系　参考：http://msdn.microsoft.com/ja-jp/library/cc749502.aspx#bkmk_RegexOptions
    ''' </param>
    Public Overrides Function Invoke(ByVal args() As Object) As Object

        ' The first three arguments become strings. The fourth is cast to an integer and used as
        ' RegexOptions flags; for example, 1 means IgnoreCase. Non-numeric text in that argument
        ' throws.
        Return System.Text.RegularExpressions.Regex.Replace(Convert.ToString(args(0)), Convert.ToString(args(1)), Convert.ToString(args(2)), CType(CInt(args(3)), System.Text.RegularExpressions.RegexOptions))

    End Function

End Class
