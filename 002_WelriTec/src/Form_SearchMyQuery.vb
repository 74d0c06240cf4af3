' Implements a find dialog that searches the grid of Form_Main.SelectedForm_MyQuery for the text
' in ComboBox1, downward, upward or within the selected cells, with options for exact match,
' regular expressions, width and case sensitivity, and current column only. Btn_Search1_Click
' collects the options through GetOptions, then either walks cells from the current cell with
' MySearch and GetNextcell, or runs MySearchInSelection over SelectedCells; it then moves
' CurrentCell to the hit or shows a not-found message. The load handler builds a snippet drop-down
' from ListBox1 lines, and TM_Click inserts a snippet at the caret position that the KeyUp and
' MouseUp handlers record. SearchNextFlg persists between clicks so that a repeated in-selection
' search moves past the current cell.
Imports System.Text.RegularExpressions

Public Class Form_SearchMyQuery
#Region "定数"
    ''' <summary>
    ''' The values are powers of two, but the code keeps options in a List and tests them with
    ''' Contains, so they are never combined bitwise.
    ''' </summary>
    Enum MySearchOption
        None = 0                    '初期化するときに使う(どこにも引っかからない値)
        上へ検索 = 1
        下へ検索 = 2
        選択範囲内で検索 = 4
        選択中のカラムのみ検索 = 8
        大文字小文字を区別する = 16
        全角半角を区別する = 32
        ひらがなカタカナを区別する = 64
        正規表現で検索 = 128
        完全一致のみ検索 = 256
    End Enum
    ''' <summary>
    ''' Caret start and selection length in ComboBox1 as of the last key or mouse release; TM_Click
    ''' uses them to place the inserted snippet and then updates them.
    ''' </summary>
    Private SelectionIndex1, SelectionLen1 As Integer

#End Region

#Region "フィールド"
    ''' <summary>
    ''' Once set True by the first in-selection search, later in-selection searches start one index
    ''' past the current cell in SelectedCells.
    ''' </summary>
    Private SearchNextFlg As Boolean = False 'SelectedCellsが選択範囲を上から順になっていない、且つ次を検索する時にどこまで検索しているかを保持するためにこの変数を利用する
#End Region

#Region "フォームイベント"
    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Button4 is enabled only while CheckBox3 (regular expressions) is checked.
        ToolStripSplitButton1.ShowDropDown()
    End Sub

    Private Sub Form_SearchMyQuery_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TM As ToolStripMenuItem
        ' A ListBox1 line starting with "#" is a group heading whose remaining text becomes a
        ' submenu; the lines after it, up to the next "#", become entries, with "-" lines as
        ' separators.
        For i = 0 To ListBox1.Items.Count - 1
            If ListBox1.Items(i).ToString.StartsWith("#") = True Then
                TM = New ToolStripMenuItem
                TM.Text = ListBox1.Items(i).Substring(1)
                ToolStripSplitButton1.DropDownItems.Add(TM)
                For k = i + 1 To ListBox1.Items.Count - 1
                    If ListBox1.Items(k).ToString.StartsWith("#") = False Then
                        If ListBox1.Items(k).ToString.StartsWith("-") = True Then
                            Dim tbar As New ToolStripSeparator
                            TM.DropDownItems.Add(tbar)
                        Else
                            Dim TM2 As New ToolStripMenuItem
                            TM2.Text = ListBox1.Items(k).ToString
                            ' The tag is the text before the first double space, so "abc  note"
                            ' inserts "abc"; a line with no double space inserts whole.
                            TM2.Tag = Split(ListBox1.Items(k).ToString, "  ")(0)
                            TM.DropDownItems.Add(TM2)
                            AddHandler TM2.Click, AddressOf TM_Click
                        End If
                    Else
                        ' Setting the loop counter to k-1 makes the outer Next land on heading k,
                        ' so the entries already consumed are not scanned again.
                        i = k - 1
                        Exit For
                    End If
                Next
            End If
        Next


        '初期値を求める

        If Form_Main.SelectedForm_MyQuery IsNot Nothing AndAlso Form_Main.SelectedForm_MyQuery.DataGridView1.Rows.Count > 0 AndAlso Form_Main.SelectedForm_MyQuery.DataGridView1.CurrentCell IsNot Nothing Then
            ' The search box starts with the value of the current grid cell; a DBNull cell gives
            ' an empty box.
            If Form_Main.SelectedForm_MyQuery.DataGridView1.CurrentCell.Value IsNot DBNull.Value Then
                ComboBox1.Text = Form_Main.SelectedForm_MyQuery.DataGridView1.CurrentCell.Value
            Else
                ComboBox1.Text = ""
            End If
        End If
    End Sub

#Region "マウスをコンボボックス上でクリックしたとき、カソルの位置がどのようになるか調べる"
    'マウスを動かしている時にカーソルの位置がどのようになるか、知る方法がないということなので、マウスがクリックされたときに
    'カソルの場所を把握するためのイベントハンドラと関数を作り、クリック時の状態を記録しておく。
    Private Sub ComboBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyUp
        SelectionIndex1 = ComboBox1.SelectionStart
        SelectionLen1 = ComboBox1.SelectionLength
    End Sub
    Private Sub CheckBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseUp
        SelectionIndex1 = ComboBox1.SelectionStart
        SelectionLen1 = ComboBox1.SelectionLength
    End Sub
#End Region

    Private Sub TM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SelectionIndex2, SelectionLen2 As Integer

        ' Focus returns to the combo box before editing its text.
        ComboBox1.Select()
        SelectionIndex2 = SelectionIndex1
        SelectionLen2 = SelectionLen1
        ' Replaces the remembered selection with the tag: text "abcdef", start 2, length 2 and tag
        ' "XY" give "abXYef", and the caret lands at 4.
        ComboBox1.Text = ComboBox1.Text.Substring(0, SelectionIndex2) & sender.Tag & ComboBox1.Text.Substring(SelectionIndex2 + SelectionLen2)
        ComboBox1.Select(SelectionIndex2 + Len(sender.tag), 0)
        ' Storing the new caret with length 0 makes the next snippet click insert after this one.
        SelectionIndex1 = ComboBox1.SelectionStart
        SelectionLen1 = 0
    End Sub
#End Region

#Region "メソッド"
    ''' <summary>
    ''' Always builds a new list with exactly one direction: RadioButton1 gives downward,
    ''' RadioButton2 upward, and neither gives in-selection. Checkboxes count only when enabled,
    ''' except CheckBox6, which counts whenever checked.
    ''' </summary>
    Private Sub GetOptions(ByRef sp As List(Of MySearchOption))
        sp = New List(Of MySearchOption)
        '上へ、下へ検索
        If RadioButton1.Checked = True Then
            sp.Add(MySearchOption.下へ検索)
        ElseIf RadioButton2.Checked = True Then
            sp.Add(MySearchOption.上へ検索)
        Else
            sp.Add(MySearchOption.選択範囲内で検索)
        End If
        '各種選択
        If CheckBox1.Checked = True AndAlso CheckBox1.Enabled = True Then sp.Add(MySearchOption.完全一致のみ検索)
        If CheckBox3.Checked = True AndAlso CheckBox3.Enabled = True Then sp.Add(MySearchOption.正規表現で検索)
        If CheckBox4.Checked = True AndAlso CheckBox4.Enabled = True Then sp.Add(MySearchOption.全角半角を区別する)
        If CheckBox5.Checked = True AndAlso CheckBox5.Enabled = True Then sp.Add(MySearchOption.大文字小文字を区別する)
        If CheckBox6.Checked = True Then sp.Add(MySearchOption.選択中のカラムのみ検索)
    End Sub
    ''' <summary>
    '''lookupstring と指定されたdatagridviewcell から次に検索すべきdatagridviewcellを返却する
    ''' </summary>
    ''' <param name="startcel">検索対象となるデータグリッドやセルで、開始地点となるセルを指定する</param>
    ''' <param name="inputstr">検索キーとなる文字を指定する</param>
    ''' <param name="sp">MySearchOptionから検索に必要なものを複数指定してください、全角と半角は区別しない、大文字小文字は区別しない、完全一致のみ検索する、でお願いします。</param>
    ''' <param name="NextCell">True startcel を無視して次のセルから検索する。False startcell から検索を開始する(次を検索する時には自動的に Trueが指定される) SearchInSelectionでも呼ばれる場合、Trueを指定しておけばよい</param>
    ''' <param name="Onetime">True マッチするセルを見つけたらそこで終了する</param>
    ''' <returns>見つかったセルかNothing</returns>
    ''' <remarks></remarks>
    Private Function MySearch(ByVal startcel As System.Windows.Forms.DataGridViewCell, ByVal inputstr As String, ByVal sp As List(Of MySearchOption), Optional ByVal NextCell As Boolean = False, Optional ByVal Onetime As Boolean = False) As System.Windows.Forms.DataGridViewCell
        'nextcell は、指定されたセルが当てはまる場合初期値の指定は変わることに注意
        Dim targetstr As String = ComboBox1.Text
        Dim e As System.Windows.Forms.DataGridViewCell
        ' With NextCell True the start cell itself is skipped, so a repeated downward or upward
        ' search does not return the cell it stands on.
        If NextCell = True Then
            e = GetNextcell(startcel, sp)
        Else
            e = startcel
        End If

        '指定条件によって、入力文字を変換する
        If sp.Contains(MySearchOption.正規表現で検索) = False Then
            '正規表現でない場合以下を返還
            If sp.Contains(MySearchOption.全角半角を区別する) = False Then targetstr = StrConv(targetstr, VbStrConv.Wide, 0)
            If sp.Contains(MySearchOption.大文字小文字を区別する) = False Then targetstr = targetstr.ToLower

        End If
        Do While e IsNot Nothing
            '変換
            Dim targetvalue As String
            ' A DBNull cell is compared as the text "(null)".
            If e.Value Is DBNull.Value Then
                targetvalue = "(null)"
            Else
                targetvalue = e.Value
            End If
            'targetvalueとtargetstrが両方 (null) の場合、次へ
            If (targetvalue = "(null)" AndAlso ComboBox1.Text.ToLower = "(null)") OrElse targetvalue <> "(null)" Then
                If sp.Contains(MySearchOption.正規表現で検索) = False Then
                    '正規表現でない場合、文字列を変換
                    If sp.Contains(MySearchOption.全角半角を区別する) = False Then targetvalue = StrConv(targetvalue, VbStrConv.Wide, 0)
                    If sp.Contains(MySearchOption.大文字小文字を区別する) = False Then targetvalue = targetvalue.ToLower
                End If
                '見つかったときの処理
                If targetstr = "" Then
                    '検索文字列 = ""と入力されている時は変換されても「""」としか入っていないセルをヒットさせる
                    If e.Value Is DBNull.Value = False AndAlso e.Value.ToString = "" Then
                        Return e
                    End If
                ElseIf sp.Contains(MySearchOption.完全一致のみ検索) = True Then
                    If targetstr = targetvalue Then
                        Return e
                    End If
                ElseIf sp.Contains(MySearchOption.正規表現で検索) = True Then
                    ' The regex runs on the unconverted cell value and pattern; an invalid pattern
                    ' throws ArgumentException, and the search ends with Nothing, so the caller
                    ' shows the not-found message.
                    Try
                        If Regex.IsMatch(targetvalue, targetstr) Then
                            Return e
                        End If
                    Catch ex As ArgumentException
                        Return Nothing
                    End Try
                Else
                    ' The default case is a substring match on the converted strings.
                    If targetvalue.Contains(targetstr) Then
                        Return e
                    End If
                End If
            End If
            ' With Onetime only the first cell is tested; MySearchInSelection uses this to check
            ' single selected cells.
            If Onetime = False Then
                e = GetNextcell(e, sp)
            Else
                e = Nothing
                Return Nothing
            End If
        Loop
        Return Nothing
    End Function
    ''' <summary>
    ''' $startcelの次のdatagridviewcellを返却する。nothingも含む
    ''' </summary>
    ''' <param name="startcel">比較元となるセル</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetNextcell(ByVal startcel As System.Windows.Forms.DataGridViewCell, ByVal sp As List(Of MySearchOption)) As System.Windows.Forms.DataGridViewCell
        Dim tC, tR As Integer
        ' When the grid lets users add rows, the last row is the new-row placeholder. A RowCount
        ' of 1 then means no data rows, and downward moves stop at RowCount-1.
        If (Not startcel.DataGridView.AllowUserToAddRows AndAlso startcel.DataGridView.RowCount = 0) OrElse (startcel.DataGridView.AllowUserToAddRows AndAlso startcel.DataGridView.RowCount = 1) Then Return Nothing
        tC = startcel.ColumnIndex
        tR = startcel.RowIndex
        ' Column-only mode moves one row up or down within the same column.
        If sp.Contains(MySearchOption.選択中のカラムのみ検索) = True Then
            '選択中のカラムのみの検索の場合
            tC = startcel.ColumnIndex
            If sp.Contains(MySearchOption.上へ検索) = True Then
                '選択中のカラムのみの検索で上へ検索の場合
                tR = startcel.RowIndex - 1
                If tR < 0 Then Return Nothing
            Else
                '選択中のカラムのみの検索で下へ検索の場合
                tR = tR + 1
                ' Reaching the index of the new-row placeholder ends a downward walk.
                If startcel.DataGridView.AllowUserToAddRows AndAlso tR = startcel.DataGridView.RowCount - 1 Then Return Nothing
            End If
        Else
            ' 選択中のカラムのみの検索でない場合
            '事前条件を満たしていないセルを選択できないようにする
            If sp.Contains(MySearchOption.上へ検索) = True Then
                '選択中のカラムのみの検索でなくて上へ検索の場合、
                If tC = 0 Then
                    '上へ検索で選択中のカラムのみ検索でないときに先頭のセルの時
                    tC = startcel.DataGridView.ColumnCount - PlusColumnCount - 1
                    tR = startcel.RowIndex - 1
                    If tR < 0 Then Return Nothing
                Else
                    '上へ検索で選択中のカラムのみの検索でないときに先頭のセル以外の時
                    tC = startcel.ColumnIndex - 1
                    tR = startcel.RowIndex
                End If
            Else
                '選択中のカラムのみの検索でなくて下へ検索の時
                If tC = startcel.DataGridView.ColumnCount - PlusColumnCount - 1 OrElse startcel.DataGridView.ColumnCount - PlusColumnCount - 1 < 0 Then
                    tC = 0
                    tR = startcel.RowIndex + 1
                    If startcel.DataGridView.AllowUserToAddRows AndAlso tR = startcel.DataGridView.RowCount - 1 Then Return Nothing
                Else
                    tC = startcel.ColumnIndex + 1
                    tR = startcel.RowIndex
                End If

            End If
        End If
        ' Without a new-row placeholder, stepping past the last row ends the walk here.
        If tR >= startcel.DataGridView.RowCount Then
            Return Nothing
        Else
            Return startcel.DataGridView.Rows(tR).Cells(tC)
        End If
    End Function
    ''' <summary>
    ''' DatagridView が保持する選択されたセルを順番に$inputstrと比較し、最初に一致するセルを返却する
    ''' </summary>
    ''' <param name="startIndex">Datagridview.selectedcellsのプロパティのうちどこから検索を始めるか指定する(0~)、大きすぎる値を指定するとマッチを行わない</param>
    ''' <param name="inputstr">比較するための文字列</param>
    ''' <param name="sp">MySearcption 型の値を複数指定する事ができる、ただし、選択範囲のみ検索、カラムのみ検索、上へ検索、下へ検索はここでは必要ないことに注意</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MySearchInSelection(ByVal startIndex As Integer, ByVal inputstr As String, ByVal sp As List(Of MySearchOption)) As System.Windows.Forms.DataGridViewCell
        Dim t As Form_MyQuery = Form_Main.SelectedForm_MyQuery
        ' Tests each selected cell once, from startIndex to the end and then from 0 to
        ' startIndex-1: with 5 cells and startIndex 3 the order is 3, 4, 0, 1, 2. The order
        ' follows the SelectedCells collection, not grid position.
        For i = startIndex To t.DataGridView1.GetCellCount(DataGridViewElementStates.Selected) - 1
            ' NextCell is left False so the selected cell itself is tested, and Onetime stops
            ' MySearch from walking into unselected cells.
            Dim tc As DataGridViewCell = MySearch(t.DataGridView1.SelectedCells.Item(i), inputstr, sp, , True)
            If tc IsNot Nothing Then Return tc
        Next
        For i = 0 To startIndex - 1
            Dim tc As DataGridViewCell = MySearch(t.DataGridView1.SelectedCells.Item(i), inputstr, sp, , True)
            If tc IsNot Nothing Then Return tc
        Next
        Return Nothing
    End Function
#End Region

#Region "イベントハンドラ"
#Region "正規表現入力補助"
    '正規表現入力補助を利用する事が選択された時に、DSHボタンをenableに(falseの時はdisableに)する
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        Button4.Enabled = CheckBox3.Checked
    End Sub
#End Region

    Private Sub Btn_Search1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Search1.Click
        Dim sp As New List(Of MySearchOption)
        Dim t As Form_MyQuery
        Dim FoundCell As System.Windows.Forms.DataGridViewCell = Nothing

        'GetOptionメソッドにByrefで渡し、生成してもらう
        GetOptions(sp)
        '処理に必要な定数の定義
        t = Form_Main.SelectedForm_MyQuery
        '現在の選択セルを取得

        Dim SelectedCells_list As New List(Of System.Windows.Forms.DataGridViewCell)
        ' The selection is copied before CurrentCell moves, so it can be reapplied after the hit
        ' becomes current.
        For Each ta As System.Windows.Forms.DataGridViewCell In t.DataGridView1.SelectedCells
            SelectedCells_list.Add(ta)
        Next

        If sp.Contains(MySearchOption.選択範囲内で検索) = True Then
            '選択範囲内で検索する場合
            'キーセルを探す なぜなら上にしろ下にしろ選択されているセルを上から順にマッチさせていかないとおかしな順になってしまう
            '為、任意の選択されたセルが現在のセルになればそのセルから順番にマッチさせないとダメ
            '次を検索する時は、必ず最後にある現在のセルをFoundCellにし、それを元に検索する(マッチはMySearch関数に任せる)
            For i_ As Integer = t.DataGridView1.GetCellCount(DataGridViewElementStates.Selected) - 1 To 0 Step -1
                If t.DataGridView1.SelectedCells(i_).RowIndex = t.DataGridView1.CurrentCell.RowIndex AndAlso t.DataGridView1.SelectedCells(i_).ColumnIndex = t.DataGridView1.CurrentCell.ColumnIndex Then
                    If SearchNextFlg = True Then
                        'SearchNextFlg が Trueであれば、1つ下のインデックスを検索に使う'しかしSearchNextFlg が Falseであれば、現在のインデックスを元に検索する
                        i_ += 1
                    Else
                        SearchNextFlg = True
                    End If
                    FoundCell = MySearchInSelection(i_, ComboBox1.Text, sp)
                    Exit For
                End If
            Next

            If FoundCell IsNot Nothing Then
                '見つかったセルについての処理
                t.DataGridView1.CurrentCell = FoundCell
                '現在見つかったセルを含めて選択をもう一度する
                For i_ = SelectedCells_list.Count - 1 To 0 Step -1
                    SelectedCells_list.Item(i_).Selected = True
                Next
            Else
                'みつからなかったとき
                MsgUeshita(sp)
            End If
        Else
            ' Outside selection mode the search starts after the current cell, and a hit replaces
            ' the whole selection with that single cell.
            If t.DataGridView1.CurrentCell IsNot Nothing Then FoundCell = MySearch(t.DataGridView1.CurrentCell, ComboBox1.Text, sp, True)
            If FoundCell IsNot Nothing Then
                '見つかったセルについての処理
                t.DataGridView1.ClearSelection()
                FoundCell.Selected = True
                t.DataGridView1.CurrentCell = FoundCell
            Else
                'みつからなかったとき
                MsgUeshita(sp)
            End If
        End If
        '検索文字列の更新等
        If SearchStr.Contains(ComboBox1.Text) = False Then
            ComboBox1.Items.Add(ComboBox1.Text)
            SearchStr.Add(ComboBox1.Text)
        End If
    End Sub
    Private Sub MsgUeshita(ByVal sp As List(Of MySearchOption))
        ' The upward message is used only for upward searches; downward and in-selection searches
        ' both show the downward message.
        If sp.Contains(MySearchOption.上へ検索) = True Then
            ' TopMost is cleared while the modal message box shows and is set to True afterward,
            ' whatever its earlier value.
            TopMost = False
            MsgBox(ChangeMessage(LanguageClass.KoreijouUP, """" & ComboBox1.Text & """"), MsgBoxStyle.Information)
            TopMost = True
        Else
            TopMost = False
            MsgBox(ChangeMessage(LanguageClass.KoreijouDown, """" & ComboBox1.Text & """"), MsgBoxStyle.Information)
            TopMost = True
        End If
    End Sub
    Private Sub Btn_Cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Cancel1.Click
        Me.Close()
    End Sub

#End Region

End Class
