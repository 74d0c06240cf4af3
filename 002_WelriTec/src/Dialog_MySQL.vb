Imports System.IO

''' <summary>
''' MySQL、SQL Server、postgreSQL、Oracleのサーバーからテーブルを読み込み、取り込み先を選ぶ
''' </summary>
Public Class Dialog_MySQL
    '取り込み先のデータベースのパスワード(ComboBox1と同じ順)
    Public Property Passwords As List(Of String)
    '選択したテーブル。テーブル名はサーバー上の名前
    Public Property MyDataSet As DataSet
    ''' <summary>
    ''' After OK, the caller reads these with Passwords and MyDataSet: the import mode and the
    ''' target SQLite file chosen in SetTarget.
    ''' </summary>
    Public Property ReadType As ImportReader.ReadType
    Public Property SQLiteFileName As String = ""

    Private Sub Dialog_MySQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ComboBox1.Items.Count > 0 Then
            ' A selected database that is not in the list gives IndexOf -1, and Math.Max turns
            ' that into 0, so the first database is used instead.
            ComboBox1.SelectedIndex = Math.Max(ComboBox1.Items.IndexOf(Form_Main.SelectedDB), 0)
            RadioButton2.Checked = True
        Else
            'データベースを開いていないときは新規作成のみ
            RadioButton1.Checked = True
            RadioButton2.Enabled = False
        End If
        '追加先は選択中のデータベースのテーブル
        RadioButton3.Enabled = Form_Main.SelectedDB IsNot Nothing AndAlso ComboBox1.Items.Contains(Form_Main.SelectedDB)
    End Sub

    ''' <summary>
    ''' The three option buttons share this handler. The list is editable only for a new table, and
    ''' appending forces it back to the selected database; RadioButton3 is enabled only when that
    ''' database is listed.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
        ComboBox1.Enabled = RadioButton2.Checked
        If RadioButton3.Checked Then ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(Form_Main.SelectedDB)
    End Sub

    Private Sub ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click, ToolStripMenuItem2.Click, ToolStripMenuItem3.Click, ToolStripMenuItem4.Click
        ' The button's text becomes the server type that Button1 and OK switch on, so the menu
        ' item texts must match the Case strings exactly. The table list is cleared because names
        ' read from another server type no longer apply.
        ToolStripDropDownButton1.Text = CType(sender, ToolStripMenuItem).Text
        'ポートはpostgreSQLだけ、ホストはOracleでは使わない
        ToolStripTextBox1.Enabled = (ToolStripDropDownButton1.Text = "postgreSQL")
        ' The Oracle calls take no TextBox1 argument, and only the postgreSQL calls take the port.
        TextBox1.Enabled = (ToolStripDropDownButton1.Text <> "Oracle")
        ListBox1.Items.Clear()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'テーブル一覧を取得
        ListBox1.Items.Clear()
        Dim Tables As List(Of String) = Nothing
        Select Case ToolStripDropDownButton1.Text
            Case "MySQL"
                ' MySQL, SQL Server and postgreSQL get TextBox1 to TextBox4 in that order, with
                ' the port added for postgreSQL; Oracle gets TextBox2 to TextBox4.
                Tables = GetTables4MySQL(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text)
            Case "SQL Server"
                Tables = GetTables4SQLServer(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text)
            Case "postgreSQL"
                Tables = GetTables4postgre(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, ToolStripTextBox1.Text)
            Case "Oracle"
                Tables = GetTables4Ora(TextBox2.Text, TextBox3.Text, TextBox4.Text)
        End Select
        ListBox1.Items.AddRange(Tables.ToArray)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ListBox1.SelectedItems.Count = 0 Then
            MsgBox("テーブルを選択してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' A fresh DataSet is made on each OK, so tables from an earlier attempt that stopped
        ' partway are not kept.
        MyDataSet = New DataSet
        Try
            ' Each selected table is fetched separately, using the same connection fields.
            For Each Table As String In ListBox1.SelectedItems
                Dim ds As DataSet = Nothing
                Select Case ToolStripDropDownButton1.Text
                    Case "MySQL"
                        ds = GetDataSet4MySQL(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, Table)
                    Case "SQL Server"
                        ds = GetDataSet4SQLServer(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, Table)
                    Case "postgreSQL"
                        ds = GetDataSet4postgre(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, Table, ToolStripTextBox1.Text)
                    Case "Oracle"
                        ds = GetDataSet4Ora(TextBox2.Text, TextBox3.Text, TextBox4.Text, Table)
                End Select
                '読めなかったときはメッセージ表示済み
                If ds Is Nothing Then Exit Sub
                ' Only the first table of each result is used. It is copied because a DataTable
                ' can belong to only one DataSet, and it is renamed to the server table name, so
                ' selecting "a" and "b" gives MyDataSet tables "a" and "b".
                Dim dt As DataTable = ds.Tables(0).Copy
                dt.TableName = Table
                MyDataSet.Tables.Add(dt)
            Next
        Catch ex As Exception
            ' Any exception stops the whole import with its message, and the dialog stays open.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        ' The suggested name for a new database is TextBox4's text plus ".db", so "shop" gives
        ' "shop.db".
        If Not SetTarget(TextBox4.Text & ".db") Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' 取り込み先を決める。新しいデータベースは保存先を尋ね、既にあるファイルは消してから作る
    ''' </summary>
    Private Function SetTarget(ByVal DefaultName As String) As Boolean
        If RadioButton1.Checked Then
            ReadType = ImportReader.ReadType.NewDB
            Dim SFD As New SaveFileDialog
            SFD.Filter = SaveSQLiteExp
            SFD.FileName = DefaultName
            ' Cancelling the save dialog returns False, so OK leaves this dialog open.
            If SFD.ShowDialog = DialogResult.Cancel Then Return False
            SQLiteFileName = SFD.FileName
            If File.Exists(SQLiteFileName) Then
                Try
                    ' An existing file at the chosen path is deleted so the new database starts
                    ' empty. If the delete fails, the message is shown and the dialog stays open.
                    Kill(SQLiteFileName)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    Return False
                End Try
            End If
        ElseIf RadioButton2.Checked Then
            ReadType = ImportReader.ReadType.NewTable
            SQLiteFileName = ComboBox1.Text
        Else
            ' The remaining case is RadioButton3: rows are appended to a table of ComboBox1's
            ' database.
            ReadType = ImportReader.ReadType.AppendTable
            SQLiteFileName = ComboBox1.Text
        End If
        Return True
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
