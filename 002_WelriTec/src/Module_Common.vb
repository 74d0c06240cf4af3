' Holds the application-wide settings as public module fields, together with small helpers that
' read or change them. The settings include file paths under the startup folder, grid colors,
' editor options, file-dialog filters and feature flags. Language decides whether
' ChangeErrorComment rewrites SQLite error text into Japanese. LanguageClass is the shared object
' that LoadLanguage fills from an XML file and SaveLanguage writes back, so SaveLanguage needs it
' set first. The remaining helpers fill numbered placeholders in messages, switch the thread's UI
' culture, split strings, invert colors and end windowless Excel processes.
Imports System.Data.OracleClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports WelriTec.SQLite

Module Module_Common
    Public ancate As Boolean
    'インポートフラグ
    Public expLoad As Boolean = False
    ''' <summary>
    ''' ChangeErrorComment compares this with the exact text 日本語; any other value makes it return
    ''' the error text unchanged.
    ''' </summary>
    Public Language As String = "日本語"
    ''' <summary>
    ''' Ends with a backslash so a language file name can be appended directly.
    ''' </summary>
    Public LanguagePath As String = Application.StartupPath & "\lang\"
    ''' <summary>
    ''' Nothing until assigned; LoadLanguage replaces it only after a successful deserialize, and
    ''' SaveLanguage serializes whatever it currently holds.
    ''' </summary>
    Public LanguageClass As Class_Language

    Public SearchStr As List(Of String)

    Public blNew As String = "False"
    '----環境変数----
    '''SystemFileパス 
    Public SystemFile As String = Application.StartupPath & "\system\system.db"
    '''VersionUpフォルダパス 
    Public VersionUpFolder As String = Application.StartupPath & "\VersionUp"
    '''背景色 
    Public Clr_BG As Color
    '''グリッド線色 
    Public Clr_Grd As Color
    '''列色（奇数） 
    Public Clr_AL As Color
    '''列色（偶数） 
    Public Clr_CH As Color
    '''行色 
    Public Clr_RH As Color
    '''CellのCurrent色 
    Public Clr_CC As Color = Color.Blue
    '''RowiDを表示するかどうか 
    Public ShowROWID As Boolean = True
    '''レコード一覧での行数制限 
    Public LimitOffset As Integer
    '''デフォルトのフォント 
    Public DfltFnt As Drawing.Font
    '''デフォルトのフォント色 
    Public FntColor As Color = Color.Black
    '''シーケンシャル保存かどうか 
    Public SequentialSave As Boolean
    '''CopyDlgでのMoveStyle 
    Public MovStyle As MoveStyle
    'CopyDialogFormのcopytolistboxにD&D処理で送るための文字列配列 
    Public CopyString() As String
    '''レコード一覧表示数 
    Public Limit As String = "0"
    Public AutoOpenFiles As String
    Public Docking As Boolean = True
    Public UsePassword As Boolean = False
    Public MainPassword As String = ""
    '-----------------
    Public bla_s As String = "["
    Public bla_e As String = "]"
    Public Ver As String = "3"

    Public Cmp As String = "True"
    ''' <summary>
    ''' Holds semicolon-terminated key=value pairs in connection-string form.
    ''' </summary>
    Public Enc As String = "UTF8Encoding=False;UTF16Encoding=False;"
    Public Syn As String = "Normal"
    Public Foreign As Boolean = False
    Public Wrap As Boolean = True
    '''SQL入力欄のフォント（Nothingなら親のフォント）
    Public EditorFont As Font
    '''テキストエディタの設定
    Public TextEditorFontFamily As String = ""
    Public TextEditorFontSize As Single = 0
    Public TextEditorLocation As Point
    Public TextEditorSize As Size = New Size(400, 270)
    Public TextEditorWinState As FormWindowState = FormWindowState.Normal
    Public TextEditorWrap As Boolean = False
    Public TextEditorEncoding As Integer = 65001
    '''Mono で動いているか（Mono の WinForms の違いを埋める箇所で使う）
    Public ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    Public ShowBeforeFilterMsg As Boolean = True

    Public ExcelFieldStr As String = "#$"
    Public ExcelCommentStr As String = "#"

    ''' <summary>
    ''' Dialog filters use the FileDialog.Filter format: description|pattern pairs joined by |, with
    ''' several patterns in one entry separated by ;.
    ''' </summary>
    Public OpenSQLiteExp As String = "SQLite DataBase(*.db;*.db3;*.sqlite*)|*.db;*.db3;*.sqlite*|ALL files(*.*)|*.*"
    Public OpenMDBExp As String = "Microsoft Access mdb(*.mdb;*.accdb)|*.mdb;*.accdb"
    Public OpenExcelExp As String = "Microsoft Excel file(*.xls;*.xlsx;*.xlsm)|*.xls;*.xlsx;*.xlsm"
    Public OpenCSVExp As String = "CSVファイル(*.csv)|*.csv"
    Public OpenTextExp As String = "タブ区切りテキストファイル(*.txt)|*.txt"
    Public OpenXMLExp As String = "XML file(*.xml)|*.xml"
    Public OpenSQLExp As String = "SQL file(*.sql)|*.sql|ALL files(*.*)|*.*"
    Public OtherExp As String = ""
    Public OpenFDBExp As String = "FireBird DataBase(*.fdb)|*.fdb"
    Public OpenmdfExp As String = "MDFファイル(*.mdf)|*.mdf"

    Public ImportSQLiteExp As String = "SQLite DataBase(*.db;*.db3;*.sqlite*)|*.db;*.db3;*.sqlite*"
    Public SaveSQLiteExp As String = "SQLite DataBase(*.db)|*.db|SQLite3 DataBase(*.db3)|*.db3"
    Public SaveCSVExp As String = "CSV file(*.csv)|*.csv"
    Public SaveXMLExp As String = "XML file(*.xml)|*.xml"
    Public SaveSQLExp As String = "SQL file(*.sql)|*.sql"

    ''' <summary>
    ''' インポート可能なすべてのファイル
    ''' </summary>
    ''' <remarks></remarks>
    Public ImportExp As String = "インポート可能ファイル(*.csv;*.txt;*.xls;*.xlsx;*.mdb;*.accdb;*.xml;*.mdf;*.fdb;*.db;*.db3;*.sqlite*)|*.csv;*.txt;*.xls;*.xlsx;*.mdb;*.accdb;*.xml;*.mdf;*.fdb;*.db;*.db3;*.sqlite*"

    ''' <summary>
    ''' 簡易比較可能なすべてのファイル
    ''' </summary>
    ''' <remarks></remarks>
    Public HikakuExp As String = "比較可能ファイル(*.csv;*.txt;*.xls;*.xlsx;*.mdb;*.accdb;*.xml;*.mdf;*.fdb;*.db;*.db3;*.sqlite*)|*.csv;*.txt;*.xls;*.xlsx;*.mdb;*.accdb;*.xml;*.mdf;*.fdb;*.db;*.db3;*.sqlite*"

    Public Enum ReadType As Integer
        NewDB
        NEWTable
        PlusTable
    End Enum

    ''' <summary>
    ''' Members take implicit values 0 to 5 in declaration order, so inserting or reordering a
    ''' member changes the Integer value of every later one.
    ''' </summary>
    Public Enum DatabaseType As Integer
        SQLite
        MySQL
        SQLServer
        postgreSQL
        Access
        FireBird
    End Enum

    Public Enum MarkType As Integer
        DoubleQuotation
        None
    End Enum

    ''' <summary>
    ''' Explicitly numbered from 1, so the default value 0 of an unassigned MoveStyle variable such
    ''' as MovStyle is neither RIGHT nor DOWN.
    ''' </summary>
    Public Enum MoveStyle As Integer
        RIGHT = 1
        DOWN = 2
    End Enum

    Public NoUseReFilterFlg As Boolean = False
    Public MyDateTimeFormat As String = "yyyy-MM-dd"
    ''' <summary>
    ''' Five flags stored as the strings "True" and "False" rather than Booleans; only the third
    ''' starts as "True".
    ''' </summary>
    Public RunSQLChecked() As String = {"False", "False", "True", "False", "False"}

    Public FitFlg As Boolean = True
    Public VerUpFlg As Boolean = False
    Public csvType As MarkType = MarkType.DoubleQuotation
    Public AutoOpenFlg As Boolean = False
    Public WinMax As Boolean = True
    Public MoveNext As Boolean = False
    Public UseIntelliSense As Boolean = False
    Public IntelliSenseDt As System.Data.DataTable
    Public IntelliSenseView As System.Data.DataView
    Public IntelliSenseString As String
    Public IntelliSenseTableList As System.Data.DataTable
    Public intelliSenseFieldList As System.Data.DataTable
    Public wal As Boolean = False
    Public AutoVaccum As Boolean = False
    Public ShowStart As Boolean = False
    Public IsOpenTables As Boolean = False
    Public ImportType As Integer
    Public ImportHost As String
    Public ImportUser As String
    Public ImportDBname As String
    ''' <summary>
    ''' GetRowsValue subtracts this from Columns.Count to get the inclusive upper bound of its
    ''' column loop.
    ''' </summary>
    Public PlusColumnCount As Integer
    '文字列を分割してListに格納
    Public Function SplittoList(ByVal [Expression] As String, ByVal [Delimiter] As String) As List(Of String)
        Dim retList As New List(Of String)
        Dim arrBuf As String()
        arrBuf = Split([Expression], [Delimiter])
        For Each strBuf As String In arrBuf
            retList.Add(strBuf)
        Next
        Return retList
    End Function

    ''' <summary>
    ''' Declared as an extension on String. Each table entry is split on commas, element 0 being the
    ''' regex pattern and element 1 the replacement, so neither part may contain an ASCII comma.
    ''' Every entry is tried in order against the text left by the previous ones, so one message can
    ''' be rewritten more than once. Example: "no such table: users" matches "no such table: (.+)"
    ''' and becomes the Japanese sentence with $1 filled by users.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ChangeErrorComment(ByVal ErrorComment As String) As String
        Dim str As String
        If Language <> "日本語" Then Return ErrorComment
        Dim ListCha As New List(Of String)
        ListCha.Add("SQL logic error or missing database,SQL構文エラーまたはデータベースが見つかりません。")
        ' Entries built with vbCrLf match only two-line messages whose first line is the given
        ' text.
        ListCha.Add("database is locked" & vbCrLf & "database is locked,データベースがロックされています。")
        ListCha.Add("object name reserved for internal use: (.*),$1はシステムで予約された名前です。")
        ListCha.Add("AUTOINCREMENT is only allowed on an INTEGER PRIMARY KEY,AUTOINCREMENTはINTEGER PRIMARY KEYの場合のみ指定可能です。")
        ListCha.Add("table (.*) has more than one primary key,$1にはすでに主キーがあります。")
        ListCha.Add("File opened that is not a database file" & vbCrLf & "file is encrypted or is not a database,有効なSQLiteデータベースファイルではありません。")
        ListCha.Add("(\d+) values for (\d+) columns,フィールドは$2項目ですが、データは$1個です。")
        ListCha.Add("near ""(.+)"": syntax error,構文エラーがありました。 ""$1""")
        ListCha.Add("cannot modify (.+) because it is a view,$1はビューなので変更できません。")
        ListCha.Add("no such table: (.+),テーブル:""$1""が見つかりません。")
        ListCha.Add("a GROUP BY clause is required before HAVING,HAVINGの前にはGROUP BY句が必要です。")
        ListCha.Add("column (.+) is not unique,フィールド｢$1｣に同じ値が存在します。")
        ListCha.Add("table (.*) already exists,テーブル:""$1""はすでに存在します。")
        ListCha.Add("there is already table or index with this name: (.*),すでに $1 は存在します。")
        ListCha.Add("unrecognized token:(.*),$1は不正です。")
        ListCha.Add("duplicate column name:(.*),$1はすでに存在します。")
        ListCha.Add("no such column: (.+),フィールド：""$1""が見つかりません。")
        ListCha.Add("view (.+) may not be altered,ビュー：$1 は変更できません。")
        ListCha.Add("Abort due to constraint violation" & vbCrLf & "(.*)\.(.*) may not be NULL,フィールド $2 に対してNULL制約を設定できませんでした。")
        ListCha.Add("Abort due to constraint violation" & vbCrLf & "PRIMARY KEY must be unique,主キーはユニークでなければなりません。")
        ListCha.Add("table (.*) has no column named (.*),テーブル'$1'の中にフィールド'$2'が見つかりません。")
        ListCha.Add("autoincrement is only allowed on an integer primary key,AUTOINCREMENTはINTEGER PRIMARY KEYに対してのみ設定可能です。")
        ListCha.Add("Abort due to constraint violation" & vbCrLf & "foreign key constraint failed,外部キー制約違反の為、失敗しました。")
        str = ErrorComment

        For Each strBuf As String In ListCha
            If System.Text.RegularExpressions.Regex.IsMatch(str, Split(strBuf, ",")(0)) Then
                ' Regex.Replace rewrites every match in the string, not just the first, and the
                ' capture groups fill the $1 and $2 slots.
                str = System.Text.RegularExpressions.Regex.Replace(str, Split(strBuf, ",")(0), Split(strBuf, ",")(1))
            End If
        Next
        Return str
    End Function

    ''' <summary>
    ''' Replaces %1, %2 and so on with the arguments in order, then turns the two characters \n into
    ''' CRLF. Example: "Table %1: %2 rows\n" with "a" and "3" gives "Table a: 3 rows" plus a line
    ''' break. Declared without As, so the result is typed Object.
    ''' </summary>
    Public Function ChangeMessage(ByVal clsLang As String, ByVal ParamArray arg() As String)
        Dim str As String
        str = clsLang

        For i As Integer = 0 To arg.Length - 1
            str = Replace(str, "%" & i + 1, arg(i))
        Next
        str = Replace(str, "\n", vbCrLf)
        Return str
    End Function

    Public Sub KillProcess()
        Dim p As Process
        ' Ends every process named Excel whose MainWindowTitle is empty, so instances showing a
        ' main window are left running.
        For Each p In Process.GetProcessesByName("Excel")
            If p.MainWindowTitle = "" Then
                p.Kill()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each RGB channel becomes 255 minus itself and alpha is forced to 255; e.g. (10, 200, 255)
    ''' gives (245, 55, 0).
    ''' </summary>
    Public Function GetNotColor(ByVal orgColor As Color) As Color
        Dim r, g, b As Integer
        Dim nc As Color

        r = 255 - orgColor.R
        g = 255 - orgColor.G
        b = 255 - orgColor.B
        nc = Color.FromArgb(255, r, g, b)

        Return nc
    End Function

    Public Sub ChangeLaunguage(ByVal Lang As String)
        Dim ci As System.Globalization.CultureInfo
        ' Scans all cultures for one whose DisplayName equals Lang exactly and sets it as the
        ' calling thread's UI culture; if none matches, the culture is left unchanged.
        For Each ci In System.Globalization.CultureInfo.GetCultures _
        (System.Globalization.CultureTypes.AllCultures)

            If ci.DisplayName = Lang Then
                System.Threading.Thread.CurrentThread.CurrentUICulture = ci
                Exit For
            End If
        Next
    End Sub

    Public Sub SaveLanguage(ByVal filename As String)
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(Class_Language))
        ' FileMode.Create overwrites an existing file of that name.
        Dim myFile As New FileStream(filename, FileMode.Create)
        serializer.Serialize(myFile, LanguageClass)
        myFile.Close()
    End Sub

    Public Sub LoadLanguage(ByVal filename As String)
        Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(Class_Language))
        ' FileMode.Open throws if the file is missing; Finally closes the stream even when
        ' deserialization throws, and LanguageClass then keeps its previous value.
        Dim myFile As New FileStream(filename, FileMode.Open)
        Try
            LanguageClass = CType(serializer.Deserialize(myFile), Class_Language)
        Finally
            myFile.Close()
        End Try
    End Sub
End Module
