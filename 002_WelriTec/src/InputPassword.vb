''' <summary>
''' Asks for a database password. With SetPassword True it asks for a new one twice (empty removes
''' the password); otherwise for the password to open a file. Cancel leaves TextBox1 empty.
''' </summary>
Public Class InputPassword

    Public Sub New(ByVal SetPassword As Boolean)
        InitializeComponent()
        If SetPassword Then
            Me.Text = "パスワードの設定（空欄で解除）"
            Label2.Visible = True
            TextBox2.Visible = True
        End If
    End Sub

    Public ReadOnly Property Password As String
        Get
            Return TextBox1.Text
        End Get
    End Property

    ''' <summary>
    ''' True when the password was confirmed with OK.
    ''' </summary>
    Public ReadOnly Property PasswordIsTrue As Boolean
        Get
            Return Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If TextBox2.Visible AndAlso TextBox1.Text <> TextBox2.Text Then
            MsgBox("確認入力のパスワードが一致しません。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        TextBox1.Text = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
