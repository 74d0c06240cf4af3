''' <summary>
''' Makes a view in the selected database. The tables come from ComboBox1 (several joined by
''' commas, as MultiSelectItem writes them) and are listed in ListView2. Fields double-clicked in
''' ListView3 become rows of DataGridView1 (table, field, alias). With more than one table,
''' ListView4 holds the conditions "[a].[x] = [b].[y]" that join them, and Dialog_SelectMainTable
''' picks the table the others are LEFT JOINed to. TextBox1 names the view.
''' </summary>
Public Class Form_CreateView

    Private TabEX As TabPageEX
    Private SQ As SQLiteOperation
    ''' <summary>
    ''' Field names of each table used so far.
    ''' </summary>
    Private Fields As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Table and field of each item of ComboBox2 and ComboBox3, by index.
    ''' </summary>
    Private FieldRefs As New List(Of String())

    Private Sub Form_CreateView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TabEX = Form_Tables.TabControl1.SelectedTab
        SQ = New SQLiteOperation(TabEX.Password, Foreign)
        Me.Text = Trim(TabEX.Text) & "にビューを作成"
        For Each lst As List(Of String) In {SQ.GetTables(TabEX.SQLiteFileName), SQ.GetViews(TabEX.SQLiteFileName)}
            If lst IsNot Nothing Then ComboBox1.Items.AddRange(lst.ToArray)
        Next
    End Sub

    ''' <summary>
    ''' Opens the list under ComboBox1 where several tables can be picked with Shift or Ctrl.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim m As New MultiSelectItem
        For Each s As String In ComboBox1.Items
            m.ListView1.Items.Add(s)
        Next
        m.StartPosition = FormStartPosition.Manual
        m.Location = ComboBox1.PointToScreen(New Point(0, ComboBox1.Height))
        m.Width = ComboBox1.Width
        m.ColumnHeader1.Width = m.ListView1.ClientSize.Width
        m.Show(Me)
    End Sub

    ''' <summary>
    ''' The known tables named in ComboBox1 make ListView2 and the choices of ComboBox2/3; field
    ''' rows and conditions of tables no longer named are dropped.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Dim Tables As New List(Of String)
        For Each s As String In Split(ComboBox1.Text, ",")
            If ComboBox1.Items.Contains(Trim(s)) AndAlso Not Tables.Contains(Trim(s)) Then Tables.Add(Trim(s))
        Next
        ListView2.Items.Clear()
        ListView3.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        FieldRefs.Clear()
        For Each t As String In Tables
            ListView2.Items.Add(t)
            If Not Fields.ContainsKey(t) Then Fields.Add(t, SQ.GetFieldNames(TabEX.SQLiteFileName, t))
            For Each f As String In Fields(t)
                FieldRefs.Add(New String() {t, f})
                ComboBox2.Items.Add("[" & t & "].[" & f & "]")
                ComboBox3.Items.Add("[" & t & "].[" & f & "]")
            Next
        Next
        For i As Integer = DataGridView1.Rows.Count - 1 To 0 Step -1
            If Not Tables.Contains(DataGridView1.Rows(i).Cells(0).Value) Then DataGridView1.Rows.RemoveAt(i)
        Next
        For i As Integer = ListView4.Items.Count - 1 To 0 Step -1
            Dim tg() As String = ListView4.Items(i).Tag
            If Not (Tables.Contains(tg(0)) And Tables.Contains(tg(1))) Then ListView4.Items.RemoveAt(i)
        Next
    End Sub

    Private Sub ListView2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        ListView3.Items.Clear()
        If ListView2.SelectedItems.Count = 0 Then Exit Sub
        For Each f As String In Fields(ListView2.SelectedItems(0).Text)
            ListView3.Items.Add(f)
        Next
    End Sub

    Private Sub ListView3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView3.DoubleClick
        For Each item As ListViewItem In ListView3.SelectedItems
            DataGridView1.Rows.Add(ListView2.SelectedItems(0).Text, item.Text, "")
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ComboBox2.SelectedIndex < 0 Or ComboBox3.SelectedIndex < 0 Then Exit Sub
        Dim item As ListViewItem = ListView4.Items.Add(ComboBox2.Text & " = " & ComboBox3.Text)
        item.Tag = New String() {FieldRefs(ComboBox2.SelectedIndex)(0), FieldRefs(ComboBox3.SelectedIndex)(0)}
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        For Each item As ListViewItem In ListView4.SelectedItems.Cast(Of ListViewItem).ToList
            item.Remove()
        Next
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Not CheckCanRun() Then Exit Sub

        Dim Tables As List(Of String) = ListView2.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToList
        Dim Main As String = Tables(0)
        If Tables.Count > 1 Then
            Using dlg As New Dialog_SelectMainTable
                For Each t As String In Tables
                    dlg.ListView1.Items.Add(t)
                Next
                If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
                Main = dlg.ListView1.SelectedItems(0).Text
            End Using
        End If

        Dim Cols As New List(Of String)
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim c As String = "[" & row.Cells(0).Value & "].[" & row.Cells(1).Value & "]"
            If Trim(row.Cells(2).Value) <> "" Then c &= " AS [" & Trim(row.Cells(2).Value) & "]"
            Cols.Add(c)
        Next
        Dim sql As String = "SELECT " & Join(Cols.ToArray, ", ") & vbCrLf & "FROM [" & Main & "]"

        ' Each condition goes to the join of the later of its two tables; what is left (both sides
        ' in one table) goes to WHERE.
        Dim Conds As List(Of ListViewItem) = ListView4.Items.Cast(Of ListViewItem).ToList
        Dim Joined As New List(Of String) From {Main}
        For Each t As String In Tables
            If t = Main Then Continue For
            Dim Ons As New List(Of String)
            For Each c As ListViewItem In Conds.ToList
                Dim tg() As String = c.Tag
                If (tg(0) = t And Joined.Contains(tg(1))) Or (tg(1) = t And Joined.Contains(tg(0))) Then
                    Ons.Add(c.Text)
                    Conds.Remove(c)
                End If
            Next
            sql &= vbCrLf & "LEFT JOIN [" & t & "]"
            If Ons.Count > 0 Then sql &= " ON " & Join(Ons.ToArray, " AND ")
            Joined.Add(t)
        Next
        If Conds.Count > 0 Then sql &= vbCrLf & "WHERE " & Join(Conds.Select(Function(c) c.Text).ToArray, " AND ")

        If SQ.CreateView(TabEX.SQLiteFileName, Trim(TextBox1.Text), sql) = "True" Then
            TabEX.ReLoad()
            MsgBox("ビュー:" & Trim(TextBox1.Text) & "を作成しました。", MsgBoxStyle.Information)
            Me.Close()
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub
End Class
