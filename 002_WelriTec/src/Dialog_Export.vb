''' <summary>
''' エクスポートするデータベース、テーブル、ファイル形式を選ぶ
''' </summary>
Public Class Dialog_Export
    ''' <summary>
    ''' Runs parallel to ComboBox1: entry i is the password for the i-th file name passed to the
    ''' constructor, so both lists must come in the same order.
    ''' </summary>
    Private Passwords As List(Of String)

    ''' <summary>
    ''' ComboBox1はファイルを渡された順に並べる。呼び出し元はその番号でパスワードを引く
    ''' </summary>
    Sub New(ByVal SQLiteFileNames As List(Of String), ByVal Pass As List(Of String))

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Passwords = Pass
        ComboBox1.Items.AddRange(SQLiteFileNames.ToArray)
        ' The format list starts on its first entry, so a format is chosen even if the user never
        ' touches it.
        ComboBox2.SelectedIndex = 0
        '選択中のデータベースを初期値にする
        If SQLiteFileNames.Count > 0 Then ComboBox1.SelectedIndex = Math.Max(SQLiteFileNames.IndexOf(Form_Main.SelectedDB), 0)
    End Sub

    ''' <summary>
    ''' Each change of database rebuilds both lists. Tables already picked in ListBox2 belong to the
    ''' old database, so that list is emptied and OK stays disabled until Button1 adds a table
    ''' again.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        'テーブル一覧を取得
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ' The password is taken by the same index as the file name, which is why ComboBox1 keeps
        ' the constructor's order.
        Dim OP As New SQLiteOperation(Passwords(ComboBox1.SelectedIndex), Foreign)
        Dim Tables As List(Of String) = OP.GetTables(ComboBox1.Text)
        ' A Nothing result leaves the table list empty instead of failing.
        If Tables IsNot Nothing Then ListBox1.Items.AddRange(Tables.ToArray)
        OK_Button.Enabled = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        For Each Table As String In ListBox1.SelectedItems
            ' The Contains check keeps ListBox2 free of duplicates; adding "a" twice leaves one
            ' "a".
            If Not ListBox2.Items.Contains(Table) Then ListBox2.Items.Add(Table)
        Next
        OK_Button.Enabled = ListBox2.Items.Count > 0
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The selection is copied to a list first, because removing items while enumerating
        ' SelectedItems would change the collection being walked.
        For Each Table As String In ListBox2.SelectedItems.Cast(Of String).ToList
            ListBox2.Items.Remove(Table)
        Next
        OK_Button.Enabled = ListBox2.Items.Count > 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
