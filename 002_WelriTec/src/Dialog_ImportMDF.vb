''' <summary>
''' MDFファイルを添付するSQL Serverへの接続情報と、読み込むテーブルを選ぶ
''' </summary>
Public Class Dialog_ImportMDF

    Public ReadOnly Property ConnectionString As String
        Get
            ' The string is rebuilt from the four text boxes on every read, so the table list and
            ' the caller always use what is typed at that moment. TextBox4 starts as the file
            ' passed to the constructor.
            Return GetConnectionString(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text)
        End Get
    End Property

    ''' <summary>
    ''' 一括インポート（すべてのテーブルを変換）のときTrue。テーブルを選ばずにOKできる
    ''' </summary>
    Public AllTables As Boolean

    Public ReadOnly Property SelectedTables As List(Of String)
        Get
            ' A new list of the selected names, in list order, built each time the property is
            ' read.
            Return ListBox1.SelectedItems.Cast(Of String).ToList
        End Get
    End Property

    Sub New(ByVal FileName As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        TextBox4.Text = FileName
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'テーブル一覧を取得
        ListBox1.Items.Clear()
        ' Tables are listed with the current connection settings; a Nothing result leaves the list
        ' empty.
        Dim Tables As List(Of String) = GetTables4mdf(ConnectionString)
        If Tables IsNot Nothing Then ListBox1.Items.AddRange(Tables.ToArray)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Without AllTables, OK needs at least one selected table. With AllTables the list may
        ' stay empty.
        If Not AllTables AndAlso ListBox1.SelectedItems.Count = 0 Then
            MsgBox("テーブルを選択してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
