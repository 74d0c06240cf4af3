''' <summary>
''' Excelファイルのシートを選んで読み込む。シートの使われている範囲の1行目をフィールド名とする
''' </summary>
Public Class Form_ReadExcel
    Private FileName As String
    '1行目がフィールド名、以降がデータ("&lt;$#?&gt;"区切り)
    Public Property DataArray As List(Of String)
    Public Property TargetSheet As String = ""
    Public Property Fields As List(Of SQLite.Field)

    Sub New(ByVal FileName_ As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        FileName = FileName_
        ' OK stays disabled until a sheet is picked in this list.
        ListBox1.Items.AddRange(GetExcelSheets(FileName).ToArray)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        OK_Button.Enabled = ListBox1.SelectedItems.Count > 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        TargetSheet = ListBox1.SelectedItem
        Dim xlapp, xlbk, Values As Object
        xlapp = CreateObject("Excel.Application")
        xlbk = xlapp.Workbooks.Open(FileName)
        ' Values is read before the workbook is closed and Excel quits, because the workbook
        ' cannot be reached afterward.
        Values = xlbk.Worksheets(TargetSheet).UsedRange.Value
        xlbk.Close()
        xlapp.Quit()
        KillProcess()

        ' DataArray and Fields are set before DialogResult, so the caller can read them as soon as
        ' ShowDialog returns OK.
        DataArray = DataTable2List(Sheet2DataTable(Values), True, _Fields)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' セル範囲の値(2次元配列、1つのセルなら値そのもの)をDataTableにする。1行目は列の見出しになる。
    ''' 列の型は2行目以降の値がすべて同じ型ならその型(数値がすべて整数ならLong)、それ以外は文字列
    ''' </summary>
    Private Function Sheet2DataTable(ByVal Values As Object) As DataTable
        ' A single cell is wrapped in a 1×1 array so the bounds code below handles every case;
        ' that cell becomes the heading of one column with no rows.
        If Not IsArray(Values) Then
            Dim One(0, 0) As Object
            One(0, 0) = Values
            Values = One
        End If
        Dim a As Array = Values
        ' Bounds are read rather than assumed, since the wrapped array starts at 0 and a range
        ' array need not.
        Dim r0 As Integer = a.GetLowerBound(0), r1 As Integer = a.GetUpperBound(0)
        Dim c0 As Integer = a.GetLowerBound(1), c1 As Integer = a.GetUpperBound(1)
        Dim dt As New DataTable(TargetSheet)
        For c As Integer = c0 To c1
            Dim t As Type = Nothing
            Dim Whole As Boolean = True
            ' The heading row r0 is skipped, and empty cells do not vote on the type.
            For r As Integer = r0 + 1 To r1
                Dim x As Object = a.GetValue(r, c)
                If x Is Nothing Then Continue For
                ' Whole stays True only while every Double is integral: 1, 2, 3 gives Long; 1, 2.5
                ' gives Double; 1 and "a" gives String.
                If TypeOf x Is Double AndAlso x <> Math.Floor(x) Then Whole = False
                If t Is Nothing Then
                    t = x.GetType
                ElseIf t IsNot x.GetType Then
                    t = GetType(String)
                End If
            Next
            ' A column with no data below the heading becomes String.
            If t Is Nothing Then t = GetType(String)
            If t Is GetType(Double) AndAlso Whole Then t = GetType(Long)
            ' Column names are F0, F1, … by position, and the heading text goes to Caption; a
            ' blank heading gives an empty caption.
            dt.Columns.Add("F" & (c - c0), t).Caption = If(a.GetValue(r0, c), "").ToString
        Next
        For r As Integer = r0 + 1 To r1
            Dim dr As DataRow = dt.NewRow
            For c As Integer = c0 To c1
                ' Empty cells are left unset and stay DBNull in the row.
                If a.GetValue(r, c) IsNot Nothing Then dr(c - c0) = a.GetValue(r, c)
            Next
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
