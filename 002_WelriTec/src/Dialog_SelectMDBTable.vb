Imports System.IO

''' <summary>
''' MDB/ACCDB、FDB、SQLiteファイル、またはXMLから読んだDataSetのテーブルを選ぶ
''' </summary>
Public Class Dialog_SelectMDBTable
    'ファイルを開いたときのパスワード
    Public Property Password As String = ""

    Public ReadOnly Property SelectedTables As List(Of String)
        Get
            ' A new list of the selected names, in list order, built each time the property is
            ' read.
            Return ListBox1.SelectedItems.Cast(Of String).ToList
        End Get
    End Property

    Sub New(ByVal FileName As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim Tables As List(Of String)
        ' How tables are listed depends on the lower-cased extension. Anything other than
        ' MDB/ACCDB or FDB is opened as an SQLite file.
        Select Case Path.GetExtension(FileName).ToLower
            Case ".mdb", ".accdb"
                'パスワードが違うときはここで入力を求める
                Tables = GetMDBTableNames(FileName, _Password)
            Case ".fdb"
                Tables = GetFDBTableNames(FileName)
            Case Else
                'SQLiteファイル
                Dim OP As New SQLiteOperation("", Foreign)
                Tables = OP.GetTables(FileName, False, _Password)
        End Select
        ' A Nothing result leaves the list empty, so there is nothing to select.
        If Tables IsNot Nothing Then ListBox1.Items.AddRange(Tables.ToArray)
    End Sub

    ''' <summary>
    ''' Lists the tables of a DataSet that has already been read, in the DataSet's own order,
    ''' without opening any file.
    ''' </summary>
    Sub New(ByVal ds As DataSet)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        For Each dt As DataTable In ds.Tables
            ListBox1.Items.Add(dt.TableName)
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Each selection change enables OK only while at least one table is selected.
        OK_Button.Enabled = ListBox1.SelectedItems.Count > 0
    End Sub
End Class
