''' <summary>
''' A dialog that takes an SQL statement in a RichTextBoxEx set up by SetKeywords for SQLite and
''' reports OK or Cancel through DialogResult. It works with one shared IntelliSense popup,
''' Form_IntelliSense, and with shared list globals. On activation it resets those lists and rebinds
''' the popup grid. Closing, clicking or losing focus releases the popup from its owner. KeyDown
''' passes keys to InsertIntelliSense and handles select-all, undo and redo. KeyUp decides when to
''' show the popup, and the IME events set a flag that holds it back while text is still being
''' composed.
''' </summary>
Public Class Dialog_SQLInputBox

    ''' <summary>
    ''' True from OnImeComposition until OnImeEndComposition; KeyUp reads it so the popup is not
    ''' shown while the IME is still converting input.
    ''' </summary>
    Private IME_Composition As Boolean = False

    Public Sub New()
        InitializeComponent()
        SetKeywords(RichTextBoxEx1, "SQLite")

    End Sub
    ''' <summary>
    ''' Puts the prompt in Label1 and the title in the caption; the parameterless constructor leaves
    ''' both at their designer values.
    ''' </summary>
    Public Sub New(ByVal prompt As String, ByVal title As String)
        InitializeComponent()

        Me.Text = title
        Label1.Text = prompt

        SetKeywords(RichTextBoxEx1, "SQLite")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Button1 confirms and Button2 cancels; the caller tells them apart by DialogResult.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog_SQLInputBox_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Clears the shared table and field lists and the view filter each time this dialog
        ' becomes active, since the same IntelliSense state is used by other forms.
        IntelliSenseTableList = Nothing
        intelliSenseFieldList = Nothing

        If IntelliSenseView IsNot Nothing Then
            IntelliSenseView.RowFilter = Nothing
        End If

        'Win7だと項目数が5件以下の場合にカラム幅が引き延ばされて表示されるので、ビューではなくテーブルを設定
        If IntelliSenseDt IsNot Nothing Then
            Form_IntelliSense.DataGridView1.DataSource = IntelliSenseDt
        End If
    End Sub

    Private Sub Dialog_SQLInputBox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only the form that owns the popup hides and detaches it; Opacity 0 hides the popup
        ' without closing it, and the Move handler treats Opacity 1 as "popup showing".
        If Form_IntelliSense.Owner Is Me Then
            Form_IntelliSense.Opacity = 0
            Form_IntelliSense.Owner = Nothing
        End If
    End Sub

    Private Sub Dialog_SQLInputBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With RichTextBoxEx1
            .Font = EditorFont
            .LanguageOption = RichTextBoxLanguageOptions.UIFonts
            .AllowDrop = True
            .Focus()
        End With

    End Sub

    Private Sub Dialog_SQLInputBox_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' While the popup is visible, calling ShowIntelliSense again with key code 0 keeps it
        ' placed next to the moved dialog.
        If Form_IntelliSense.Opacity = 1 Then ShowIntelliSense(RichTextBoxEx1, 0, Me, "SQLite")
    End Sub

    Private Sub RichTextBoxEx1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBoxEx1.Click
        If Form_IntelliSense.Owner IsNot Nothing Then
            Form_IntelliSense.Owner.RemoveOwnedForm(Form_IntelliSense)
        End If
    End Sub

    Private Sub RichTextBoxEx1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBoxEx1.KeyDown
        ' When InsertIntelliSense returns True, the key was used by the popup, so it is suppressed
        ' and never reaches the text box.
        e.SuppressKeyPress = InsertIntelliSense(sender, e.KeyCode)

        Select Case True
            Case e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A
                'キーボードからCtrl+Aが入力された場合
                RichTextBoxEx1.SelectAll()
                Exit Sub
        End Select

        Select Case True
            Case RichTextBoxEx1.IsDisposed
                Exit Sub
            Case e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A
                'キーボードからCtrl+Aが入力された場合
                RichTextBoxEx1.SelectAll()
            ' CtrlKeyDown reads the live keyboard state rather than e.Modifiers, so Z or Y with
            ' Ctrl plus another modifier also counts.
            Case e.KeyCode = Keys.Z AndAlso My.Computer.Keyboard.CtrlKeyDown  'Win7のバグ対応(64px) 2010/06/06
                RichTextBoxEx1.Undo()
            Case e.KeyCode = Keys.Y AndAlso My.Computer.Keyboard.CtrlKeyDown
                RichTextBoxEx1.Redo()
        End Select
    End Sub

    Private Sub RichTextBoxEx1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBoxEx1.KeyUp
        With RichTextBoxEx1
            If UseIntelliSense And .SelectionStart > 0 Then
                If (.ImeMode = Windows.Forms.ImeMode.Off Or .ImeMode = Windows.Forms.ImeMode.NoControl) And ((e.KeyCode = Keys.OemPeriod And e.Modifiers = Keys.None) Or e.KeyCode = Keys.Decimal) Then
                    '半角の場合ピリオドキーまたはテンキーのドットでテーブル名を取得
                    Dim textBuf As String() = .Text.Substring(0, .SelectionStart).Split(" ")
                    If textBuf.Length > 0 Then
                        ' The word just before the period is taken, and its last character (the
                        ' period) is dropped. For example, "FROM [t1]." gives "[t1]" and then
                        ' "t1". "FROM a,[t1]." gives "a,[t1]"; it keeps its brackets, because it
                        ' does not start with "[", and the comma cut leaves "[t1]".
                        Dim tableName As String = textBuf(textBuf.Length - 1)
                        tableName = tableName.Substring(0, tableName.Length - 1)
                        If tableName.StartsWith("[") And tableName.EndsWith("]") Then tableName = tableName.Substring(1, tableName.Length - 2)
                        If InStr(tableName, ",") Then
                            tableName = tableName.Substring(InStrRev(tableName, ","))
                        End If
                    End If
                Else
                    If IME_Composition Then Exit Sub   'IMEで変換中の場合はIntelliSense表示を実行しない

                    'キー入力がテキストエレメント（文字列）である場合
                    Dim intKeyASC As Integer = -999
                    ' Shift+5 ('%') and a caret placed just after '*' or '%' leave intKeyASC at
                    ' -999, so no search is made for the typed key.
                    Select Case True
                        Case e.KeyCode = Keys.D5 AndAlso e.Modifiers = Keys.Shift
                            intKeyASC = -999
                        Case .SelectionStart > 0 AndAlso (.Text.Substring(.SelectionStart - 1, 1) = "*" Or .Text.Substring(.SelectionStart - 1, 1) = "%")
                            'ワイルドカードの後にsel_startがある時は検索しない
                            intKeyASC = -999
                        Case Else
                            'IntelliSense検索のために押されたキーのコードを記憶
                            intKeyASC = e.KeyCode
                    End Select
                    If Not (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down) Then
                        '[F1]キーが押された場合
                        If e.KeyCode = Keys.F1 Then
                            ' F1 shows the table list no matter what comes before the caret.
                            ShowTableIntelliSense(RichTextBoxEx1, Me)
                        ElseIf Not My.Computer.Keyboard.CtrlKeyDown AndAlso .Text.Substring(.SelectionStart - 1, 1) <> ";" AndAlso .Text.Substring(0, .SelectionStart).EndsWith(vbLf) = False AndAlso Not (e.KeyCode = Keys.ShiftKey) Then
                            ' Reached only when Ctrl is up, the character before the caret is not
                            ' ';', the text before the caret does not end in a line feed, and the
                            ' key was not Shift alone.
                            ShowIntelliSense(sender, intKeyASC, Me, "SQLite")
                        End If
                    End If
                End If

            Else
                Form_IntelliSense.RemoveOwnedForm(Form_IntelliSense)
            End If
        End With
    End Sub

    Private Sub RichTextBoxEx1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBoxEx1.LostFocus
        If Form_IntelliSense.Owner IsNot Nothing Then
            Form_IntelliSense.Owner.RemoveOwnedForm(Form_IntelliSense)
        End If

    End Sub

    Private Sub RichTextBoxEx1_onImeComposition() Handles RichTextBoxEx1.OnImeComposition
        IME_Composition = True
    End Sub

    Private Sub RichTextBoxEx1_onImeEndComposition() Handles RichTextBoxEx1.OnImeEndComposition
        IME_Composition = False
    End Sub

    Private Sub RichTextBoxEx1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBoxEx1.TextChanged
        ' Replace collapses every ";;" pair. Setting Text raises TextChanged again, so ";;;"
        ' becomes ";;" and then ";", and the handler stops once the text no longer ends in ";;".
        If RichTextBoxEx1.Text.EndsWith(";;") Then RichTextBoxEx1.Text = Replace(RichTextBoxEx1.Text, ";;", ";")

    End Sub

End Class
