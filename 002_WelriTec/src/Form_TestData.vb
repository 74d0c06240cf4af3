' Generates random test rows for one SQLite table. The load handler lists the table's columns in
' DataGridView1 as name, type, minimum, maximum and format, and the user fills in ranges and
' formats. MakeSQL then turns each grid row into one generated value per column. The preview
' button builds ten rows into an empty copy of the table's schema and shows them in DataGridView2.
' The insert button builds the requested number of rows and runs the INSERT text in batches while
' a progress form is shown. One clock-based seed is passed by reference into MakeSQL and raised
' once per column, and each Make_ helper builds a fresh System.Random from the seed it gets, so
' every value comes from its own seed.
Imports WelriTec.SQLite

Public Class Form_TestData

    ''' <summary>
    ''' Created with the constructor's password; every query against the target database goes
    ''' through it.
    ''' </summary>
    Private op As SQLiteOperation
    Private FileName As String
    Private Table As String
    ''' <summary>
    ''' Myouji and Namae hold the lookup tables read in the load handler. The name generators return
    ''' column 1 of a randomly chosen row, so both tables must be filled before any row is
    ''' generated.
    ''' </summary>
    Private Myouji As DataTable
    Private Namae As DataTable

    ''' <summary>
    ''' The grid reuses its text editing control across cells. So the key filter is first removed,
    ''' then added back only for the minimum and maximum columns. Without the removal it would stay
    ''' attached in other columns, and a second add would run it twice per key.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        '編集用コントロールのKeyPressイベントハンドラを削除
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            Dim tb As DataGridViewTextBoxEditingControl = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler tb.KeyPress, AddressOf dataGridViewTextBox_KeyPress
            '現在編集中のセルが最小・最大の列か調べる
            If dgv.CurrentCell.OwningColumn.Name = "Column3" Or dgv.CurrentCell.OwningColumn.Name = "Column4" Then
                '編集用コントロールのKeyPressイベントハンドラを追加
                AddHandler tb.KeyPress, AddressOf dataGridViewTextBox_KeyPress
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters keys by the SQL type in column 1 of the current row, and setting e.Handled discards
    ''' the character. INTEGER allows digits, REAL digits and '.', and DATETIME digits and '-', each
    ''' also with backspace. BOOLEAN blocks all typing, so its range stays as set on load. Other
    ''' types are not filtered.
    ''' </summary>
    Private Sub dataGridViewTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        Dim DataType = DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells(1).Value

        If DataType = "INTEGER" Then
            '入力された文字が数字かどうか調べる
            If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not e.KeyChar = vbBack Then
                '数字やバックスペースキー以外の時は、イベントをキャンセルする
                e.Handled = True
            End If
        ElseIf DataType = "REAL" Then
            '入力された文字が数字かどうか調べる
            If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not e.KeyChar = "." And Not e.KeyChar = vbBack Then
                '数字やバックスペースキー以外の時は、イベントをキャンセルする
                e.Handled = True
            End If
        ElseIf DataType = "DATETIME" Then
            '入力された文字が数字かどうか調べる
            If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not e.KeyChar = "-" And Not e.KeyChar = vbBack Then
                '数字やバックスペースキー以外の時は、イベントをキャンセルする
                e.Handled = True
            End If
        ElseIf DataType = "BOOLEAN" Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Entering a cell whose header is 書式 sends F4, which starts editing and drops the cell's list,
    ''' so a format can be picked without an extra click.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        If dgv.Columns(e.ColumnIndex).HeaderText = "書式" Then
            SendKeys.Send("{F4}")
        End If
    End Sub


    ''' <summary>
    ''' テストデータ作成画面
    ''' </summary>
    ''' <param name="SQLiteFileName"></param>
    ''' <param name="TableName"></param>
    ''' <param name="Password"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal SQLiteFileName As String, ByVal TableName As String, Optional ByVal Password As String = "")

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '外部変数の格納
        op = New SQLiteOperation(Password, Foreign)
        ' Only stored here; the database is first read in the load handler.
        FileName = SQLiteFileName
        Table = TableName

    End Sub

    ''' <summary>
    ''' Preview: builds ten rows into an in-memory table with the target table's columns, without
    ''' writing anything to the database.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'プレビュー
        '一時保存すためのテーブルを作る(カラムの標準とる)
        Dim ds As DataSet = op.RunSQL(FileName, "SELECT * FROM [" & Replace(Table, "]", "]]") & "] WHERE 1 <> 1;", Nothing)
        ' WHERE 1 <> 1 matches nothing, so the result has the table's columns and no rows. MakeSQL
        ' adds its rows here with the right column types.
        Dim dt As DataTable = ds.Tables(0)

        '不要なフィールドを削除
        If dt.Columns("ROWID") IsNot Nothing Then
            ' The load handler adds no grid row for ROWID, so dropping the column lets
            ' DataGridView2's columns line up by index with DataGridView1's rows, which the format
            ' loop below relies on.
            dt.Columns.Remove(dt.Columns("ROWID"))
        End If

        ' Month and second digits read as a number: month 3 at second 7 gives "0307", i.e. 307.
        ' Clicks in the same second of the same month therefore repeat the same data.
        Dim rnd As Integer = Format(Now, "MMss")

        Dim i As Integer
        For i = 0 To 9
            Try
                ' rnd comes back raised by one per column, so the next row draws from new seeds.
                ' The INSERT text MakeSQL builds is not used here.
                Call MakeSQL(rnd, dt)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
        Next
        ' Bound once the ten rows are made: Mono's grid shows one row fewer when they are added to
        ' a table already bound.
        DataGridView2.DataSource = dt

        ' Bound columns are matched to definition rows by index, and DATETIME values are shown as
        ' dates only.
        Dim dr As DataGridViewRow
        For Each dr In Me.DataGridView1.Rows
            If dr.Cells(1).Value = "DATETIME" Then
                DataGridView2.Columns(dr.Index).DefaultCellStyle.Format = "yyyy-MM-dd"
            End If
        Next dr
    End Sub

    ''' <summary>
    ''' Generates one row. For each definition row it draws a value by type and format, stores it in
    ''' a new row of dt, adds that row and appends a matching INSERT statement to SQLstring. Column
    ''' names are bracketed and every value is written as a quoted text literal, e.g. INSERT INTO
    ''' [t]([id],[n]) VALUES('123','x');.
    ''' </summary>
    Private Sub MakeSQL(ByRef rnd As Integer, ByRef dt As DataTable, Optional ByRef SQLstring As String = "")
        Dim SQLstr As DataRow = dt.NewRow
        ' Closing brackets in names are doubled, so the name a]b is written as [a]]b].
        SQLstring &= "INSERT INTO [" & Replace(Table, "]", "]]") & "]("
        Dim dr As DataGridViewRow
        Dim Field As String = ""
        Dim Value As String = ""
        Dim min As String
        Dim max As String
        For Each dr In Me.DataGridView1.Rows
            ' Raw cell values; the type branches below replace empty ones with defaults before
            ' use.
            min = dr.Cells(2).Value
            max = dr.Cells(3).Value

            If Field = "" Then
                Field = Field & "[" & Replace(dr.Cells(0).Value, "]", "]]") & "]"
            Else
                Field = Field & ",[" & Replace(dr.Cells(0).Value, "]", "]]") & "]"
            End If

            'データを構成
            rnd = rnd + 1
            Select Case dr.Cells(1).Value
                Case "INTEGER"
                    ' An empty minimum means 0 and an empty maximum 65536. Make_Long's upper bound
                    ' is exclusive, so values run from 0 to 65535.
                    If dr.Cells(2).Value Is DBNull.Value Then
                        min = 0
                    ElseIf dr.Cells(2).Value = "" Then
                        min = 0
                    End If
                    If dr.Cells(3).Value Is DBNull.Value Then
                        max = &H10000
                    ElseIf dr.Cells(3).Value = "" Then
                        max = &H10000
                    End If
                    Select Case dr.Cells(4).Value
                        ' AutoIncrement adds the raw minimum cell to the rows already in dt. With
                        ' minimum 100 the first generated row gets 100 and the next 101. Only rows
                        ' made since dt was created are counted, not rows already in the database.
                        Case "AutoIncrement"
                            SQLstr.Item(dr.Cells(0).Value) = dr.Cells(2).Value + dt.Rows.Count
                        Case Else
                            SQLstr.Item(dr.Cells(0).Value) = Make_Long(rnd, min, max)
                    End Select
                Case "REAL"
                    ' REAL defaults are 0 and the largest Long; Make_Real scales these bounds to
                    ' integers.
                    If dr.Cells(2).Value Is DBNull.Value Then
                        min = 0
                    ElseIf dr.Cells(2).Value = "" Then
                        min = 0
                    End If
                    If dr.Cells(3).Value Is DBNull.Value Then
                        max = &H7FFFFFFFFFFFFFFF
                    ElseIf dr.Cells(3).Value = "" Then
                        max = &H7FFFFFFFFFFFFFFF
                    End If
                    SQLstr.Item(dr.Cells(0).Value) = Make_Real(rnd, min, max)
                Case "BOOLEAN"
                    ' Draws from min to max inclusive, since max + 1 is the exclusive bound. With
                    ' the 0 and 1 set on load, a draw of 0 gives False and any other draw True.
                    Dim sw As Boolean = True
                    If Make_Long(rnd, min, CLng(max) + 1) = 0 Then sw = False
                    SQLstr.Item(dr.Cells(0).Value) = sw
                Case "DATETIME"
                    ' Min and max are converted to Date when Make_Date is called. If that fails,
                    ' for example on an empty cell, the fixed range below is used and written back
                    ' to the grid, so later rows and the user see it.
                    Try
                        SQLstr.Item(dr.Cells(0).Value) = Make_Date(rnd, min, max, dr.Cells(4).Value)
                    Catch ex As Exception
                        min = "1900-01-01"
                        max = "2100-12-31"
                        SQLstr.Item(dr.Cells(0).Value) = Make_Date(rnd, min, max, dr.Cells(4).Value)
                        dr.Cells(2).Value = min
                        dr.Cells(3).Value = max
                    End Try
                Case "TEXT"
                    ' The format cell selects the generator. A format not listed here leaves the
                    ' column unset (DBNull), which is written as ''.
                    Select Case dr.Cells(4).Value
                        Case "AutoIncrement"
                            SQLstr.Item(dr.Cells(0).Value) = dr.Cells(2).Value + dt.Rows.Count
                        Case "yyyy-MM-dd"
                            Try
                                SQLstr.Item(dr.Cells(0).Value) = Make_Date(rnd, min, max, dr.Cells(4).Value)
                            Catch ex As Exception
                                min = "1900-01-01"
                                max = "2100-12-31"
                                SQLstr.Item(dr.Cells(0).Value) = Make_Date(rnd, min, max, dr.Cells(4).Value)
                                dr.Cells(2).Value = min
                                dr.Cells(3).Value = max
                            End Try
                        Case "半角英数字のみ"
                            SQLstr.Item(dr.Cells(0).Value) = Make_LeterInteger(rnd, CLng(min), CLng(max))
                        Case "半角英字のみ"
                            SQLstr.Item(dr.Cells(0).Value) = Make_Letter(rnd, CLng(min), CLng(max))
                        Case "半角数字のみ"
                            ' Only a DBNull minimum gets the default 0, while the maximum defaults
                            ' to 65536 when DBNull or empty.
                            If dr.Cells(2).Value Is DBNull.Value Then
                                min = 0
                            End If
                            If dr.Cells(3).Value Is DBNull.Value OrElse dr.Cells(3).Value = "" Then
                                max = &H10000
                            End If
                            SQLstr.Item(dr.Cells(0).Value) = Make_Long(rnd, min, max)

                        Case "電話番号"
                            SQLstr.Item(dr.Cells(0).Value) = Make_TEL(rnd)
                        Case "メルアド"
                            SQLstr.Item(dr.Cells(0).Value) = Make_Address(rnd)
                        Case "URL"
                            SQLstr.Item(dr.Cells(0).Value) = Make_URL(rnd)
                        Case "氏名"
                            SQLstr.Item(dr.Cells(0).Value) = Make_Name(rnd)
                        Case "名字"
                            SQLstr.Item(dr.Cells(0).Value) = Make_Myouji(rnd)
                        Case "名前"
                            SQLstr.Item(dr.Cells(0).Value) = Make_NameOnly(rnd)
                    End Select
            End Select

            '値を構成(Valueは一時的変数を使う)
            If Value = "" And dr.Cells(1).Value = "DATETIME" Then
                Value = Value & "'" & Format(SQLstr.Item(dr.Cells(0).Value), "yyyy-MM-dd") & "'"
            ElseIf Value = "" Then
                Value = Value & "'" & Replace(SQLstr.Item(dr.Cells(0).Value) & "", "'", "''") & "'"
            ElseIf dr.Cells(1).Value = "DATETIME" Then
                Value = Value & ",'" & Format(SQLstr.Item(dr.Cells(0).Value), "yyyy-MM-dd") & "'"
            Else
                Value = Value & ",'" & Replace(SQLstr.Item(dr.Cells(0).Value) & "", "'", "''") & "'"
            End If
        Next dr
        ' Adding the row here is what moves dt.Rows.Count forward for AutoIncrement on the next
        ' call.
        dt.Rows.Add(SQLstr)
        SQLstring &= Field & ") VALUES(" & Value & ");"

    End Sub


#Region "フィールド作成共有関数"

    ''' <summary>
    ''' Scales the decimal range to integers. Both bounds are multiplied by 10 to the power of the
    ''' longer fraction length (capped at 18), an integer is drawn, and the result is divided back.
    ''' Example: min 1.5 and max 3.25 give base 100 and bounds 150 and 325, and a draw of 212
    ''' returns 2.12. The result never reaches max.
    ''' </summary>
    Private Function Make_Real(ByVal rnd As Integer, ByVal min As String, ByVal Max As String) As String
        Dim a2 As Long

        'maxとminの小数点の長さを探す
        Dim minD As Integer
        If InStr(min, ".") <> 0 Then
            Dim loopString As String = min
            Dim searchPosition As Integer = InStr(min, ".")
            ' InStr is one-based, so its result is the zero-based index just past the dot, and
            ' Substring from there gives the fraction digits.
            minD = loopString.Substring(searchPosition).Length
        Else
            minD = 0
        End If

        Dim maxD As Integer
        If InStr(Max, ".") <> 0 Then
            Dim loopString As String = Max
            Dim searchPosition As Integer = InStr(Max, ".")
            maxD = loopString.Substring(searchPosition).Length
        Else
            maxD = 0
        End If
        '件数の長い方を四捨五入桁数に設定
        Dim base As Long
        Dim sdd As Integer
        If minD > maxD Then sdd = minD Else sdd = maxD
        If sdd > 18 Then sdd = 18
        base = CLng(10 ^ sdd)

        a2 = min * base
        Dim a1 As Long
        ' If max times base does not fit in a Long, the upper bound falls back to 65536 and the
        ' divisor to 10000, while the lower bound keeps its original scaling.
        Try
            a1 = Max * base
        Catch ex As Exception
            a1 = &H10000
            base = 10000
        End Try

        Return CStr(Me.Make_Long(rnd, a2, a1) / base)
    End Function

    ''' <summary>
    ''' Builds a number shaped like 0dd-ddd-dddd. It is a leading 0 plus 2 or 3 digits, then 3 or 4
    ''' digits, then 4 digits. Each group comes from its own Random seeded by the first one, so the
    ''' same rnd always gives the same number.
    ''' </summary>
    Private Function Make_TEL(ByVal rnd As Integer) As String
        Dim srnd As New System.Random(rnd)
        Dim rnd1 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd2 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd3 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd4 As New System.Random(srnd.Next(1000, 10000))
        Dim r1 As Integer = srnd.Next(1, 3)   '国内番号
        Dim r2 As Integer = rnd1.Next(2, 4)   '市外局番
        Dim r3 As Integer = 3      '末尾
        Dim TelString As String = "0"
        Dim tel1 As String = ""
        Dim tel2 As String = ""
        Dim i As Integer
        ' For loops include both ends, so r1 = 1 adds two digits and r1 = 2 adds three.
        For i = 0 To r1
            TelString = TelString & CStr(rnd2.Next(0, 10))
        Next i
        For i = 0 To r2
            tel1 = tel1 & CStr(rnd3.Next(0, 10))
        Next i
        For i = 0 To r3
            tel2 = tel2 & CStr(rnd4.Next(0, 10))
        Next i
        Return TelString & "-" & tel1 & "-" & tel2
    End Function

    Private Function Make_URL(ByVal rnd As Integer) As String
        Dim UrlArray() As String = {"http://www", "https://www", "http://"}

        Dim Mojiretu() As String = {"A", "B", "C", "D", "E", "F", "G", _
                                    "H", "I", "J", "K", "L", "M", "N", _
                                    "O", "P", "Q", "R", "S", "T", "U", _
                                    "V", "W", "X", "Y", "Z", "a", "b", _
                                    "c", "d", "e", "f", "g", "h", "i", _
                                    "j", "k", "l", "m", "n", "o", "p", _
                                    "q", "r", "s", "t", "u", "v", "w", _
                                    "x", "y", "z", "1", "2", "3", "4", _
                                    "5", "6", "7", "8", "9", "0"}
        Dim srnd As New System.Random(rnd)
        Dim rnd1 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd2 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd3 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd4 As New System.Random(srnd.Next(1000, 10000))
        Dim r1 As Integer = srnd.Next(4, 10)    'コード長
        Dim r2 As Integer = rnd1.Next(3, 6)    'コード長
        Dim r3 As Integer = rnd4.Next(1, 4)    'コード長

        '最初のURL作成
        Dim UrlString As String = ""
        Dim SenderString As String = ""
        For i = 0 To r1
            UrlString = UrlString & Mojiretu(rnd2.Next(0, Mojiretu.Length))
        Next i
        '送信者アドレス部分作成
        For k = 0 To r3
            For i = 0 To r2
                SenderString = SenderString & Mojiretu(rnd3.Next(0, Mojiretu.Length))
            Next i
            SenderString = SenderString & "/"
        Next k

        Dim Scheme As String = UrlArray(rnd4.Next(0, 3))
        Return Scheme & If(Scheme.EndsWith("/"), "", ".") & UrlString & "/" & SenderString
    End Function
    Private Function Make_Address(ByVal rnd As Integer) As String
        Dim UrlArray() As String = {".com", ".co.jp", ".ne.jp", ".or.jp"}

        Dim Mojiretu() As String = {"A", "B", "C", "D", "E", "F", "G", _
                                    "H", "I", "J", "K", "L", "M", "N", _
                                    "O", "P", "Q", "R", "S", "T", "U", _
                                    "V", "W", "X", "Y", "Z", "a", "b", _
                                    "c", "d", "e", "f", "g", "h", "i", _
                                    "j", "k", "l", "m", "n", "o", "p", _
                                    "q", "r", "s", "t", "u", "v", "w", _
                                    "x", "y", "z", "1", "2", "3", "4", _
                                    "5", "6", "7", "8", "9", "0"}
        Dim srnd As New System.Random(rnd)
        Dim rnd1 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd2 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd3 As New System.Random(srnd.Next(1000, 10000))
        Dim rnd4 As New System.Random(srnd.Next(1000, 10000))
        Dim r1 As Integer = srnd.Next(4, 10)    'コード長
        Dim r2 As Integer = rnd1.Next(3, 6)    'コード長
        Dim r3 As Integer = 3    'コード長

        Dim sratu1 As String = ""
        Dim sratu2 As String = ""
        Dim sratu3 As String = ""
        'レターの羅列をもじる
        For i = 0 To r1
            sratu1 = sratu1 & Mojiretu(rnd2.Next(0, Mojiretu.Length))
        Next i
        For i = 0 To r2
            sratu2 = sratu2 & Mojiretu(rnd3.Next(0, Mojiretu.Length))
        Next i

        sratu3 = sratu3 & UrlArray(rnd4.Next(0, 4))

        Return sratu1 & "@" & sratu2 & sratu3

    End Function
    ''' <summary>
    ''' Length runs from Min + 1 to Max characters. With Min 3 and Max 6, Next(0, 3) gives 0 to 2,
    ''' so the loop ends at 3 to 5 and yields 4 to 6 characters. Min equal to Max gives Min + 1
    ''' characters. Min above Max makes Next throw, and the button handler reports it.
    ''' </summary>
    Private Function Make_LeterInteger(ByVal rnd As Integer, ByVal Min As Integer, ByVal Max As Integer) As String
        Dim Mojiretu() As String = {"A", "B", "C", "D", "E", "F", "G", _
                                    "H", "I", "J", "K", "L", "M", "N", _
                                    "O", "P", "Q", "R", "S", "T", "U", _
                                    "V", "W", "X", "Y", "Z", "a", "b", _
                                    "c", "d", "e", "f", "g", "h", "i", _
                                    "j", "k", "l", "m", "n", "o", "p", _
                                    "q", "r", "s", "t", "u", "v", "w", _
                                    "x", "y", "z", "1", "2", "3", "4", _
                                    "5", "6", "7", "8", "9", "0"}
        Dim myRnd As New System.Random(rnd)
        Dim LetterString As String = ""
        Dim selectLetterNumber As Integer
        For i = 0 To Min + myRnd.Next(0, Max - Min)
            selectLetterNumber = myRnd.Next(0, Mojiretu.Length)
            LetterString = LetterString & Mojiretu(selectLetterNumber)
        Next i
        Return LetterString
    End Function
    ''' <summary>
    ''' Same length rule as Make_LeterInteger, drawing from the 52 letters only.
    ''' </summary>
    Private Function Make_Letter(ByVal rnd As Integer, ByVal Min As Integer, ByVal Max As Integer) As String
        Dim Mojiretu() As String = {"A", "B", "C", "D", "E", "F", "G", _
                                    "H", "I", "J", "K", "L", "M", "N", _
                                    "O", "P", "Q", "R", "S", "T", "U", _
                                    "V", "W", "X", "Y", "Z", "a", "b", _
                                    "c", "d", "e", "f", "g", "h", "i", _
                                    "j", "k", "l", "m", "n", "o", "p", _
                                    "q", "r", "s", "t", "u", "v", "w", _
                                    "x", "y", "z"}
        Dim myRnd As New System.Random(rnd)
        Dim LetterString As String = ""
        Dim selectLetterNumber As Integer
        For i = 0 To Min + myRnd.Next(0, Max - Min)
            selectLetterNumber = myRnd.Next(0, Mojiretu.Length)
            LetterString = LetterString & Mojiretu(selectLetterNumber)
        Next i
        Return LetterString
    End Function

    ''' <summary>
    ''' Picks a row with a seeded draw over the row count and returns its column 1; an empty lookup
    ''' table makes Rows(0) throw.
    ''' </summary>
    Private Function Make_Myouji(ByVal rnd As Integer) As String
        Return CStr(Myouji.Rows(Make_Long(rnd, 0, Myouji.Rows.Count))(1))
    End Function
    Private Function Make_NameOnly(ByVal rnd As Integer) As String
        ' Reseeds with a first draw below 65536 before picking, so the same rnd leads to a
        ' different index here than in Make_Myouji.
        Return CStr(Namae.Rows(Make_Long(Make_Long(rnd, 0, 65536), 0, Namae.Rows.Count))(1))
    End Function
    Private Function Make_Name(ByVal rnd As Integer) As String
        ' Surname and given name are joined by a space. Both indexes come from the first draw of a
        ' Random seeded with the same rnd.
        Return CStr(Myouji.Rows(Make_Long(rnd, 0, Myouji.Rows.Count))(1) & " " & Namae.Rows(Make_Long(rnd, 0, Namae.Rows.Count))(1))
    End Function
    '整数値の生成
    Private Function Make_Long(ByVal rnd As Integer, ByVal Min As Long, ByVal Max As Long) As String
        ' A new Random per call means the result depends only on rnd, Min and Max, so equal
        ' arguments always give equal values.
        Dim srnd As New System.Random(rnd)
        Dim r As Long
        ' Next takes Integer bounds with an exclusive upper bound, so Long values outside the
        ' Integer range throw, as does Min above Max. The failure goes to the button's handler,
        ' which shows it and stops.
        r = srnd.Next(Min, Max)
        Make_Long = r.ToString()
    End Function

    '日付型の生成
    Private Function Make_Date(ByVal rnd As Integer, ByVal Min As Date, ByVal Max As Date, ByVal FormatString As String) As String
        ' Picks a day offset below the day count: a 30-day range gives offsets 0 to 29, so Max
        ' itself is never returned. The Format round trip drops whatever the format leaves out,
        ' such as the time of day. Failures inside the body show a message and return an empty
        ' string instead of throwing.
        Dim srnd As Random
        Try
            Min = Format(Min, FormatString)
            Max = Format(Max, FormatString)
            Dim r As Long
            Dim referenceDate As Date
            r = DateDiff(DateInterval.Day, Min, Max)
            srnd = New Random(rnd)
            Dim x As Integer = srnd.Next(0, r)
            referenceDate = Min.AddDays(x)
            Make_Date = Format(referenceDate, FormatString)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Make_Date = ""
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Adds one definition row per table column except ROWID: the name in column 0 and the SQL type
    ''' name in column 1. BOOLEAN also gets a fixed range of 0 to 1, so its generator can draw
    ''' either value.
    ''' </summary>
    Private Sub Form_TestData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cols = op.GetFields(FileName, Table, False, False)
        For Each col In cols
            If col.Name <> "ROWID" Then
                With DataGridView1
                    .Rows.Add()
                    .Rows(col.Index).Cells(0).Value = col.Name
                    .Rows(col.Index).Cells(1).Value = SQLite.Data.ToStrings(col.DataType, 0, SQLite.Field.DBType.SQLite)
                    If col.DataType = SQLite.Data.Type.BOOLEAN Then
                        .Rows(col.Index).Cells(2).Value = 0
                        .Rows(col.Index).Cells(3).Value = 1
                    End If
                End With
            End If
        Next

        Label3.Text = Table

        ' The lookup tables come from IntelliSense.db in the application folder, through a
        ' separate SQLiteOperation with an empty password.
        Dim opt As New SQLiteOperation("", Foreign)
        Myouji = opt.OpenTable(Application.StartupPath & "\IntelliSense.db", "名字テーブル", 0, False, "").Tables(0)
        Namae = opt.OpenTable(Application.StartupPath & "\IntelliSense.db", "名前テーブル", 0, False, "").Tables(0)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After confirmation, inserts NumericUpDown1.Value generated rows. The accumulated INSERT text
    ''' runs every max(1, count / 100) rows and on the last row. Then the table view in Form_Tables
    ''' is refreshed and the form closes.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If MsgBox("テーブル[" & Table & "]に" & CStr(NumericUpDown1.Value) & "件のデータを追加します。" & vbCrLf & _
               "よろしいですか？", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            '下処理(不要カラムの削除)
            Dim ds As DataSet = op.RunSQL(FileName, "SELECT * FROM [" & Replace(Table, "]", "]]") & "] WHERE 1 <> 1;", Nothing)
            ' Same empty-schema table as in the preview. It keeps every generated row, so
            ' AutoIncrement keeps counting across batches.
            Dim dt As DataTable = ds.Tables(0)
            If dt.Columns("ROWID") IsNot Nothing Then
                dt.Columns.Remove(dt.Columns("ROWID"))
            End If

            ' Same clock-based seed as the preview, so with unchanged settings a preview and an
            ' insert in the same second of the month produce the same first rows.
            Dim rnd As Integer = Format(Now, "MMss")
            Dim SQLstring As String = ""
            With My.Forms.Form_ProgressBar
                Dim nowCount As Integer = -1
                Dim MaxCount As Integer = dt.Rows.Count
                '(追加)プログレスバー
                .Text = Table & "にデータを追加中・・・"
                .Show()
                For i As Integer = 0 To CLng(NumericUpDown1.Value) - 1
                    nowCount = nowCount + 1
                    ' nowCount is the number of rows already made, so the bar shows progress
                    ' before this row: with 200 rows, i = 50 shows 25.
                    .ProgressBar1.Value = nowCount / NumericUpDown1.Value * 100
                    .Label1.Text = CStr(nowCount) & "件/" & CStr(NumericUpDown1.Value) & "件 完了"
                    ' Processes pending window messages so the progress form can repaint while
                    ' this loop runs.
                    Application.DoEvents()
                    Try
                        ' On failure the statements made since the last run are dropped; batches
                        ' already run are not undone here.
                        MakeSQL(rnd, dt, SQLstring)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        Exit For
                    End Try
                    'SQL実行
                    If i Mod Math.Max(1L, CLng(NumericUpDown1.Value / 100)) = 0 Or CLng(NumericUpDown1.Value) - 1 = i Then
                        Dim result As String = op.RunQuery(FileName, SQLstring, True)
                        ' RunQuery reports success as the text "True". Anything else is shown as
                        ' the error and ends the loop.
                        If result = "True" Then
                            SQLstring = ""
                        Else
                            '異常終了したら終了
                            MsgBox(result, MsgBoxStyle.Exclamation)
                            Exit For
                        End If
                    End If
                Next
                ' Mono's form drops a Close while another modal form (this dialog) is active, so the
                ' progress form would stay on top: under Mono it is disposed, as Close does on .NET.
                If OnMono Then .Dispose() Else .Close()
            End With

            'テーブルの中身を更新
            Dim selectedPage As TabPageEX = DirectCast(My.Forms.Form_Tables.TabControl1.SelectedTab, TabPageEX)
            ' Reopens the table selected in the main window's list so the new rows show. It reads
            ' the first selected item, so an item must be selected there.
            Call OpenTables(selectedPage, selectedPage.TableList.SelectedItems(0).Text)
            Me.Close()
        End If
    End Sub
End Class
