''' <summary>
''' 読み込んだデータを選択中のデータベースの既存のテーブルに追加する。
''' テーブルの各フィールドに読込元のどの列を入れるかを選ぶ
''' </summary>
Public Class Form_CSVplustoTable
    '1行目がフィールド名、以降がデータ("&lt;$#?&gt;"区切り)。OKの後は追加先のフィールドに合わせた並び
    Public Property DataArray As List(Of String)
    '読込元のテーブル名(同じ名前のテーブルがあれば初期値にする)
    Public Property TableName As String = ""
    '追加先のテーブル
    Public Property SelectTable As String = ""
    ''' <summary>
    ''' Password of the selected database, found in Load by matching tab file names. It stays "" if
    ''' no tab matches, and if several tabs match, the last one wins.
    ''' </summary>
    Private Pass As String = ""

    Private Sub Form_CSVplustoTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '選択中のデータベースのパスワード
        For Each tb As TabPageEX In Form_Tables.TabControl1.TabPages
            If tb.SQLiteFileName = Form_Main.SelectedDB Then Pass = tb.Password
        Next
        ' The blank first choice means "no source column"; the other choices are the header names
        ' from the first entry of DataArray.
        Column2.Items.Add("")
        Column2.Items.AddRange(Split(DataArray(0), "<$#?>"))
        Dim OP As New SQLiteOperation(Pass, Foreign)
        Dim Tables As List(Of String) = OP.GetTables(Form_Main.SelectedDB)
        If Tables IsNot Nothing Then ComboBox1.Items.AddRange(Tables.ToArray)
        ' Choosing TableName fires SelectedIndexChanged and fills the grid if a table of that name
        ' exists. Otherwise nothing is selected and the grid stays empty until a table is picked.
        ComboBox1.SelectedItem = TableName
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The grid is rebuilt for each table, with one row per field: the field name, then the
        ' chosen source column.
        DataGridView1.Rows.Clear()
        Dim OP As New SQLiteOperation(Pass, Foreign)
        For Each FieldName As String In OP.GetFieldNames(Form_Main.SelectedDB, ComboBox1.Text)
            '同じ名前の列があれば初期値にする
            DataGridView1.Rows.Add(FieldName, If(Column2.Items.Contains(FieldName), FieldName, ""))
        Next
        OK_Button.Enabled = True
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The header is split again so each chosen name can be turned back into a column position.
        ' Array.IndexOf returns the first match, so with duplicate header names the first such
        ' column is used.
        Dim Source() As String = Split(DataArray(0), "<$#?>")
        Dim Names As New List(Of String)
        Dim Indexes As New List(Of Integer)
        For Each Row As DataGridViewRow In DataGridView1.Rows
            ' Rows left blank are skipped, so their fields are left out of the result entirely.
            If Row.Cells(1).Value <> "" Then
                Names.Add(Row.Cells(0).Value)
                Indexes.Add(Array.IndexOf(Source, Row.Cells(1).Value))
            End If
        Next
        If Names.Count = 0 Then
            MsgBox("読み込む列を選択してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        '選んだ列だけをフィールドの順に並べ直す
        Dim Result As New List(Of String)
        Result.Add(String.Join("<$#?>", Names))
        ' Example: header "a,b,c" with field x mapped to c and y left blank gives Indexes [2] and
        ' the new header "x". Row "1,2,3" becomes "3", and a short row "1,2" becomes "" because
        ' index 2 is past its end.
        For i As Integer = 1 To DataArray.Count - 1
            Dim Values() As String = Split(DataArray(i), "<$#?>")
            Result.Add(String.Join("<$#?>", Indexes.Select(Function(n) If(n < Values.Length, Values(n), ""))))
        Next
        ' The caller now reads a header of target field names and data rows in that same order.
        DataArray = Result
        SelectTable = ComboBox1.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
