''' <summary>
''' Holds the user-interface message strings as overridable properties. Every default is Japanese
''' except LngChangeMsg, which is English. Assigning new text to a property replaces that message.
''' Texts that contain "%1" leave a slot for a name, search text or count, which is filled in before
''' display. Nothing in this class does that filling.
''' </summary>
Public Class Class_Language
    ''' <summary>
    ''' TableTab and ViewTab are short tab labels ("table list" and "view list") with no
    ''' placeholder.
    ''' </summary>
    Private _TableTab As String = "テーブル一覧"
    Public Property TableTab() As String
        Get
            Return _TableTab
        End Get
        Set(ByVal Value As String)
            _TableTab = Value
        End Set
    End Property

    Private _ViewTab As String = "ビュー一覧"
    Public Property ViewTab() As String
        Get
            Return _ViewTab
        End Get
        Set(ByVal Value As String)
            _ViewTab = Value
        End Set
    End Property

    ''' <summary>
    ''' The text reads "%1 is already open". %1 sits where the item's name goes.
    ''' </summary>
    Private _Openning As String = "%1はすでに開いています。"
    Public Property Openning() As String
        Get
            Return _Openning
        End Get
        Set(ByVal Value As String)
            _Openning = Value
        End Set
    End Property

    ''' <summary>
    ''' In a VB literal "\n" is two characters, a backslash and an n, not a line break. The text
    ''' stays that way unless whatever shows it converts the pair.
    ''' </summary>
    Private _SaveMsg As String = "%1は変更されています。\n変更を保存しますか？"
    Public Property SaveMsg() As String
        Get
            Return _SaveMsg
        End Get
        Set(ByVal Value As String)
            _SaveMsg = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the only default in English, so it appears in English even while the other messages
    ''' are Japanese.
    ''' </summary>
    Private _LngChangeMsg As String = "Please restart WelriTec to enable the language setting."
    Public Property LngChangeMsg() As String
        Get
            Return _LngChangeMsg
        End Get
        Set(ByVal Value As String)
            _LngChangeMsg = Value
        End Set
    End Property

    Private _Saerch As String = "検索"
    Public Property Saerch() As String
        Get
            Return _Saerch
        End Get
        Set(ByVal Value As String)
            _Saerch = Value
        End Set
    End Property

    Private _Replace As String = "置換"
    Public Property Replace() As String
        Get
            Return _Replace
        End Get
        Set(ByVal Value As String)
            _Replace = Value
        End Set
    End Property

    ''' <summary>
    ''' KoreijouUP, KoreijouDown and Arimasen form a set meaning "%1 was not found further up",
    ''' "further down" and "any further". In each, %1 is the searched-for text.
    ''' </summary>
    Private _KoreijouUP As String = "これ以上上に%1は見つかりませんでした。"
    Public Property KoreijouUP() As String
        Get
            Return _KoreijouUP
        End Get
        Set(ByVal Value As String)
            _KoreijouUP = Value
        End Set
    End Property

    Private _KoreijouDown As String = "これ以上下に%1は見つかりませんでした。"
    Public Property KoreijouDown() As String
        Get
            Return _KoreijouDown
        End Get
        Set(ByVal Value As String)
            _KoreijouDown = Value
        End Set
    End Property

    Private _Arimasen As String = "これ以上%1は見つかりませんでした。"
    Public Property Arimasen() As String
        Get
            Return _Arimasen
        End Get
        Set(ByVal Value As String)
            _Arimasen = Value
        End Set
    End Property

    ''' <summary>
    ''' Break tells the user to press the Pause/Break key to stop. Tyuudan, below, reports that
    ''' processing was interrupted.
    ''' </summary>
    Private _Break As String = "中止するにはPause/Breakキーを押してください。"
    Public Property Break() As String
        Get
            Return _Break
        End Get
        Set(ByVal Value As String)
            _Break = Value
        End Set
    End Property

    Private _Tyuudan As String = "処理を中断しました。"
    Public Property Tyuudan() As String
        Get
            Return _Tyuudan
        End Get
        Set(ByVal Value As String)
            _Tyuudan = Value
        End Set
    End Property

    ''' <summary>
    ''' SelectionSearch asks whether to find every match in the selection and has no placeholder.
    ''' TableSeach's text asks whether to replace all matches inside %1.
    ''' </summary>
    Private _SelectionSearch As String = "選択範囲で一致する文字列をすべて検索しますか？"
    Public Property SelectionSearch() As String
        Get
            Return _SelectionSearch
        End Get
        Set(ByVal Value As String)
            _SelectionSearch = Value
        End Set
    End Property

    Private _TableSeach As String = "%1内でマッチする文字列をすべて置換しますか？"
    Public Property TableSeach() As String
        Get
            Return _TableSeach
        End Get
        Set(ByVal Value As String)
            _TableSeach = Value
        End Set
    End Property

    Private _CloseTableMsg As String = "テーブルを閉じてから再度実行してください。"
    Public Property CloseTableMsg() As String
        Get
            Return _CloseTableMsg
        End Get
        Set(ByVal Value As String)
            _CloseTableMsg = Value
        End Set
    End Property

    ''' <summary>
    ''' DeleteMsg names a single item through %1. DeleteTablesMsg asks about "these tables" and
    ''' names none.
    ''' </summary>
    Private _DeleteMsg As String = "%1を削除しますか？"
    Public Property DeleteMsg() As String
        Get
            Return _DeleteMsg
        End Get
        Set(ByVal Value As String)
            _DeleteMsg = Value
        End Set
    End Property

    Private _DeleteTablesMsg As String = "これらのテーブルを削除しますか？"
    Public Property DeleteTablesMsg() As String
        Get
            Return _DeleteTablesMsg
        End Get
        Set(ByVal Value As String)
            _DeleteTablesMsg = Value
        End Set
    End Property

    ''' <summary>
    ''' %1 is a count. With %1 set to 3, the text reads "3個置換しました" ("replaced 3").
    ''' </summary>
    Private _ReplacedMsg As String = "%1個置換しました。"
    Public Property ReplacedMsg() As String
        Get
            Return _ReplacedMsg
        End Get
        Set(ByVal Value As String)
            _ReplacedMsg = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the plain "%1 was not found" message, without the direction words of the three
    ''' earlier not-found texts.
    ''' </summary>
    Private _Searchfailure As String = "%1は見つかりませんでした。"
    Public Property Searchfailure() As String
        Get
            Return _Searchfailure
        End Get
        Set(ByVal Value As String)
            _Searchfailure = Value
        End Set
    End Property
End Class
