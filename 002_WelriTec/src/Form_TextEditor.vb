' Shows the value of the current cell in the grid selected in Form_Main, lets the user edit it,
' and writes it back to that grid. Load restores the shared window and font settings, decodes BLOB
' bytes with a detected or chosen code page, and fills the text box. Timer1 then polls the grid:
' it closes the form when no grid is selected, sets the read-only state, and reloads the text
' whenever the table, row or column differs from the one last shown. NullFlg separates NULL from
' empty text, and saving passes through the grid form's SetBeforeChangeValue, a value change and
' MyCellEndEdit, in that order. The line-number gutter in PictureBox1 is painted by DrawRowIndex,
' which is called after every text, scroll, font, wrap or size change.
Option Explicit On
Option Infer Off
Imports System.IO
Imports System.Text
Public Class Form_TextEditor
    ''' <summary>
    ''' X offset of the line numbers in the gutter, recomputed on each DrawRowIndex call so the
    ''' numbers stay right-aligned.
    ''' </summary>
    Dim lineX As Integer
    ''' <summary>
    ''' Vertical pixel step between line numbers, taken from the editor font on load and on every
    ''' font change.
    ''' </summary>
    Dim lineHeight As Single
    Dim _NullFlg As Boolean = False
    ''' <summary>
    ''' Code page found by GetCode in Timer1; zero means no detection has succeeded yet, so
    ''' detection keeps running until it does.
    ''' </summary>
    Dim BlobEncoding As Integer = 0
    ''' <summary>
    ''' Table name of the grid when the text was last loaded, compared in Timer1 to detect that
    ''' another table was selected.
    ''' </summary>
    Dim TableName As String = ""
    Dim RefreshCount As Long
    ''' <summary>
    ''' True when the value to save is NULL rather than text. The setter also writes the status
    ''' message, so it must be set after ToolStripStatusLabel3 has its read-only text for the
    ''' current column.
    ''' </summary>
    Public Property NullFlg() As Boolean
        Get
            Return _NullFlg
        End Get
        Set(ByVal value As Boolean)
            _NullFlg = value
            If _NullFlg = True Then
                ToolStripStatusLabel4.Text = "NULLが設定されています。"
            Else
                ' An empty value gets one of two messages: if the column status mentions BLOB, the
                ' bytes could not be shown as text; otherwise the value is an empty string.
                If RichTextBoxEx1.Text = "" Then
                    If ToolStripStatusLabel3.Text.Contains("BLOB") Then
                        ToolStripStatusLabel4.Text = "文字列として取得できませんでした。"
                    Else
                        ToolStripStatusLabel4.Text = "空文字が設定されています。"
                    End If
                Else
                    ToolStripStatusLabel4.Text = ""
                End If
            End If
        End Set
    End Property

#Region "ウィンドウ状態変更時に行番号を再描画する"

    ''' <summary>
    ''' Maximize and restore resize the form without raising ResizeEnd, so the gutter is redrawn
    ''' here after the base handler has applied the new size.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = &H112 Then 'WM_SYSCOMMAND
            ' The low four bits of the WM_SYSCOMMAND parameter are reserved by Windows and must be
            ' masked off before comparing with SC_ values.
            Select Case m.WParam.ToInt32() And &HFFF0
                Case &HF020 'SC_MINIMIZE
                    MyBase.WndProc(m)
                Case &HF030 'SC_MAXIMIZE
                    MyBase.WndProc(m)
                    DrawRowIndex()
                Case &HF120 'SC_RESTORE
                    MyBase.WndProc(m)
                    DrawRowIndex()
                Case Else
                    MyBase.WndProc(m)
            End Select
        Else
            MyBase.WndProc(m)
        End If

    End Sub
#End Region

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub Form_TextEditor_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Finds the rightmost edge of all screens and, when the restored position ends past it,
        ' moves the form back inside. Example: screens ending at 1920 and 3840, width 800, left
        ' 3500 gives right 4300 > 3840, so Left becomes 3840 - 800 - 10 = 3030.
        Me.Location = TextEditorLocation
        '↓起動時位置変更（見切れ対策）------------------
        Dim a As Integer = 0
        For Each s As System.Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
            If a < s.Bounds.Right Then
                a = s.Bounds.Right
            End If
        Next s
        If Me.Right > a Then
            Me.Left = a - Me.Width - 10
        End If
        '↑-------------------------------------------
        Me.Size = TextEditorSize
        ' An empty family or a zero size means no font was saved yet, so the default control font
        ' at size 10 is used.
        If TextEditorFontFamily = "" Then
            TextEditorFontFamily = Control.DefaultFont.FontFamily.Name
        End If
        If TextEditorFontSize = 0 Then
            TextEditorFontSize = 10
        End If
        Me.WindowState = TextEditorWinState
        RichTextBoxEx1.Font = New Font(TextEditorFontFamily, TextEditorFontSize)
        RichTextBoxEx1.AcceptsTab = True
        RichTextBoxEx1.LanguageOption = RichTextBoxLanguageOptions.UIFonts
        RichTextBoxEx1.Text = " "
        RichTextBoxEx1.Text = ""
        RichTextBoxEx1.WordWrap = TextEditorWrap
        ToolStripMenuItem7.Checked = TextEditorWrap

        Dim DataGridViewEx1 As DataGridViewEx = Form_Main.SelectedForm_DataGridView.SelectedDGV

#Region "BLOBデータ文字コード判定"

        Dim BlobCode As Encoding = Nothing
        ' For a non-null BLOB cell, GetCode guesses the text encoding of the bytes; on success its
        ' code page becomes TextEditorEncoding so the menu below checks the matching item.
        If DataGridViewEx1.FieldsInfo(DataGridViewEx1.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB Then
            If Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.Value IsNot DBNull.Value Then
                BlobCode = GetCode(CType(Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.Value, Byte()))
            End If
            If BlobCode IsNot Nothing Then
                TextEditorEncoding = BlobCode.CodePage
            End If
        End If

#End Region

        'BLOBデータの文字コードメニュー
        For Each c As ToolStripMenuItem In ToolStripMenuItem11.DropDownItems
            ' Each encoding menu item holds its code page in Tag; only the item equal to
            ' TextEditorEncoding stays checked.
            If TextEditorEncoding = CInt(c.Tag) Then
                c.Checked = True
            Else
                c.Checked = False
            End If
        Next

        If Form_Main.SelectedForm_DataGridView.SelectedDGV IsNot Nothing Then
            ' BLOB bytes are decoded with the detected encoding, or UTF-8 when detection failed;
            ' other types are shown as they are, and DBNull as empty text.
            If DataGridViewEx1.CurrentCell.Value IsNot DBNull.Value Then
                If DataGridViewEx1.FieldsInfo(DataGridViewEx1.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB AndAlso BlobCode IsNot Nothing Then
                    RichTextBoxEx1.Text = BlobCode.GetString(CType(DataGridViewEx1.CurrentCell.Value, Byte()))
                ElseIf DataGridViewEx1.FieldsInfo(DataGridViewEx1.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB AndAlso BlobCode Is Nothing Then
                    RichTextBoxEx1.Text = System.Text.Encoding.UTF8.GetString(CType(DataGridViewEx1.CurrentCell.Value, Byte()))
                Else
                    RichTextBoxEx1.Text = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.Value
                End If
            Else
                RichTextBoxEx1.Text = ""
            End If
        End If
        ' In EditProgrammatically mode every row is data; otherwise the last row is the new-row
        ' placeholder and is not counted. Example: 11 rows in an editable grid show "/ 10".
        If Form_Main.SelectedForm_DataGridView.SelectedDGV.EditMode = DataGridViewEditMode.EditProgrammatically Then
            ToolStripLabel2.Text = "/ " & Form_Main.SelectedForm_DataGridView.SelectedDGV.RowCount
        Else
            ToolStripLabel2.Text = "/ " & Form_Main.SelectedForm_DataGridView.SelectedDGV.RowCount - 1
        End If
        TableName = Form_Main.SelectedForm_DataGridView.SelectedDGV.TableName
        ' Clears the change flag after filling, so the save button, which Timer1 ties to Modified,
        ' starts disabled.
        RichTextBoxEx1.Modified = False
        lineHeight = RichTextBoxEx1.Font.GetHeight()
    End Sub
    ''' <summary>
    ''' Paints line numbers straight onto PictureBox1 with CreateGraphics. That drawing is lost on
    ''' the next repaint, so every event that moves or changes lines calls this method again.
    ''' </summary>
    Public Sub DrawRowIndex()
        ' Refresh erases the numbers drawn before, so old ones never remain under the new ones.
        PictureBox1.Refresh()

        Dim g As Graphics = PictureBox1.CreateGraphics()
        Dim rowFont As New Font(TextEditorFontFamily, TextEditorFontSize)
        Dim lines As Integer

        ' Zero-based index of the line holding the last character, one less than the line count;
        ' with WordWrap on, RichTextBox counts displayed lines, so a wrapped paragraph gets
        ' several numbers.
        Dim totallines As Integer = RichTextBoxEx1.GetLineFromCharIndex(RichTextBoxEx1.Text.Length)        '  内容の総行数

        ' Rows that fit in the gutter plus five spare, capped at the last line index. Because the
        ' loop below is inclusive, three lines of text give lines = 2 and draw 1, 2 and 3.
        lines = CInt((PictureBox1.Height) / (rowFont.Height) + 5)
        '＊表示可能行数
        If (totallines < lines) Then
            lines = totallines
        End If

        Dim fci As Integer '= first char index
        ' The character at the top-left corner of the text area gives the first visible line, so
        ' the numbering follows the scroll position.
        fci = RichTextBoxEx1.GetCharIndexFromPosition(New Point(0, 0))

        '最初の行をすばやく得るにはGetLineFromCharIndexを使う
        Dim fli As Integer '= first line index
        fli = RichTextBoxEx1.GetLineFromCharIndex(fci)

        ' Right-aligns seven-digit numbers, leaving 4 pixels before the separator line.
        lineX = CInt(PictureBox1.Width - g.MeasureString("0000000", rowFont).Width - 4)
        '◎GetPositionは内部で４バイト整数に収まらないとエラー
        Dim now As Point = New Point(lineX, RichTextBoxEx1.GetPositionFromCharIndex(RichTextBoxEx1.GetFirstCharIndexFromLine(fli)).Y)

        'スクロールバーの位置に従って、どれだけオフセットがあるかを計算する
        Dim i As Integer
        For i = fli To fli + lines
            ' Draws i + 1 so the numbers are one-based, padded to seven characters. Example: first
            ' visible line index 20 with lines = 30 draws 21 to 51.
            g.DrawString(String.Format("{0,7}", i + 1), rowFont, Brushes.Black, now)
            now.Y = CInt(now.Y + lineHeight)
        Next

        ' Separator between gutter and text, 5 pixels from the gutter's right edge.
        g.DrawLine(Pens.LightBlue, New Point(PictureBox1.Width - 5, 1), New PointF(PictureBox1.Width - 5, PictureBox1.Height - 1))
        rowFont.Dispose()
        g.Dispose()
    End Sub

    Private Sub RichTextBoxEx1_FontChanged(sender As Object, e As EventArgs) Handles RichTextBoxEx1.FontChanged
        ' Resizes the gutter to seven zeros in the saved font settings, not the control's new
        ' font; ToolStripMenuItem6 therefore measures again after it updates those settings.
        lineHeight = RichTextBoxEx1.Font.GetHeight

        Dim g As Graphics = PictureBox1.CreateGraphics
        PictureBox1.Width = CInt(g.MeasureString("0000000", New Font(TextEditorFontFamily, TextEditorFontSize)).Width)
        g.Dispose()

        DrawRowIndex()
    End Sub

    Private Sub RichTextBoxEx1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBoxEx1.TextChanged
        ' Typing into a NULL value makes it a string, so non-empty text clears NullFlg; empty text
        ' leaves the flag unchanged, which keeps NULL and empty string apart.
        DrawRowIndex()
        If RichTextBoxEx1.Text <> "" Then
            NullFlg = False
        End If
    End Sub

    Private Sub RichTextBoxEx1_VScroll(sender As Object, e As EventArgs) Handles RichTextBoxEx1.VScroll
        DrawRowIndex()
    End Sub

    Private Sub 貼り付けPToolStripButton_Click(sender As Object, e As EventArgs) Handles 貼り付けPToolStripButton.Click, 貼り付けPToolStripMenuItem.Click, ToolStripMenuItem3.Click
        ' Pastes only the plain-text format, then applies the configured font to the whole box
        ' again.
        Dim f As DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)
        RichTextBoxEx1.Paste(f)
        RichTextBoxEx1.Font = New Font(TextEditorFontFamily, TextEditorFontSize)

    End Sub

    Private Sub コピーCToolStripButton_Click(sender As Object, e As EventArgs) Handles コピーCToolStripButton.Click, コピーCToolStripMenuItem.Click, ToolStripMenuItem2.Click
        RichTextBoxEx1.Copy()
    End Sub

    Private Sub 切り取りUToolStripButton_Click(sender As Object, e As EventArgs) Handles 切り取りUToolStripButton.Click, 切り取りTToolStripMenuItem.Click, ToolStripMenuItem1.Click
        RichTextBoxEx1.Cut()
    End Sub

    Private Sub 元に戻すUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 元に戻すUToolStripMenuItem.Click
        RichTextBoxEx1.Undo()
    End Sub

    Private Sub やり直しRToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles やり直しRToolStripMenuItem.Click
        RichTextBoxEx1.Redo()
    End Sub

    Private Sub すべて選択AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles すべて選択AToolStripMenuItem.Click
        RichTextBoxEx1.SelectAll()
    End Sub

    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        ' Jumps to the last data row in the same column. ToRow 2 skips the new-row placeholder; a
        ' read-only grid has no placeholder, so 1 is used. Example: 11 rows in an editable grid
        ' select row index 9.
        Dim columnIndex As Integer = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.ColumnIndex
        Dim ToRow As Integer = 2 '新規行分
        If Form_Main.SelectedForm_DataGridView.SelectedDGV.EditMode = DataGridViewEditMode.EditProgrammatically Then ToRow = 1
        Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell = Form_Main.SelectedForm_DataGridView.SelectedDGV.Rows(Form_Main.SelectedForm_DataGridView.SelectedDGV.RowCount - ToRow).Cells(columnIndex)
    End Sub

    ''' <summary>
    ''' Moves one row down, stopping at the last data row, with the same placeholder rule as
    ''' ToolStripButton9. The text itself is reloaded by Timer1 once it sees the new row.
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        Dim columnIndex As Integer = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.ColumnIndex
        Dim ToRow As Integer = 2 '新規行分
        If Form_Main.SelectedForm_DataGridView.SelectedDGV.EditMode = DataGridViewEditMode.EditProgrammatically Then ToRow = 1
        Dim rowindex As Integer = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.RowIndex
        If rowindex < Form_Main.SelectedForm_DataGridView.SelectedDGV.RowCount - ToRow Then
            Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell = Form_Main.SelectedForm_DataGridView.SelectedDGV.Rows(rowindex + 1).Cells(columnIndex)
        End If
    End Sub

    ''' <summary>
    ''' Moves one row up and does nothing on the first row.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        Dim columnIndex As Integer = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.ColumnIndex
        Dim rowindex As Integer = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.RowIndex
        If rowindex > 0 Then
            Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell = Form_Main.SelectedForm_DataGridView.SelectedDGV.Rows(rowindex - 1).Cells(columnIndex)
        End If
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        Dim columnIndex As Integer = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.ColumnIndex
        Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell = Form_Main.SelectedForm_DataGridView.SelectedDGV.Rows(0).Cells(columnIndex)
    End Sub

    ''' <summary>
    ''' Polls the selected grid each tick. With no grid selected the editor closes itself.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Form_Main.SelectedForm_DataGridView Is Nothing OrElse Form_Main.SelectedForm_DataGridView.SelectedDGV Is Nothing Then
            Close()
            Exit Sub
        End If
        If Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell IsNot Nothing Then
            Dim DataGridView1 As DataGridViewEx = Form_Main.SelectedForm_DataGridView.SelectedDGV

#Region "読み取り専用判定"

            ' Checks in order: read-only grid, new-row placeholder, BOOLEAN column, BLOB column;
            ' only the final branch allows editing. Read-only states keep a white background so
            ' the text stays readable.
            If Form_Main.SelectedForm_DataGridView.SelectedDGV.EditMode = DataGridViewEditMode.EditProgrammatically Then
                RichTextBoxEx1.ReadOnly = True
                RichTextBoxEx1.BackColor = Color.White
                ToolStripStatusLabel3.Text = "読み取り専用です。"
            ElseIf Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.RowIndex = Form_Main.SelectedForm_DataGridView.SelectedDGV.RowCount - 1 Then
                RichTextBoxEx1.ReadOnly = True
                RichTextBoxEx1.BackColor = Color.White
                ToolStripStatusLabel3.Text = "編集不可(新規行)"
            ElseIf Form_Main.SelectedForm_DataGridView.SelectedDGV.FieldsInfo(Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BOOLEAN Then
                RichTextBoxEx1.ReadOnly = True
                RichTextBoxEx1.BackColor = Color.White
                ToolStripStatusLabel3.Text = "編集不可(BOOLEAN型)"
            ElseIf Form_Main.SelectedForm_DataGridView.SelectedDGV.FieldsInfo(Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB Then
                RichTextBoxEx1.ReadOnly = True
                ToolStripStatusLabel3.Text = "編集不可(BLOB型)"
                RichTextBoxEx1.BackColor = Color.White
            Else
                RichTextBoxEx1.ReadOnly = False
                ToolStripStatusLabel3.Text = "編集可能です。"
            End If

#End Region

            ' Reloads only when the table, the one-based row shown in ToolStripTextBox1 or the
            ' column in ToolStripStatusLabel2 differs from the current cell, so edits are not
            ' overwritten on every tick.
            If TableName <> DataGridView1.TableName OrElse Val(ToolStripTextBox1.Text) <> DataGridView1.CurrentCell.RowIndex + 1 OrElse CInt(ToolStripStatusLabel2.Text) <> DataGridView1.CurrentCell.ColumnIndex + 1 Then
                If DataGridView1.CurrentCell IsNot Nothing AndAlso DataGridView1.CurrentCell.Value IsNot DBNull.Value Then
                    If DataGridView1.FieldsInfo IsNot Nothing AndAlso DataGridView1.FieldsInfo(DataGridView1.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB Then

#Region "BLOBデータ文字コード判定"

                        ' Detection runs only while BlobEncoding is zero; afterwards the bytes are
                        ' decoded with TextEditorEncoding, which the encoding menu can change.
                        If BlobEncoding = 0 Then
                            Dim BlobCode As Encoding = GetCode(CType(DataGridView1.CurrentCell.Value, Byte()))
                            If BlobCode IsNot Nothing Then
                                BlobEncoding = BlobCode.CodePage
                                TextEditorEncoding = BlobEncoding
                            End If
                        End If

#End Region

                        RichTextBoxEx1.Text = System.Text.Encoding.GetEncoding(TextEditorEncoding).GetString(CType(DataGridView1.CurrentCell.Value, Byte()))
                    Else
                        RichTextBoxEx1.Text = DataGridView1.CurrentCell.Value
                    End If
                    ' NullFlg is set after the text because assigning Text raises TextChanged,
                    ' which can itself clear the flag; this order leaves the status message
                    ' matching the loaded value.
                    NullFlg = False
                ElseIf DataGridView1.CurrentCell IsNot Nothing AndAlso DataGridView1.CurrentCell.Value Is DBNull.Value Then
                    RichTextBoxEx1.Text = ""
                    NullFlg = True
                Else
                    RichTextBoxEx1.Text = ""
                    NullFlg = False
                End If
                ' Records the row, column and table just loaded; these are the values the
                ' comparison above checks on the next tick.
                ToolStripTextBox1.Text = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.RowIndex + 1
                ToolStripStatusLabel2.Text = Form_Main.SelectedForm_DataGridView.SelectedDGV.CurrentCell.ColumnIndex + 1
                TableName = Form_Main.SelectedForm_DataGridView.SelectedDGV.TableName
                If Form_Main.SelectedForm_DataGridView.SelectedDGV.EditMode = DataGridViewEditMode.EditProgrammatically Then
                    ToolStripLabel2.Text = "/ " & Form_Main.SelectedForm_DataGridView.SelectedDGV.RowCount
                Else
                    ToolStripLabel2.Text = "/ " & Form_Main.SelectedForm_DataGridView.SelectedDGV.RowCount - 1
                End If

                ' A freshly loaded cell has no pending edit, so the save button is disabled until
                ' the user changes something.
                RichTextBoxEx1.Modified = False
            End If
        End If
        上書き保存SToolStripButton.Enabled = RichTextBoxEx1.Modified
    End Sub

    ''' <summary>
    ''' Three cases: in a read-only editor on an editable grid (BLOB, BOOLEAN or new-row cells) only
    ''' NULL can be written; in an editable editor the text or NULL is written; a grid in
    ''' EditProgrammatically mode rejects saving. In both write paths SetBeforeChangeValue is called
    ''' before the cell changes and MyCellEndEdit after it.
    ''' </summary>
    Private Sub 上書き保存SToolStripButton_Click(sender As Object, e As EventArgs) Handles 上書き保存SToolStripButton.Click, 上書き保存SToolStripMenuItem.Click
        Dim frmMain As Form_DataGridView = Form_Main.SelectedForm_DataGridView
        If RichTextBoxEx1.ReadOnly = True AndAlso frmMain.SelectedDGV.EditMode <> DataGridViewEditMode.EditProgrammatically Then
            If NullFlg Then
                frmMain.SetBeforeChangeValue(frmMain.SelectedDGV.CurrentCell.RowIndex, frmMain.SelectedDGV.CurrentCell.ColumnIndex)

                Dim del As New List(Of DataGridViewCell)
                del.Add(frmMain.SelectedDGV.CurrentCell)
                ' NULL is written by passing a one-cell list to the grid form's DeleteCellValue
                ' rather than by assigning a value.
                frmMain.DeleteCellValue(del)

                frmMain.MyCellEndEdit(frmMain.SelectedDGV.CurrentCell.RowIndex, frmMain.SelectedDGV.CurrentCell.ColumnIndex, True)
                RichTextBoxEx1.Modified = False
            Else
                MsgBox("このカラムへの編集はNULLに設定のみ可能です。", MsgBoxStyle.Information)
            End If
        ElseIf frmMain.SelectedDGV.EditMode <> DataGridViewEditMode.EditProgrammatically Then
            frmMain.SetBeforeChangeValue(frmMain.SelectedDGV.CurrentCell.RowIndex, frmMain.SelectedDGV.CurrentCell.ColumnIndex)
            If NullFlg Then
                Dim del As New List(Of DataGridViewCell)
                del.Add(frmMain.SelectedDGV.CurrentCell)
                frmMain.DeleteCellValue(del)
            Else
                ' Text is written straight to the cell value, so a BLOB column never reaches this
                ' line: BLOB cells always make the editor read-only.
                frmMain.SelectedDGV.CurrentCell.Value = RichTextBoxEx1.Text
            End If
            frmMain.MyCellEndEdit(frmMain.SelectedDGV.CurrentCell.RowIndex, frmMain.SelectedDGV.CurrentCell.ColumnIndex, True)
            RichTextBoxEx1.Modified = False
        Else
            MsgBox("このテーブルは現在編集できません。", MsgBoxStyle.Information)
        End If
        frmMain = Nothing
    End Sub

    Private Sub 名前を付けて保存AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem18.Click, ToolStripMenuItem19.Click, ToolStripMenuItem20.Click, ToolStripMenuItem21.Click, ToolStripMenuItem22.Click, ToolStripMenuItem23.Click

        Using sf As New SaveFileDialog()
            sf.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
            If sf.ShowDialog() <> DialogResult.Cancel Then
                Try
                    ' Each encoding menu item holds its code page in Tag; the text is saved with
                    ' that encoding, and write errors are only reported in a message box.
                    File.WriteAllText(sf.FileName, RichTextBoxEx1.Text, Encoding.GetEncoding(CInt(sender.Tag)))
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information)
                End Try
            End If
        End Using
    End Sub

    Private Sub Form_TextEditor_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Stores font, position, size and window state in the shared settings that Load reads, so
        ' the next editor opens the same way.
        TextEditorFontFamily = RichTextBoxEx1.Font.FontFamily.Name
        TextEditorFontSize = RichTextBoxEx1.Font.Size
        TextEditorLocation = Me.Location
        TextEditorSize = Me.Size
        TextEditorWinState = Me.WindowState
    End Sub

    Private Sub Form_TextEditor_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' Saves the same settings as Closing once a drag-resize or move ends, and redraws the
        ' gutter for the new height.
        TextEditorFontFamily = RichTextBoxEx1.Font.FontFamily.Name
        TextEditorFontSize = RichTextBoxEx1.Font.Size
        TextEditorLocation = Me.Location
        TextEditorSize = Me.Size
        TextEditorWinState = Me.WindowState
        DrawRowIndex()
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        RichTextBoxEx1.SelectAll()
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Items 1, 2 and 3 are cut, copy and paste, going by their Click handlers. On a read-only
        ' grid only copy is offered, and only with a selection; otherwise paste needs an editable
        ' box, cut needs a selection and an editable box, and copy needs a selection.
        If Form_Main.SelectedForm_DataGridView.SelectedDGV.EditMode = DataGridViewEditMode.EditProgrammatically Then
            ToolStripMenuItem1.Enabled = False
            ToolStripMenuItem3.Enabled = False
            If RichTextBoxEx1.SelectionLength = 0 Then
                ToolStripMenuItem2.Enabled = False
            Else
                ToolStripMenuItem2.Enabled = True
            End If
        Else
            If RichTextBoxEx1.ReadOnly = False Then
                ToolStripMenuItem3.Enabled = True
            Else
                ToolStripMenuItem3.Enabled = False
            End If
            If RichTextBoxEx1.SelectionLength = 0 Then
                ToolStripMenuItem1.Enabled = False
                ToolStripMenuItem2.Enabled = False
            Else
                If RichTextBoxEx1.ReadOnly = True Then
                    ToolStripMenuItem1.Enabled = False
                Else
                    ToolStripMenuItem1.Enabled = True
                End If
                ToolStripMenuItem2.Enabled = True
            End If
        End If
        RichTextBoxEx1.Focus()
    End Sub

#Region "フォントサイズ変更"

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        Dim g As Graphics
        Using f As New FontDialog
            f.Font = RichTextBoxEx1.Font
            If f.ShowDialog <> DialogResult.Cancel Then

                ' Changing the font does not change the content, so the previous Modified state is
                ' put back and the save button does not light up.
                Dim bl As Boolean = RichTextBoxEx1.Modified
                RichTextBoxEx1.Font = f.Font
                TextEditorFontFamily = f.Font.FontFamily.Name
                TextEditorFontSize = f.Font.Size
                PictureBox1.Refresh()
                RichTextBoxEx1.Modified = bl
            End If
        End Using

        ' Measured again here because the Font assignment above raised FontChanged before the
        ' saved settings held the new font.
        g = PictureBox1.CreateGraphics
        PictureBox1.Width = CInt(g.MeasureString("0000000", New Font(TextEditorFontFamily, TextEditorFontSize)).Width)
        g.Dispose()

        DrawRowIndex()
    End Sub

#End Region

    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        ' Stores the new Checked state as the shared wrap setting and redraws, since wrapping
        ' changes how many displayed lines there are.
        TextEditorWrap = ToolStripMenuItem7.Checked
        RichTextBoxEx1.WordWrap = TextEditorWrap
        DrawRowIndex()
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click, ToolStripMenuItem9.Click
        ' Sets the value to NULL: the text is cleared and Modified is set so the save button turns
        ' on. Does nothing when the value is already NULL.
        If NullFlg = False Then
            RichTextBoxEx1.Text = ""
            NullFlg = True
            RichTextBoxEx1.Modified = True
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click, ToolStripMenuItem10.Click
        Dim f As Form
        ' Reuses an open search form, found by name, instead of opening a second one.
        For Each f In Application.OpenForms
            If f.Name.Contains("TextEditorSearch") Then
                f.Activate()
                CType(f, Form_TextEditorSearch).TextBox1.Focus()
                Exit Sub
            End If
        Next

        Dim Form_TextEditorSearch1 As Form_TextEditorSearch = My.Forms.Form_TextEditorSearch
        Dim x As Integer = Me.Left
        ' Places the search form above the editor, below it if that would go past the top of the
        ' screen, and offset 20 pixels inside the editor if below would go near the bottom.
        ' Example: Top 30 and search height 100 give y = -70, so y becomes Top + Height.
        Dim y As Integer = Me.Top - Form_TextEditorSearch1.Height
        If y < 0 Then y = Me.Top + Me.Height
        If y > My.Computer.Screen.Bounds.Height - 50 Then
            y = Me.Top + 20
            x = x + 20
        End If
        Form_TextEditorSearch1.Location = New Point(x, y)
        ' Show(Me) makes the editor the owner of the search form.
        Form_TextEditorSearch1.Show(Me)
        Form_TextEditorSearch1.TextBox1.Focus()
        Form_TextEditorSearch1 = Nothing
    End Sub

    ''' <summary>
    ''' Keeps exactly one encoding item checked, stores its code page from Tag, and decodes the
    ''' current cell again with it.
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click, ToolStripMenuItem13.Click, ToolStripMenuItem14.Click, ToolStripMenuItem15.Click, ToolStripMenuItem16.Click, ToolStripMenuItem17.Click
        For Each c As ToolStripMenuItem In ToolStripMenuItem11.DropDownItems
            c.Checked = False
        Next
        CType(sender, ToolStripMenuItem).Checked = True
        TextEditorEncoding = sender.Tag
        ReloadText()
    End Sub

#Region "BLOB型の場合のみBLOBデータの文字コードを有効にする"

    Private Sub ToolStripMenuItem5_DropDownOpening(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.DropDownOpening
        Dim DataGridViewEx1 As DataGridViewEx = Form_Main.SelectedForm_DataGridView.SelectedDGV
        ' The encoding submenu only affects BLOB columns, so it is disabled for all others.
        If DataGridViewEx1.FieldsInfo(DataGridViewEx1.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB Then
            ToolStripMenuItem11.Enabled = True
        Else
            ToolStripMenuItem11.Enabled = False
        End If
    End Sub

#End Region

#Region "BLOBデータの文字コードを表しているメニューにチェックをつける"

    Private Sub ToolStripMenuItem11_DropDownOpening(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.DropDownOpening
        For Each c As ToolStripMenuItem In ToolStripMenuItem11.DropDownItems
            ' Syncs the checks with TextEditorEncoding, which Load or Timer1 may have changed
            ' after detection.
            If c.Tag = TextEditorEncoding Then
                c.Checked = True
            Else
                c.Checked = False
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Reloads the current cell the same way Timer1 does, but without encoding detection, so the
    ''' code page chosen in the menu is the one used.
    ''' </summary>
    Private Sub ReloadText()
        Dim DataGridViewEx1 As DataGridViewEx = Form_Main.SelectedForm_DataGridView.SelectedDGV
        If DataGridViewEx1.CurrentCell IsNot Nothing AndAlso DataGridViewEx1.CurrentCell.Value IsNot DBNull.Value Then
            If DataGridViewEx1.FieldsInfo IsNot Nothing AndAlso DataGridViewEx1.FieldsInfo(DataGridViewEx1.CurrentCell.ColumnIndex).DataType = SQLite.Data.Type.BLOB Then
                RichTextBoxEx1.Text = System.Text.Encoding.GetEncoding(TextEditorEncoding).GetString(CType(DataGridViewEx1.CurrentCell.Value, Byte()))
            Else
                RichTextBoxEx1.Text = DataGridViewEx1.CurrentCell.Value
            End If
            NullFlg = False
        ElseIf DataGridViewEx1.CurrentCell IsNot Nothing AndAlso DataGridViewEx1.CurrentCell.Value Is DBNull.Value Then
            RichTextBoxEx1.Text = ""
            NullFlg = True
        Else
            RichTextBoxEx1.Text = ""
            NullFlg = False
        End If
    End Sub

    Private Sub 終了XToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 終了XToolStripMenuItem.Click
        ' Closing raises the Closing handler, which saves the window and font settings.
        Me.Close()
    End Sub

End Class
