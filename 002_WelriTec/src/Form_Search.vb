Imports System.Text.RegularExpressions
Imports MySearchOption = WelriTec.Form_SearchMyQuery.MySearchOption

''' <summary>
''' Search (tab 0) and replace (tab 1) in the grids of Form_Main.SelectedForm_DataGridView, with the
''' matching rules of Form_SearchMyQuery. The option controls carry their MySearchOption value in
''' Tag.
''' </summary>
Public Class Form_Search

    ''' <summary>
    ''' Set by Pause (in Form_Main or here) while a replace-all runs with TabControl1 disabled; the
    ''' loop stops at the next cell.
    ''' </summary>
    Public StopSearch As Boolean = False

    ''' <summary>
    ''' Draws a short text as a 16×16 image, for the image lists of this form and
    ''' Form_DataGridView, which have no resource file.
    ''' </summary>
    Friend Shared Function GlyphImage(ByVal s As String, ByVal c As Color) As Bitmap
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp), f As New Font(FontFamily.GenericSansSerif, 7.0!), b As New SolidBrush(c)
            g.DrawString(s, f, b, 0, 2)
        End Using
        Return bmp
    End Function

#Region "フォームイベント"
    Private Sub Form_Search_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TabPage1.Text = LanguageClass.Saerch
        TabPage2.Text = LanguageClass.Replace
        For Each s As String In SearchStr
            ComboBox1.Items.Add(s)
            ComboBox3.Items.Add(s)
        Next
        'テーブル一覧がまだ無い時は、選択中のグリッドのタブから作る
        With Form_Main.SelectedForm_DataGridView
            If ComboBox2.Items.Count = 0 AndAlso Form_Main.SelectedForm_DataGridView IsNot Nothing AndAlso .SelectedDGV IsNot Nothing Then
                For Each tp As TabPage In .TabControl1.TabPages
                    ComboBox2.Items.Add(tp.Text)
                    ComboBox4.Items.Add(tp.Text)
                Next
                ComboBox2.Text = Trim(.SelectedDGV.TableName)
                ComboBox4.Text = Trim(.SelectedDGV.TableName)
            End If
        End With
    End Sub

    Private Sub Form_Search_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Pause And TabControl1.Enabled = False Then
            StopSearch = True
        End If
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown, ComboBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            If TabControl1.SelectedIndex = 0 Then Btn_Search1.PerformClick() Else Btn_Search2.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Opens or closes the option groups of both tabs together. Btn_OpenOption1.Tag holds the state
    ''' (0 closed, 1 open); Form_Main closes them whenever it shows this form.
    ''' </summary>
    Private Sub Btn_OpenOption1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_OpenOption1.Click, Btn_OpenOption2.Click
        Dim open As Boolean = CInt(Btn_OpenOption1.Tag) = 0
        Dim h As Integer = If(open, 96, 8)
        Me.Height += h - GroupBox1.Height
        GroupBox1.Height = h
        GroupBox2.Height = h
        Btn_OpenOption1.BackgroundImage = ImageList1.Images(If(open, 1, 0))
        Btn_OpenOption2.BackgroundImage = ImageList1.Images(If(open, 1, 0))
        Btn_OpenOption1.Tag = If(open, 1, 0)
    End Sub

    Private Sub Btn_Close1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Close1.Click, Btn_Close2.Click
        Me.Close()
    End Sub
#End Region

#Region "メソッド"
    Private Function SearchText() As String
        If TabControl1.SelectedIndex = 0 Then Return ComboBox1.Text Else Return ComboBox3.Text
    End Function

    Private Function GetOptions() As List(Of MySearchOption)
        Dim sp As New List(Of MySearchOption)
        For Each c As Control In If(TabControl1.SelectedIndex = 0, GroupBox1, GroupBox2).Controls
            If (TypeOf c Is RadioButton AndAlso DirectCast(c, RadioButton).Checked) OrElse (TypeOf c Is CheckBox AndAlso DirectCast(c, CheckBox).Checked) Then
                sp.Add(CType(CInt(c.Tag), MySearchOption))
            End If
        Next
        Return sp
    End Function

    ''' <summary>
    ''' The grid of the table named in ComboBox2 (search) or ComboBox4 (replace). Its tab is
    ''' selected, which makes it the SelectedDGV of the form; an unknown name keeps the selected tab.
    ''' </summary>
    Private Function TargetDGV() As DataGridViewEx
        Dim f As Form_DataGridView = Form_Main.SelectedForm_DataGridView
        If f Is Nothing Then Return Nothing
        Dim tbl As String = Trim(If(TabControl1.SelectedIndex = 0, ComboBox2.Text, ComboBox4.Text))
        For Each tp As TabPage In f.TabControl1.TabPages
            If Trim(tp.Text) = tbl Then f.TabControl1.SelectedTab = tp
        Next
        Return f.SelectedDGV
    End Function

    ''' <summary>
    ''' Cells of visible, non-BLOB columns outside the new-row line are searched.
    ''' </summary>
    Private Function Searchable(ByVal d As DataGridViewEx, ByVal c As DataGridViewCell) As Boolean
        Return c.RowIndex <> d.NewRowIndex AndAlso d.Columns(c.ColumnIndex).Visible AndAlso d.FieldsInfo(c.ColumnIndex).DataType <> SQLite.Data.Type.BLOB
    End Function

    ''' <summary>
    ''' Form_SearchMyQuery's rules: NULL matches only "(null)", "" matches only empty text, and
    ''' without regex the width and case are ignored unless their options are set.
    ''' </summary>
    Private Function IsMatch(ByVal c As DataGridViewCell, ByVal str As String, ByVal sp As List(Of MySearchOption)) As Boolean
        If c.Value Is DBNull.Value Then Return str.ToLower = "(null)"
        Dim v As String = CStr(c.Value)
        If str = "" Then Return v = ""
        If sp.Contains(MySearchOption.正規表現で検索) Then
            ' An invalid pattern makes Regex.IsMatch throw ArgumentException; it matches nothing.
            Try
                Return Regex.IsMatch(v, str)
            Catch ex As ArgumentException
                Return False
            End Try
        End If
        If Not sp.Contains(MySearchOption.全角半角を区別する) Then
            v = StrConv(v, VbStrConv.Wide, 0)
            str = StrConv(str, VbStrConv.Wide, 0)
        End If
        If Not sp.Contains(MySearchOption.大文字小文字を区別する) Then
            v = v.ToLower
            str = str.ToLower
        End If
        If sp.Contains(MySearchOption.完全一致のみ検索) Then Return v = str
        Return v.Contains(str)
    End Function

    ''' <summary>
    ''' The searchable cell after c, row by row (or down the column only), upward with 上へ検索;
    ''' Nothing past the first or last row.
    ''' </summary>
    Private Function NextCell(ByVal d As DataGridViewEx, ByVal c As DataGridViewCell, ByVal sp As List(Of MySearchOption)) As DataGridViewCell
        Dim r As Integer = c.RowIndex
        Dim col As Integer = c.ColumnIndex
        Dim stp As Integer = If(sp.Contains(MySearchOption.上へ検索), -1, 1)
        Do
            If sp.Contains(MySearchOption.選択中のカラムのみ検索) Then
                r += stp
            Else
                col += stp
                If col < 0 OrElse col >= d.ColumnCount Then
                    col = If(stp > 0, 0, d.ColumnCount - 1)
                    r += stp
                End If
            End If
            If r < 0 OrElse r >= d.RowCount Then Return Nothing
            If col < d.Rows(r).Cells.Count AndAlso Searchable(d, d.Rows(r).Cells(col)) Then Return d.Rows(r).Cells(col)
        Loop
    End Function

    Private Function FindCell(ByVal d As DataGridViewEx, ByVal str As String, ByVal sp As List(Of MySearchOption)) As DataGridViewCell
        Dim c As DataGridViewCell = NextCell(d, d.CurrentCell, sp)
        Do While c IsNot Nothing
            If IsMatch(c, str, sp) Then Return c
            c = NextCell(d, c, sp)
        Loop
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows the next match after the current cell, or says that there is none in that direction.
    ''' </summary>
    Private Sub ShowNext(ByVal d As DataGridViewEx, ByVal sp As List(Of MySearchOption))
        Dim c As DataGridViewCell = FindCell(d, SearchText, sp)
        If c IsNot Nothing Then
            d.ClearSelection()
            c.Selected = True
            d.CurrentCell = c
        Else
            TopMost = False
            If sp.Contains(MySearchOption.上へ検索) Then
                MsgBox(ChangeMessage(LanguageClass.KoreijouUP, {"""" & SearchText() & """"}), MsgBoxStyle.Information)
            Else
                MsgBox(ChangeMessage(LanguageClass.KoreijouDown, {"""" & SearchText() & """"}), MsgBoxStyle.Information)
            End If
            TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the replaced text through the grid's edit cycle, as the paste does, so that
    ''' Form_DataGridView records the change. A NULL or empty search text, or 完全一致, replaces the
    ''' whole value. Returns False when the text stays the same.
    ''' </summary>
    Private Function ReplaceCell(ByVal d As DataGridViewEx, ByVal c As DataGridViewCell, ByVal sp As List(Of MySearchOption)) As Boolean
        Dim v As String = If(c.Value Is DBNull.Value, Nothing, CStr(c.Value))
        Dim nv As String
        If v Is Nothing OrElse ComboBox3.Text = "" OrElse sp.Contains(MySearchOption.完全一致のみ検索) Then
            nv = ComboBox5.Text
        ElseIf sp.Contains(MySearchOption.正規表現で検索) Then
            nv = Regex.Replace(v, ComboBox3.Text, ComboBox5.Text)
        Else
            nv = Strings.Replace(v, ComboBox3.Text, ComboBox5.Text, Compare:=If(sp.Contains(MySearchOption.大文字小文字を区別する), CompareMethod.Binary, CompareMethod.Text))
        End If
        If v IsNot Nothing AndAlso nv = v Then Return False
        d.CurrentCell = c
        d.BeginEdit(False)
        c.Value = nv
        d.EndEdit()
        Return True
    End Function

    Private Sub AddHistory()
        If SearchStr.Contains(SearchText) = False Then
            SearchStr.Add(SearchText)
            ComboBox1.Items.Add(SearchText)
            ComboBox3.Items.Add(SearchText)
        End If
    End Sub
#End Region

#Region "ボタン"
    Private Sub Btn_Search1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Search1.Click, Btn_Search2.Click
        Dim d As DataGridViewEx = TargetDGV()
        If d Is Nothing OrElse d.CurrentCell Is Nothing Then Exit Sub
        Dim sp As List(Of MySearchOption) = GetOptions()
        AddHistory()
        If sp.Contains(MySearchOption.選択範囲内で検索) Then
            '選択範囲内で一致するセルをすべて選択する
            TopMost = False
            If MsgBox(LanguageClass.SelectionSearch, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dim hits As New List(Of DataGridViewCell)
                For Each c As DataGridViewCell In d.SelectedCells
                    If Searchable(d, c) AndAlso IsMatch(c, SearchText, sp) Then hits.Add(c)
                Next
                If hits.Count = 0 Then
                    MsgBox(ChangeMessage(LanguageClass.Searchfailure, {"""" & SearchText() & """"}), MsgBoxStyle.Information)
                Else
                    d.CurrentCell = hits(0)
                    d.ClearSelection()
                    For Each c As DataGridViewCell In hits
                        c.Selected = True
                    Next
                End If
            End If
            TopMost = True
        Else
            ShowNext(d, sp)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the current cell when it matches, then moves to the next match.
    ''' </summary>
    Private Sub Btn_Replace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Replace.Click
        Dim d As DataGridViewEx = TargetDGV()
        If d Is Nothing OrElse d.CurrentCell Is Nothing Then Exit Sub
        If d.EditMode = DataGridViewEditMode.EditProgrammatically Then
            MsgBox("このテーブルは現在編集できません。", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim sp As List(Of MySearchOption) = GetOptions()
        AddHistory()
        If Searchable(d, d.CurrentCell) AndAlso IsMatch(d.CurrentCell, SearchText, sp) Then ReplaceCell(d, d.CurrentCell, sp)
        ShowNext(d, sp)
    End Sub

    ''' <summary>
    ''' Replaces every match in the table, or in the selection with 選択範囲のみ検索. Pause stops
    ''' it; the cells replaced so far stay replaced.
    ''' </summary>
    Private Sub Btn_ReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ReplaceAll.Click
        Dim d As DataGridViewEx = TargetDGV()
        If d Is Nothing OrElse d.CurrentCell Is Nothing Then Exit Sub
        If d.EditMode = DataGridViewEditMode.EditProgrammatically Then
            MsgBox("このテーブルは現在編集できません。", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim sp As List(Of MySearchOption) = GetOptions()
        AddHistory()
        Dim cells As New List(Of DataGridViewCell)
        If sp.Contains(MySearchOption.選択範囲内で検索) Then
            For Each c As DataGridViewCell In d.SelectedCells
                cells.Add(c)
            Next
        Else
            For Each r As DataGridViewRow In d.Rows
                For Each c As DataGridViewCell In r.Cells
                    cells.Add(c)
                Next
            Next
        End If
        TopMost = False
        If MsgBox(ChangeMessage(LanguageClass.TableSeach, {If(sp.Contains(MySearchOption.選択範囲内で検索), "選択範囲", Trim(d.TableName))}), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            Dim cnt As Integer = 0
            Dim title As String = Me.Text
            StopSearch = False
            TabControl1.Enabled = False
            Me.Text = LanguageClass.Break
            For Each c As DataGridViewCell In cells
                Application.DoEvents()
                If StopSearch Then
                    MsgBox(LanguageClass.Tyuudan, MsgBoxStyle.Information)
                    Exit For
                End If
                If Searchable(d, c) AndAlso IsMatch(c, SearchText, sp) AndAlso ReplaceCell(d, c, sp) Then cnt += 1
            Next
            TabControl1.Enabled = True
            Me.Text = title
            MsgBox(ChangeMessage(LanguageClass.ReplacedMsg, {CStr(cnt)}), MsgBoxStyle.Information)
        End If
        TopMost = True
    End Sub
#End Region

End Class
