''' <summary>
''' Shows one BLOB cell of the grid selected in Form_Main as a hex dump, as decoded text and, for
''' some image formats, as a picture, and lets the user save it to a file. The load handler reads
''' the bytes into bs once, and the encoding menu handlers re-decode that array. The export handler
''' reads the cell again and writes it to the chosen path. Load must run first, since it creates sfd
''' and sets its filter.
''' </summary>
Public Class Form_BinaryViewer
    Private OldRowsValue As String
    Private bs As Byte()
    Private sfd As SaveFileDialog
    Private Password As String

    ''' <summary>
    ''' WhereString is kept as the row condition for both reads of the cell, and Pass is kept for
    ''' each SQLiteOperation built here.
    ''' </summary>
    Public Sub New(ByVal WhereString As String, ByVal Pass As String)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        OldRowsValue = WhereString
        Password = Pass
    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Dim SQLiteOp As New SQLiteOperation(Password, Foreign)
        Dim dgv As DataGridViewEx
        dgv = Form_Main.SelectedForm_DataGridView.SelectedDGV

        If sfd.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ' Recording the old write time tells a rewritten file apart from one left untouched;
            ' MinValue stands for no file, so any file found afterwards counts as written.
            Dim oldWriteTime As DateTime = DateTime.MinValue
            If System.IO.File.Exists(sfd.FileName) Then oldWriteTime = System.IO.File.GetLastWriteTimeUtc(sfd.FileName)
            SQLiteOp.SQLiteBlob2File(Form_Main.SelectedForm_DataGridView.SQLiteFileName, Form_Main.SelectedForm_DataGridView.Text, dgv.Columns(dgv.CurrentCell.ColumnIndex).HeaderText, sfd.FileName, OldRowsValue)
            ' Success is judged by a file at the chosen path that this export has written.
            If System.IO.File.Exists(sfd.FileName) AndAlso System.IO.File.GetLastWriteTimeUtc(sfd.FileName) <> oldWriteTime Then
                MsgBox(sfd.FileName + "に出力しました。", MsgBoxStyle.Information)
            Else
                MsgBox("正しく出力されませんでした。", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub Form_BinaryViewer_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim tempPath As String = Application.StartupPath + "\temp"

        sfd = New SaveFileDialog

        Dim SQLiteOp As New SQLiteOperation(Password, Foreign)
        Dim dgv As DataGridViewEx
        dgv = Form_Main.SelectedForm_DataGridView.SelectedDGV

        ' Nothing here means the read failed, and the form closes before anything is shown.
        bs = SQLiteOp.SQLiteBlob2Byte(Form_Main.SelectedForm_DataGridView.SQLiteFileName, Form_Main.SelectedForm_DataGridView.Text, dgv.Columns(dgv.CurrentCell.ColumnIndex).HeaderText, OldRowsValue)
        'エラーだった場合
        If bs Is Nothing Then
            Me.Close()
            Exit Sub
        End If

        'Labelに出力
        Label1.Text = Hex(bs(0)).PadLeft(2, "0"c)
        Dim lastIndex As Integer = 300
        If bs.Length - 1 < 300 Then lastIndex = bs.Length - 1
        Dim i As Integer
        For i = 1 To lastIndex
            Dim hexStr As String = Hex(bs(i)).ToString
            If hexStr.Length = 1 Then hexStr = "0" & hexStr
            Label1.Text &= " " & hexStr
        Next
        ' The format checks below test this text decoded with code page 51932, not the raw bytes.
        Label2.Text = System.Text.Encoding.GetEncoding(51932).GetString(bs)

        ' ext names the temp file, and sfd.Filter offers that type first; an empty ext shows no
        ' picture.
        Dim ext As String
        If Label2.Text = "" Then
            ext = ""
            sfd.Filter = "すべてのファイル(*.*)|*.*"
        ElseIf Label2.Text = "II*" Then
            ext = ".tif"
            sfd.Filter = "TIFファイル(*.tif)|*.tif|すべてのファイル(*.*)|*.*"
        ElseIf Label2.Text = ChrW(&HF8F3) & "・・" & ChrW(&H10) & "JFIF" Or Label2.Text.EndsWith("xif") Then
            ext = ".jpg"
            sfd.Filter = "JPGファイル(*.jpg)|*.jpg|すべてのファイル(*.*)|*.*"
        ElseIf Label2.Text.Length > 4 AndAlso Label2.Text.Substring(0, 4) = "・PNG" Then
            ext = ".png"
            sfd.Filter = "PNGファイル(*.png)|*.png|すべてのファイル(*.*)|*.*"
        ElseIf Label2.Text.StartsWith("GIF89a") Then
            ext = ".gif"
            sfd.Filter = "GIFファイル(*.gif)|*.gif|すべてのファイル(*.*)|*.*"
        ElseIf Label2.Text.Length > 2 AndAlso Label2.Text.Substring(0, 2) = "BM" Then
            ext = ".bmp"
            sfd.Filter = "ビットマップファイル(*.bmp)|*.bmp|すべてのファイル(*.*)|*.*"
        Else
            ext = ""
            sfd.Filter = "すべてのファイル(*.*)|*.*"
        End If

        If ext <> "" Then
            ' FileMode.Create overwrites a temp file left from an earlier view.
            Dim fs_temp As New IO.FileStream(tempPath + ext, IO.FileMode.Create, IO.FileAccess.Write)

            fs_temp.Write(bs, 0, bs.Length)
            fs_temp.Close()

            Dim fs_temp2 As New IO.FileStream(tempPath + ext, IO.FileMode.Open, IO.FileAccess.Read)
            ' The image reads its stream for as long as it lives (GIF and TIFF frames), so it is
            ' loaded from a copy in memory that stays open when the file is closed and deleted.
            Dim ms_temp As New IO.MemoryStream
            Try
                fs_temp2.CopyTo(ms_temp)
                ms_temp.Position = 0
                PictureBox1.BackgroundImage = Image.FromStream(ms_temp)
            Catch
                ' If the image fails to load, the temp file is still closed and deleted before the
                ' error is passed on.
                fs_temp2.Close()
                Kill(tempPath + ext)
                Throw
            End Try
            fs_temp2.Close()
            PictureBox1.Visible = True

            Kill(tempPath + ext)
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        ' Each encoding item re-decodes the bytes read once in Load, here with code page 932, and
        ' checks only itself among the four items.
        Label2.Text = System.Text.Encoding.GetEncoding(932).GetString(bs)
        ToolStripMenuItem2.Checked = True
        ToolStripMenuItem3.Checked = False
        ToolStripMenuItem4.Checked = False
        ToolStripMenuItem5.Checked = False
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Label2.Text = System.Text.Encoding.GetEncoding(50220).GetString(bs)
        ToolStripMenuItem2.Checked = False
        ToolStripMenuItem3.Checked = True
        ToolStripMenuItem4.Checked = False
        ToolStripMenuItem5.Checked = False
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Label2.Text = System.Text.Encoding.GetEncoding(51932).GetString(bs)
        ToolStripMenuItem2.Checked = False
        ToolStripMenuItem3.Checked = False
        ToolStripMenuItem4.Checked = True
        ToolStripMenuItem5.Checked = False
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Label2.Text = System.Text.Encoding.UTF8.GetString(bs)
        ToolStripMenuItem2.Checked = False
        ToolStripMenuItem3.Checked = False
        ToolStripMenuItem4.Checked = False
        ToolStripMenuItem5.Checked = True
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        Me.Close()
    End Sub
End Class
