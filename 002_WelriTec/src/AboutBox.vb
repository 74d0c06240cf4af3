' Fills an about dialog from the assembly's application info when it loads and plays the asterisk
' sound once it is shown. OK closes the dialog, and Button1 forwards to the main form's
' edition-check menu item.
Option Explicit On
Imports System.IO
Imports System.Web

Partial Public NotInheritable Class AboutBox

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' フォームのタイトルを設定する
        Dim ApplicationTitle As String
        ' An empty Title falls back to the assembly name with any extension stripped.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("{0} のバージョン情報", ApplicationTitle)
        ' ラベルを初期化する
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("{0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        ' Adds a line break after each occurrence of that sentence ending, so the description
        ' wraps there.
        TextBoxDescription.Text = Replace(My.Application.Info.Description, "ソフトウェアです。", "ソフトウェアです。" & vbCrLf)
        ' Shows whatever version text SQLiteOperation.GetVersion returns.
        Label8.Text = SQLiteOperation.GetVersion()
      End Sub 'AboutBox1_Load

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub AboutBox1_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' コンピュータの警告音を鳴らす 
        System.Media.SystemSounds.Asterisk.Play()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Form_Main.Menu_CheckEdition.PerformClick()
    End Sub
End Class
