''' <summary>
''' Picks two tables of the open databases (ComboBox1/2 and ComboBox3/4) and an optional WHERE,
''' then opens their comparison in Form_TableMatch.
''' </summary>
Public Class Dialog_TableMacth

    ''' <summary>
    ''' Open databases in the order of Form_Tables' tabs.
    ''' </summary>
    Private DBs As New List(Of TabPageEX)

    Private Sub Dialog_TableMacth_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both database lists and DBs are filled together in tab order, so index i in ComboBox1,
        ' ComboBox3 and DBs refers to the same tab.
        For Each tp As TabPageEX In Form_Tables.TabControl1.TabPages
            DBs.Add(tp)
            ComboBox1.Items.Add(tp.SQLiteFileName)
            ComboBox3.Items.Add(tp.SQLiteFileName)
        Next
        If DBs.Count = 0 Then
            MsgBox("比較するデータベースを開いてから実行してください。", MsgBoxStyle.Information)
            ' Close is queued with BeginInvoke, so it runs after Load has finished.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If
        ' SelectedIndex is -1 when no tab is selected, and Math.Max falls back to the first
        ' database. Both sides start on the same database, and setting each index fires the
        ' handler that fills its table list.
        Dim i As Integer = Math.Max(0, Form_Tables.TabControl1.SelectedIndex)
        ComboBox1.SelectedIndex = i
        ComboBox3.SelectedIndex = i
    End Sub

    ''' <summary>
    ''' A chosen database fills the table list under it.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboBox3.SelectedIndexChanged
        ' DBs is indexed by the combo's position, which works because both were filled in the same
        ' order.
        Dim tb As TabPageEX = DBs(sender.SelectedIndex)
        ' ComboBox1 fills ComboBox2, and ComboBox3 fills ComboBox4.
        Dim target As ComboBox = If(sender Is ComboBox1, ComboBox2, ComboBox4)
        target.Items.Clear()
        Dim SQ As New SQLiteOperation(tb.Password, Foreign)
        Dim Tables As List(Of String) = SQ.GetTables(tb.SQLiteFileName)
        If Tables IsNot Nothing Then target.Items.AddRange(Tables.ToArray)
        ' The first table is preselected. An empty list leaves the text "", which OK rejects.
        If target.Items.Count > 0 Then target.SelectedIndex = 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ComboBox2.Text = "" Or ComboBox4.Text = "" Then
            MsgBox("比較するテーブルを選択してください。", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim db1 As TabPageEX = DBs(ComboBox1.SelectedIndex)
        Dim db2 As TabPageEX = DBs(ComboBox3.SelectedIndex)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
        ' This dialog closes first, and the comparison window opens with Show, so it stays open on
        ' its own after this dialog is gone. The trimmed TextBox1 is passed as the WHERE text.
        Dim FRM As New Form_TableMatch(db1.SQLiteFileName, ComboBox2.Text, db1.Password, db2.SQLiteFileName, ComboBox4.Text, db2.Password, Trim(TextBox1.Text))
        FRM.Show()
    End Sub
End Class
