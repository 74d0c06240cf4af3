''' <summary>
''' The SQL functions the program registers through their SQLiteFunction attribute.
''' </summary>
Public Class SqlFunctionTests
    Private Function Scalar(ByVal sql As String) As Object
        ' All tests share one temp database file, since the functions need no tables.
        Dim db As String = Path.Combine(Path.GetTempPath(), "SqlFunctionTests.db")
        Return New SQLiteOperation("", False).RunSQL(db, sql).Tables(0).Rows(0)(0)
    End Function

    <Fact>
    Public Sub ToWideKeepsOuterPercentSignsForLike()
        ' Only the inner % becomes full-width ％. The outer signs stay ASCII, so the result still
        ' works as a LIKE pattern.
        Assert.Equal("%ａ％ｂ%", Scalar("SELECT TOWIDE('%a%b%');"))
        ' A NULL argument yields the text "(NULL)", not a database NULL.
        Assert.Equal("(NULL)", Scalar("SELECT TOWIDE(NULL);"))
    End Sub

    <Fact>
    Public Sub FormatTakesNumericTextAsNumberAndDateTextAsDate()
        Assert.Equal("1,234.50", Scalar("SELECT FORMAT('1234.5', '#,##0.00');"))
        Assert.Equal("2020/01/02", Scalar("SELECT FORMAT('2020-01-02 03:04:05', 'yyyy/MM/dd');"))
    End Sub

    <Fact>
    Public Sub RegexpFunctionsTakeRegexOptionsFlags()
        ' The third argument is a RegexOptions value. 1 is IgnoreCase, so 'b' matches 'ABC', while
        ' 0 is case-sensitive. SQLite returns the match as a Long.
        Assert.Equal(1L, Scalar("SELECT REGEXP('ABC', 'b', 1);"))
        Assert.Equal(0L, Scalar("SELECT REGEXP('ABC', 'b', 0);"))
        Assert.Equal("a#B#", Scalar("SELECT REGEXP_REPLACE('a1B22', '\d+', '#', 0);"))
    End Sub
End Class
