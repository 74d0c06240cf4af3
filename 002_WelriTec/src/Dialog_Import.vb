Imports System.IO

''' <summary>
''' インポートするファイルと取り込み先を選ぶ。ファイルの種類に合う読込クラスをReaderに置く
''' </summary>
Public Class Dialog_Import
    ''' <summary>
    ''' These four properties are the results the caller reads after OK: the source file, the reader
    ''' picked by its extension, whether to make a new database, a new table or append, and the
    ''' target SQLite file.
    ''' </summary>
    Public Property ImportFileName As String = ""
    Public Property Reader As ImportReader
    Public Property ReadType As ImportReader.ReadType
    Public Property SQLiteFileName As String = ""

    Sub New(ByVal SQLiteFileNames As List(Of String), ByVal Pass As List(Of String))

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ComboBox1.Items.AddRange(SQLiteFileNames.ToArray)
    End Sub

    Private Sub Dialog_Import_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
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
    ''' The three option buttons share this handler. The database list is editable only for a new
    ''' table, and appending forces it back to the selected database; RadioButton3 is enabled only
    ''' when that database is in the list, so IndexOf finds it.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
        ComboBox1.Enabled = RadioButton2.Checked
        If RadioButton3.Checked Then ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(Form_Main.SelectedDB)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim OFD As New OpenFileDialog
        OFD.Filter = ImportExp
        ' Any result other than Cancel counts as a chosen file.
        If OFD.ShowDialog <> DialogResult.Cancel Then
            TextBox1.Text = OFD.FileName
        End If
        OFD.Dispose()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only an empty path is rejected here; whether the file exists is not checked.
        If TextBox1.Text = "" Then
            MsgBox("ファイルを指定してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ImportFileName = TextBox1.Text
        'ファイルの種類ごとの読込クラス
        Select Case Path.GetExtension(ImportFileName).ToLower
            ' The extension is compared in lower case, so "DATA.CSV" gets CSVReader. Any extension
            ' not listed, including none, is read as SQLite.
            Case ".csv", ".txt" : Reader = New CSVReader
            Case ".xls", ".xlsx" : Reader = New ExcelReader
            Case ".mdb", ".accdb" : Reader = New MDBReader
            Case ".mdf" : Reader = New MDFReader
            Case ".fdb" : Reader = New FDBReader
            Case ".xml" : Reader = New XMLReader
            Case Else : Reader = New SQLiteReader
        End Select
        ' The suggested name for a new database is the import file with its extension swapped,
        ' e.g. C:\d\sales.xlsx suggests C:\d\sales.db. When SetTarget returns False the dialog
        ' stays open with its inputs kept.
        If Not SetTarget(Path.ChangeExtension(ImportFileName, ".db")) Then Exit Sub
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
            ' The remaining case is RadioButton3: rows are appended to a table of the database
            ' shown in ComboBox1.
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
