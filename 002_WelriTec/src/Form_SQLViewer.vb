''' <summary>
''' Shows SQL text: a statement given by the caller (CanEdit makes it editable), or the pending
''' changes of a grid as its GetSQL writes them.
''' </summary>
Public Class Form_SQLViewer

    Public Sub New(ByVal SQL As String, ByVal CanEdit As Boolean)
        InitializeComponent()
        TextBox1.Text = Replace(Replace(SQL, vbCrLf, vbLf), vbLf, vbCrLf)
        TextBox1.ReadOnly = Not CanEdit
    End Sub

    Public Sub New(ByVal dgv As DataGridViewEx)
        Me.New(dgv.GetSQL, False)
        Me.Text = Trim(dgv.TableName) & "の変更SQL"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text <> "" Then Clipboard.SetText(TextBox1.Text)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
