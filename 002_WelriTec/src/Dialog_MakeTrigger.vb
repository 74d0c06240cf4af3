''' <summary>
''' Builds a CREATE TRIGGER statement: name (TextBox2), table or view (ComboBox1), timing and
''' event, optional WHEN condition and the statements to run (TextBox1). On OK it is in sql;
''' the caller runs it.
''' </summary>
Public Class Dialog_MakeTrigger

    Public Property sql As String = ""

    ''' <summary>
    ''' A given TableName is fixed; with "" the table is chosen from the database's tables and views.
    ''' </summary>
    Public Sub New(ByVal FileName As String, ByVal Password As String, ByVal TableName As String)
        InitializeComponent()
        If TableName <> "" Then
            ComboBox1.Items.Add(TableName)
            ComboBox1.Enabled = False
        Else
            Dim SQ As New SQLiteOperation(Password, Foreign)
            For Each lst As List(Of String) In {SQ.GetTables(FileName), SQ.GetViews(FileName)}
                If lst IsNot Nothing Then ComboBox1.Items.AddRange(lst.ToArray)
            Next
        End If
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Trim(TextBox2.Text) = "" Or ComboBox1.Text = "" Or Trim(TextBox1.Text) = "" Then
            MsgBox("トリガー名、テーブル、実行するSQLを入力してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Body As String = Trim(TextBox1.Text)
        If Not Body.EndsWith(";") Then Body &= ";"
        sql = "CREATE TRIGGER [" & Trim(TextBox2.Text) & "] " & ComboBox2.Text & " " & ComboBox3.Text & " ON [" & ComboBox1.Text & "]"
        If Trim(TextBox3.Text) <> "" Then sql &= " WHEN " & Trim(TextBox3.Text)
        sql &= vbCrLf & "BEGIN" & vbCrLf & Body & vbCrLf & "END;"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
