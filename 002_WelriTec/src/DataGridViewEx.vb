Imports WelriTec.SQLite
Imports System.Text

Partial Public Class DataGridViewEx
    Inherits DataGridView

    Public Event TextChanged2(ByRef sender As Object, ByVal e As System.EventArgs)

    Public Event EditingTextBox_KeyDown(ByRef sender As Object, ByVal e As KeyEventArgs)

    Public Property HasRowid As Boolean = False

    Public Overrides Function GetClipboardContent() As System.Windows.Forms.DataObject

        Dim Obj As DataObject = MyBase.GetClipboardContent
        Dim _Obj As New DataObject
        Dim val As String
        Try
            If EditingControl Is Nothing Then
                If Obj IsNot Nothing Then
                    val = Obj.GetText(TextDataFormat.Text)
                    ' Mono's grid ends the rows with Environment.NewLine, a bare line feed there;
                    ' the copy and the paste split rows at CrLf.
                    val = Replace(val, Environment.NewLine, ControlChars.CrLf)
                Else
                    Return Nothing
                End If
            Else
                ' While a cell is being edited, only the selected text of the editing control is
                ' copied. DirectCast requires that control to be a TextBox.
                val = DirectCast(EditingControl, System.Windows.Forms.TextBox).SelectedText
            End If
            ' With whole rows selected, lines that start with a tab lose it. Other lines come out
            ' empty because their slot stays Nothing.
            If Me.SelectedRows.Count > 0 Then
                Dim v() As String = Split(val, ControlChars.CrLf)
                Dim _V(v.Length - 1) As String
                For i As Integer = 0 To v.Length - 1
                    If v(i).StartsWith(ControlChars.Tab) Then _V(i) = v(i).Substring(1)
                Next
                val = Join(_V, ControlChars.CrLf)
            End If

            ' Null cells display as "(null)" (set in New), so removing it copies them as empty.
            ' Any cell text containing "(null)" loses it too.
            _Obj.SetText(Replace(val, "(null)", ""))
        Catch ex As Exception
            ' On error the message is shown and the empty DataObject is still returned.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        Return _Obj
    End Function

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' With MovStyle RIGHT, Enter moves like Tab to the next cell instead of down.
        If MovStyle = MoveStyle.RIGHT Then
            If Not ((keyData And Keys.Shift) = Keys.Shift) And (keyData And Keys.KeyCode) = Keys.Enter And Not (MovStyle = MoveStyle.DOWN) Then
                Return Me.ProcessTabKey(keyData)
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As System.Boolean
        ' Mono's Escape cancels the edit without CellEndEdit: in a row added for the edit it ends
        ' as an edit with nothing typed (OnCellEndEdit), and the cell stays in the new-row line.
        ' The edit's text box is let go of, as the form does on CellEndEdit, and the grid takes the
        ' focus the hidden editor kept, so the cell menu, copy and keys act on the cells again.
        If OnMono AndAlso e.KeyCode = Keys.Escape AndAlso Me.IsCurrentCellInEditMode AndAlso MyBase.ProcessDataGridViewKey(e) Then
            If AddedForEdit Then
                Me.OnCellEndEdit(New DataGridViewCellEventArgs(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex))
                Me.CurrentCell = Me.Rows(Me.NewRowIndex).Cells(Me.CurrentCell.ColumnIndex)
            End If
            _EditTextBox = Nothing
            Me.Focus()
            Return True
        End If

        If MovStyle = MoveStyle.RIGHT Then
            If ((e.KeyCode = Keys.Enter) And Not (MovStyle = MoveStyle.DOWN)) Then
                Return Me.ProcessTabKey(e.KeyCode)
            End If
        End If
        ' Unless MoveNext is set, four cases return False without calling the base handler while a
        ' cell is edited: Right at the end of the text, Left at its start, Down on the last line
        ' and Up on the first. The grid's own handling is skipped for these keys.
        If Not MoveNext Then
            If _EditTextBox IsNot Nothing Then

                If _EditTextBox.Text.Length = _EditTextBox.SelectionStart AndAlso e.KeyCode = Keys.Right Then
                    Return False
                ElseIf _EditTextBox.SelectionStart = 0 AndAlso e.KeyCode = Keys.Left Then
                    Return False
                ElseIf e.KeyCode = Keys.Down AndAlso CheckLastLine() Then
                    Return False
                ElseIf e.KeyCode = Keys.Up And CheckFastLine() Then
                    Return False
                End If
            End If
        End If

        ' Keys that take the cell down out of a row added for an edit end the edit first: it may
        ' take the row out, and Mono's grid goes on with the row it chose before.
        If OnMono AndAlso AddedForEdit AndAlso Me.IsCurrentCellInEditMode AndAlso (e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.PageDown) AndAlso Not EndEditBeforeMove() Then Return True
        Return MyBase.ProcessDataGridViewKey(e)
    End Function

    Private Function CheckFastLine() As Boolean
        If _EditTextBox IsNot Nothing Then
            If _EditTextBox.Lines.Count > 0 AndAlso _EditTextBox.SelectionStart < _EditTextBox.Lines(0).Length Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' True when the characters after the caret, less one, are fewer than the last line's length.
    ''' For "ab" &amp; CrLf &amp; "cd" (length 6), SelectionStart 4 gives 6 - 4 - 1 = 1 &lt; 2,
    ''' True; SelectionStart 3 gives 2, False.
    ''' </summary>
    Private Function CheckLastLine() As Boolean
        If _EditTextBox IsNot Nothing Then
            Dim lineArr() As String = _EditTextBox.Lines

            If _EditTextBox.Lines.Count > 0 AndAlso _EditTextBox.Text.Length - _EditTextBox.SelectionStart - 1 < lineArr(lineArr.Length - 1).Length Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function
#Region "プロパティ"
    Public Property DeleteItemsSQL As List(Of String)

    Public Property TableName As String

    Private _FiledsInfo As List(Of Field)
    Public Property FieldsInfo As List(Of Field)
        Get
            Return _FiledsInfo
        End Get
        Set(value As List(Of Field))
            _FiledsInfo = value
        End Set
    End Property

    Private _Password As String

    Public ReadOnly Property Password As String
        Get
            Return _Password
        End Get
    End Property

    Public Property SortType As System.Windows.Forms.SortOrder


    Private _IncrementStart As Long
    Public Property IncrementStart() As Long
        Get
            Return _IncrementStart
        End Get
        Set(value As Long)
            _IncrementStart = value
        End Set
    End Property

    Private _Last_Insert_RowID As Long
    Public Property Last_Insert_RowID() As Long
        Get
            Return _Last_Insert_RowID
        End Get
        Set(value As Long)
            _Last_Insert_RowID = value
        End Set
    End Property

    ''' <summary>
    ''' For an INTEGER key the next value is one above the largest loaded value. lngMaxValue is -1
    ''' when none was found, which gives 0. Other key types get a number built from the current
    ''' time. Returns 0 when PrimaryKey is empty.
    ''' </summary>
    Public Function GetPrimaryKeyInt(ByVal ClmIndex As Integer) As Integer
        If PrimaryKey IsNot Nothing AndAlso PrimaryKey.Length > 0 Then
            If FieldsInfo.Item(ClmIndex).DataType <> Data.Type.INTEGER Then

                Return CInt(Format(Now, "MMddHHmmss"))
            Else

                Return CInt(FieldsInfo.Item(ClmIndex).lngMaxValue + 1)
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' value(i) is matched against FieldsInfo(i + offset). Only primary key columns go into the
    ''' filter, and values past the last field are ignored. The lookup runs on the loaded DataTable,
    ''' not the database. Returns False when no key column is in range.
    ''' </summary>
    Public Function HitTestPrimaryKeyValue(ByVal value() As String, ByVal offset As Integer) As Boolean
        Dim wherestr As New List(Of String)
        For i As Integer = 0 To value.Length - 1
            If FieldsInfo.Count <= i + offset Then
                Exit For
            End If
            If FieldsInfo.Item(i + offset).ISPrimaryKey Then
                wherestr.Add("[" & FieldsInfo.Item(i + offset).Name & "] = '" & Replace(value(i), "'", "''") & "'")
            End If
        Next
        If wherestr.Count > 0 Then
            Dim dt As DataTable = Me.DataSource
            Dim dr As DataRow() = dt.Select(Join(wherestr.ToArray, " AND "))

            If dr.Length > 0 Then
                Return True
            Else
                Return False
            End If

        End If
        Return False

    End Function

    Public Property ActiveRowIndex As Integer

    ''' <summary>
    ''' PrimaryKey holds Field.Index values, so Index must use the same numbering.
    ''' </summary>
    Public Function CheckISPrimary(ByVal Index As Integer) As Boolean
        If Not PrimaryKey Is Nothing Then

            Return PrimaryKey.Contains(Index)
        Else
            Return False
        End If
    End Function

    Private _ISView As Boolean

    Public Property IsView As Boolean
        Get
            Return _ISView
        End Get
        Set(value As Boolean)
            _ISView = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the statements ran. On success, pending changes are accepted and
    ''' Modified is cleared. The file is vacuumed when AutoVaccum is set.
    ''' </summary>
    Public Function Save(Optional ByVal ShowMsg As Boolean = True) As Boolean
        If Foreign = False Then
            Dim f As Boolean = False
            For Each f0 As Field In FieldsInfo
                If Not f0.FkeyToColumn = "" Then
                    f = True
                    Exit For
                End If
            Next
            If f = True Then
                ' OkCancel Or AbortRetryIgnore combines to the YesNoCancel button set, so the
                ' dialog offers Yes, No and Cancel. Yes turns foreign keys on for this save,
                ' Cancel stops the save, and No saves with them still off.
                Select Case MsgBox("外部キーが設定されていますが、外部キーが有効になっていません。" & ControlChars.CrLf & "外部キーを有効にしますか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question)
                    Case MsgBoxResult.Yes
                        Foreign = True
                    Case MsgBoxResult.Cancel
                        Return False
                End Select
            End If
        End If
        Dim sqlift As New SQLiteOperation(Password, Foreign)
        Dim strRet As String = ""

        ' GetSQL ends every statement with a line break, so each piece is one statement and the
        ' count includes the empty piece after the last break. Three statements give four pieces.
        Dim SQLStr As String() = Split(Me.GetSQL, ControlChars.CrLf)
        ' Above 20 pieces the save reports status on the owning Form_DataGridView, which must sit
        ' three parents above the tab or DirectCast throws.
        If SQLStr.Length > 20 Then


            With DirectCast(Me.Tab.Parent.Parent.Parent, Form_DataGridView)
                .ToolStripStatusLabel1.Text = "保存しています。"
                .Refresh()


                ' Above 5000 pieces everything goes in one call with no progress bar. Otherwise
                ' each statement runs on its own, so the bar can advance and the first failure
                ' stops the save.
                If SQLStr.Length > 5000 Then
                    Dim str As String = Join(SQLStr, vbCrLf)
                    strRet = sqlift.RunQuery(SQLiteFileName, str, True)
                    ' RunQuery reports success as the text "True"; anything else counts as
                    ' failure.
                    If Not strRet = "True" Then
                        Return False
                    End If
                Else
                    .ProgressBar1.Visible = True
                    Dim stmt As String = ""
                    For i As Integer = 0 To SQLStr.Length - 1
                        ' Percent done after piece i. With 50 pieces, i = 24 gives 25 / 50 * 100 =
                        ' 50.
                        .ProgressBar1.Value = CLng(((i + 1) / SQLStr.Length) * 100)
                        ' A piece that ends inside a quoted value ('…', "…" or […]) is joined to the
                        ' next with the line break the split took out.
                        stmt &= SQLStr(i)
                        Dim q As Char = ControlChars.NullChar
                        For Each ch As Char In stmt
                            If q = ControlChars.NullChar AndAlso (ch = "'"c OrElse ch = """"c OrElse ch = "["c) Then
                                q = If(ch = "["c, "]"c, ch)
                            ElseIf ch = q Then
                                q = ControlChars.NullChar
                            End If
                        Next
                        If q <> ControlChars.NullChar Then
                            stmt &= ControlChars.CrLf
                            Continue For
                        End If
                        strRet = sqlift.RunQuery(SQLiteFileName, stmt, True)
                        stmt = ""
                        If Not strRet = "True" Then
                            Return False
                        End If
                    Next
                    .ProgressBar1.Value = 0
                    .ProgressBar1.Visible = False
                End If

                .ToolStripStatusLabel1.Text = "フィールドコメント"

            End With

        ElseIf SQLStr.Length > 0 Then
            strRet = sqlift.RunQuery(SQLiteFileName, Join(SQLStr, vbCrLf), True)
        Else
            MsgBox("保存する内容が取得出来ませんでした。", MsgBoxStyle.Information)
        End If
        If strRet = "True" Then
            Dim dt As DataTable = Me.DataSource

            ' Dropping and re-adding the two helper columns clears every pending command and WHERE
            ' text at once, so the next GetSQL starts from no edits.
            dt.Columns.Remove(dt.Columns.Item("WelriTec_Command"))
            dt.Columns.Remove(dt.Columns.Item("WelriTec_Where"))
            dt.Columns.Add(New DataColumn("WelriTec_Command", GetType(Integer)))
            dt.Columns.Add(New DataColumn("WelriTec_Where", GetType(String)))

            ' From here the current values are the Original version that GetWhere reads.
            dt.AcceptChanges()
            ' The re-added columns get new grid columns, which would show unless hidden again.
            Me.Columns("WelriTec_Command").Visible = False
            Me.Columns("WelriTec_Where").Visible = False
            Me.Modified = False
            ' The deletes are in the file now: the next save writes only what is done after.
            Me.DeleteItemsSQL.Clear()
            Me.AllDeleteFlg = False
            If ShowMsg Then MsgBox(Trim(Me.Tab.Text) & "の変更を保存しました。", MsgBoxStyle.Information)

            ToolBtn_ALLSaveEnable()
            If AutoVaccum Then
                sqlift.Vacuum(SQLiteFileName)
            End If
            Return True
        Else
            Return False
        End If

    End Function

    Private _BLOB As Boolean
    Public ReadOnly Property HasBLOB As Boolean
        Get
            Return _BLOB
        End Get
    End Property

    Public Property PrimaryKey As Integer()

    Private _PrimaryName As String()
    Public ReadOnly Property PrimaryName As String()
        Get
            Return _PrimaryName
        End Get

    End Property

    Public Property SQLiteFileName As String


    Public Structure FilterParts
        Dim Column As String
        Dim func As String
        Dim Value As String
        Dim ANDOR As String
        Dim Group As Integer
    End Structure

    Public Property FilterList As List(Of FilterParts)

    Private _IndiviFilter As String
    ''' <summary>
    ''' Nothing when there are no filter parts.
    ''' </summary>
    Public ReadOnly Property IndiviFilter As String
        Get
            If FilterList.Count = 0 Then
                _IndiviFilter = Nothing
            Else
                _IndiviFilter = MakeFilterString(FilterList.ToArray, Me)
            End If

            Return _IndiviFilter
        End Get
    End Property
    ''' <summary>
    ''' Neighbouring entries with the same Group share one pair of parentheses. The ANDOR of the
    ''' first entry is not used, and a Value of exactly "NULL" is written without quotes. For (A, =,
    ''' 1, group 0), (B, =, 2, AND, group 0), (C, IS, NULL, OR, group 1) the result is "(A = '1' AND
    ''' B =  '2') OR (C IS NULL)".
    ''' </summary>
    Public Shared Function MakeFilterString(ByVal fp() As FilterParts, Optional sender As DataGridViewEx = Nothing) As String
        If fp IsNot Nothing AndAlso fp.Length > 0 Then

            Dim valStr As String
            Dim FunStr As String

            If fp(0).Value = "NULL" Then
                FunStr = fp(0).Value
            Else
                FunStr = "'" & fp(0).Value & "'"
            End If
            valStr = fp(0).func

            Dim _F As String
            _F = "(" & fp(0).Column & " " & valStr & " " & FunStr

            ' A group closes when the next entry has another Group. The same number split by
            ' another group gets two separate pairs.
            If fp.Length = 1 OrElse fp(1).Group <> fp(0).Group Then
                _F = _F & ")"
            End If


            For i As Integer = 1 To fp.Length - 1
                If fp(i).Value = "NULL" Then
                    FunStr = fp(i).Value
                Else
                    FunStr = " " & "'" & fp(i).Value & "'"
                End If

                If fp(i - 1).Group <> fp(i).Group Then
                    _F = _F & " " & fp(i).ANDOR & " " & "(" & fp(i).Column & " " & fp(i).func & " " & FunStr
                Else
                    _F = _F & " " & fp(i).ANDOR & " " & fp(i).Column & " " & fp(i).func & " " & FunStr
                End If
                If i = fp.Length - 1 OrElse fp(i + 1).Group <> fp(i).Group Then
                    _F = _F & ")"
                End If
            Next

            Return _F

        Else
            Return ""
        End If
    End Function

    WithEvents _EditTextBox As TextBox
    Public Event ModifiedChanged(ByRef sender As Object)

    Public Property EditTextBox As TextBox
        Get
            Return _EditTextBox
        End Get
        Set(value As TextBox)
            _EditTextBox = value
        End Set
    End Property


    Public Property SQLFilter As String

    Public Property AllDeleteFlg As Boolean

    Private _Modified As Boolean
    ''' <summary>
    ''' Setting this raises ModifiedChanged. When the control sits four parents below a
    ''' Form_DataGridView, it also enables or disables that form's save-all button.
    ''' </summary>
    Public Property Modified As Boolean
        Get
            Return _Modified
        End Get
        Set(value As Boolean)
            _Modified = value
            RaiseEvent ModifiedChanged(Me)
            Dim P As Form_DataGridView = TryCast(Me.Parent.Parent.Parent.Parent, Form_DataGridView)
            If Not P Is Nothing Then
                P.ToolBtn_ALLSave.Enabled = value
            End If

        End Set
    End Property


    Private _Tab As TabPage
    Public ReadOnly Property Tab As TabPage
        Get
            Return _Tab
        End Get
    End Property

    Public Property IndexLists As List(Of String)

    Public Property Trigger As List(Of Class_Trigger)

    Private _OrgField As List(Of String)
    Public ReadOnly Property OrgField As List(Of String)
        Get
            Return _OrgField
        End Get
    End Property
    Private _OrgDataType As List(Of SQLite.Data.Type)
    Public ReadOnly Property OrgDataType As List(Of SQLite.Data.Type)
        Get
            Return _OrgDataType
        End Get
    End Property

    Private _Comments As List(Of String)

    Public ReadOnly Property Comments As List(Of String)
        Get
            Return _Comments
        End Get
    End Property


#End Region

#Region "関数"

    ''' <summary>
    ''' Reads the Original row version, so a row whose key was edited is still found by its stored
    ''' values. Single quotes are doubled. Without a primary key, every column up to index Count -
    ''' PlusColumnCount is compared.
    ''' </summary>
    Private Function GetWhere(ByVal dt As DataTable, ByVal row As DataRow) As String
        Dim strTmp As String = ""
        Dim lst As New List(Of String)
        Dim val As New List(Of String)
        Dim i As Integer

        If Not PrimaryName Is Nothing Then
            lst.AddRange(PrimaryName)
            For i = 0 To PrimaryName.Count - 1
                lst.Add(PrimaryName(i))
            Next
        Else
            For i = 0 To dt.Columns.Count - PlusColumnCount

                lst.Add(dt.Columns(i).Caption)

            Next
        End If
        For Each s As String In lst
            If row.Item(s, DataRowVersion.Original) Is DBNull.Value Then
                val.Add("NULL")
            Else
                val.Add("'" & Replace(CStr(row.Item(s, DataRowVersion.Original)), "'", "''") & "'")
            End If
        Next

        strTmp = strTmp & "[" & lst(0) & "] = " & val(0)

        For i = 1 To lst.Count - 1
            strTmp = strTmp & " AND [" & lst(i) & "] = " & val(i)
        Next
        Return "Where " & strTmp
    End Function

    Public Function GetSQL() As String

        Dim sb As New StringBuilder

        ' Clearing the whole table is written first, then the queued deletes, then inserts and
        ' updates. Rows inserted in the same save are therefore not removed by the deletes.
        If AllDeleteFlg Then
            sb.AppendLine("DELETE FROM [" & Me.TableName & "];")
        End If

        If Me.DeleteItemsSQL.Count > 0 Then
            For Each s As String In Me.DeleteItemsSQL

                sb.AppendLine(s)

            Next
        End If


        ' Moving the current cell to the first row, the last row and back ends any edit in
        ' progress, so its value reaches the DataTable before the rows are read below. Rows(0)
        ' means the grid needs at least one row.
        Dim sel As DataGridViewCell
        If Me.SelectedCells Is Nothing OrElse Me.SelectedCells.Count = 0 Then
            sel = Me.Rows(0).Cells(0)
        Else
            sel = Me.SelectedCells(0)
        End If

        'フォーカスを狂わせないため
        Me.CurrentCell = Me.Rows(0).Cells(0)
        Me.CurrentCell.Selected = True

        Me.CurrentCell = Me.Rows(Me.RowCount - 1).Cells(0)
        Me.CurrentCell.Selected = True

        ' Under Mono a held row (SetCurrentCellAddressCore) ends on the moves above, and one that no
        ' longer matches the filter is taken out with its cells.
        If Not OnMono OrElse sel.DataGridView Is Me Then Me.CurrentCell = sel
        Me.CurrentCell.Selected = True
        ' Under Mono a row typed into the new-row line goes into the table when a row above is
        ' entered (SetCurrentCellAddressCore), which the moves above cannot do for the only row.
        If OnMono Then Me.BindingContext(Me.DataSource, Me.DataMember).EndCurrentEdit()

        Dim dt As DataTable = Me.DataSource
        ' Deleted rows are left out because reading a field of a deleted DataRow throws. Rows
        ' whose WelriTec_Command is DBNull have no pending change.
        Dim dr = From dr1 As DataRow In dt.Rows Where dr1.RowState <> DataRowState.Deleted AndAlso Not dr1.Item("WelriTec_Command") Is DBNull.Value


        For Each dra As DataRow In dr

            Dim strTmp As String = ""

            ' 4 and 16 equal DataRowState.Added and DataRowState.Modified. 4 builds an INSERT, 16
            ' an UPDATE, and any other value builds nothing.
            If dra.Item("WelriTec_Command") = 4 Then
                'Insert
                strTmp = "INSERT INTO [" & Me.TableName & "]("
                Dim s_field As String = "[" & dt.Columns(0).Caption & "]"
                Dim s_val As String
                ' Column i lines up with FieldsInfo(i). Columns after index Count -
                ' PlusColumnCount are not written.
                For i As Integer = 1 To dt.Columns.Count - PlusColumnCount
                    s_field = s_field & ",[" & dt.Columns(i).Caption & "]"
                Next

                If dra.Item(0) Is DBNull.Value Then
                    s_val = "NULL"
                ElseIf Me.FieldsInfo(0).DataType = Data.Type.BOOLEAN Then
                    If dra.Item(0).ToString.ToLower = "true" Then
                        s_val = "1"
                    Else
                        s_val = "0"
                    End If
                ElseIf Me.FieldsInfo(0).DataType = Data.Type.DATETIME Then
                    s_val = "'" & Format(dra.Item(0), MyDateTimeFormat) & "'"
                Else
                    s_val = SQLiteOperation.SetQuort(dra.Item(0))
                End If

                For i As Integer = 1 To dt.Columns.Count - PlusColumnCount
                    If dra.Item(i) Is DBNull.Value Then
                        s_val = s_val & ",NULL"
                    ElseIf Me.FieldsInfo(i).DataType = Data.Type.BOOLEAN Then
                        If dra.Item(i).ToString.ToLower = "true" Then
                            s_val = s_val & ",1"
                        Else
                            s_val = s_val & ",0"
                        End If
                    ElseIf Me.FieldsInfo(i).DataType = Data.Type.DATETIME Then
                        s_val = s_val & ",'" & Format(dra.Item(i), MyDateTimeFormat) & "'"
                    Else
                        s_val = s_val & "," & SQLiteOperation.SetQuort(dra.Item(i))
                    End If
                Next

                strTmp = strTmp & s_field & ") VALUES(" & s_val & ");"

            ElseIf dra.Item("WelriTec_Command") = 16 Then
                'Update
                strTmp = "UPDATE [" & Me.TableName & "] SET "


                Dim clms As New List(Of String)
                Dim vals As New List(Of String)
                For i As Integer = 0 To dt.Columns.Count - PlusColumnCount
                    ' BLOB columns are never set by UPDATE, so binary values stay as stored. If
                    ' every column is BLOB, no statement is produced for the row.
                    If Not Me.FieldsInfo.Item(i).DataType = Data.Type.BLOB Then
                        clms.Add(dt.Columns(i).Caption)

                        Dim valstr As String = ""
                        If dra.Item(i) Is DBNull.Value Then
                            valstr = "NULL"
                        ElseIf Me.FieldsInfo(i).DataType = Data.Type.BOOLEAN Then
                            If dra.Item(i).ToString.ToLower = "true" Then
                                valstr = "1"
                            Else
                                valstr = "0"
                            End If
                        ElseIf Me.FieldsInfo(i).DataType = Data.Type.DATETIME Then
                            valstr = "'" & Format(dra.Item(i), MyDateTimeFormat) & "'"
                        Else
                            valstr = SQLiteOperation.SetQuort(dra.Item(i))
                        End If
                        vals.Add(valstr)
                    End If
                Next
                If clms.Count > 0 Then

                    strTmp = strTmp & "[" & clms(0) & "] = " & vals(0)
                    For i As Integer = 1 To clms.Count - 1
                        strTmp = strTmp & ",[" & clms(i) & "] = " & vals(i)
                    Next
                    strTmp &= " " & dra.Item("WelriTec_Where") & ";"

                Else
                    strTmp = ""
                End If
            End If

            If Not strTmp = "" Then
                sb.AppendLine(strTmp)
            End If

        Next

        Return sb.ToString()

    End Function


    Public Sub New(ByVal tb As TabPage, ByVal SqlFName As String, ByVal TBName As String, ByVal Lim As String, ByVal Pass As String, Optional ByVal FilterStr As String = "", Optional ByVal DTable As DataTable = Nothing)
        '本来であればここでRowidがあるかどうか取得したいが
        'GetFields関数がコールされないとそれが取得出来ない

        Me.DeleteItemsSQL = New List(Of String)


        Me.Name = "DataGridViewEX_" & TBName

        Me.Dock = DockStyle.Fill
        Me._Tab = tb
        Me._FilterList = New List(Of FilterParts)
        Me._Password = Pass


        ' The clipboard copy strips this text, so it must match the string used in
        ' GetClipboardContent.
        Me.DefaultCellStyle.NullValue = "(null)"
        Dim sqlift As New SQLiteOperation(Password, Foreign)

        Me._OrgDataType = New List(Of SQLite.Data.Type)
        Me._OrgField = New List(Of String)
        Me.IndexLists = New List(Of String)
        Me._IncrementStart = sqlift.GetSequence(SqlFName, TBName)
        Me._TableName = TBName
        Me._SQLFilter = FilterStr
        Me.Trigger = New List(Of Class_Trigger)
        Dim Outb As String = ""
        Try
            Me._SQLiteFileName = SqlFName
            ' HasRowid is only known after GetFields has run.
            Me.FieldsInfo = sqlift.GetFields(SqlFName, TBName, True, False)
            If sqlift.HasRowid Then
                Me.HasRowid = True
            End If
            If Me.FieldsInfo IsNot Nothing Then
                For Each f As Field In Me.FieldsInfo
                    Me._OrgDataType.Add(f.DataType)
                    Me._OrgField.Add(f.Name)
                Next

                Dim dt As DataTable
                If DTable Is Nothing Then
                    Try
                        dt = sqlift.OpenTable(SqlFName, TBName, Lim, Not Me.IsView, FilterStr).Tables(0)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        dt = Nothing
                    End Try
                Else
                    dt = DTable
                End If

                ' Leaving here skips the colour, font and wrap settings and the CellPainting
                ' handler below.
                If dt Is Nothing Then
                    Exit Sub
                End If
                dt.TableName = TBName

                Dim PrimaryCount As Integer = -1
                ' Keys are collected from the last field to the first, so PrimaryKey(0) is the
                ' last key column. With keys at fields 1 and 3, PrimaryKey = {3, 1}, and
                ' PrimaryName follows the same order.
                For i As Integer = Me.FieldsInfo.Count - 1 To 0 Step -1
                    If FieldsInfo.Item(i).ISPrimaryKey Then
                        PrimaryCount = PrimaryCount + 1
                        ReDim Preserve Me.PrimaryKey(PrimaryCount)
                        ReDim Preserve Me._PrimaryName(PrimaryCount)
                        Me.PrimaryKey(PrimaryCount) = Me.FieldsInfo(i).Index
                        Me._PrimaryName(PrimaryCount) = FieldsInfo(i).Name

                        If Me.FieldsInfo(i).DataType = SQLite.Data.Type.INTEGER Then

                            ' MAX covers only the rows loaded into this DataTable, which Lim and
                            ' FilterStr can restrict. An empty table yields DBNull and so -1.
                            Dim obj As Object = dt.Compute("MAX([" & FieldsInfo(i).Name & "])", Nothing)

                            If IsNumeric(obj) Then
                                Me.FieldsInfo(i).lngMaxValue = obj

                            Else
                                FieldsInfo(i).lngMaxValue = -1
                            End If
                        Else

                            FieldsInfo(i).lngMaxValue = -1
                        End If

                    End If
                Next
                For i As Integer = 0 To Me.FieldsInfo.Count - 1
                    If Me.FieldsInfo(i).HasIndex Then
                        Me.IndexLists.Add(Me.FieldsInfo.Item(i).Name)
                    End If

                    'バイナリーデータはあらかじめDataTypeを別にしておく
                    If Me.FieldsInfo(i).DataType = SQLite.Data.Type.BLOB Then

                        ' The BLOB column is recreated at the same ordinal so column i still lines
                        ' up with FieldsInfo(i). The new column starts empty because the old one
                        ' and its values are removed.
                        Dim Name As String = dt.Columns(i).ColumnName
                        dt.Columns.RemoveAt(i)

                        With dt.Columns.Add(Name, System.Type.GetType("System.Byte"))

                            .SetOrdinal(i)
                        End With
                        Me._BLOB = True

                    End If

                Next
                ' With its own BindingContext and window the grid builds its columns as soon as
                ' DataSource is set, as the callers expect. Mono otherwise builds them only after
                ' the tab page's ControlAdded, and builds them anew when the window is made,
                ' which drops the settings made on them before.
                Me.BindingContext = New BindingContext
                Me.CreateControl()
                ' Mono's grid keeps its rows at the default font's height and draws no text in a row too
                ' low for the font: the rows get the height the default row has for its font.
                If OnMono AndAlso DfltFnt IsNot Nothing Then Me.RowTemplate.Height = DfltFnt.Height + 9
                Me.DataSource = dt
                Me._Comments = sqlift.GetComments(Me.SQLiteFileName, TBName)

                ' Comments are matched to fields by position; the list must not be longer than
                ' FieldsInfo.
                For i As Integer = 0 To Me._Comments.Count - 1
                    FieldsInfo.Item(i).Comment = Me.Comments(i)
                Next

                Me.Trigger = sqlift.GetTriggers(Me.SQLiteFileName, Me.TableName)

            Else
                MsgBox("テーブルが取得出来ませんでした。" & ControlChars.CrLf & "テーブル名がWelriTecで扱えない可能性があります。", MsgBoxStyle.Critical)

            End If
        Catch ex As Exception
            MsgBox("11" & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' Custom colours apply only when Clr_RH has been set. Otherwise only the alternating row
        ' colour changes.
        If Not Clr_RH = Nothing Then
            Me.AlternatingRowsDefaultCellStyle.BackColor = Clr_AL
            Me.BackgroundColor = Clr_BG

            Me.GridColor = Clr_Grd
            Me.ColumnHeadersDefaultCellStyle.BackColor = Clr_CH
            Me.RowHeadersDefaultCellStyle.BackColor = Clr_RH
            Me.DefaultCellStyle.SelectionBackColor = Clr_CC
        Else
            Me.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        End If
        If Not DfltFnt Is Nothing Then
            Me.Font = DfltFnt
            Me.ForeColor = FntColor
            ' Mono's grid does not carry its Font to the cell and header styles as the .NET grid does.
            If OnMono Then Me.DefaultCellStyle.Font = DfltFnt : Me.ColumnHeadersDefaultCellStyle.Font = DfltFnt : Me.RowHeadersDefaultCellStyle.Font = DfltFnt
        End If
        Me.AllowDrop = True
        Me.SortType = SortOrder.None

        If Wrap Then
            Me.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Else
            Me.DefaultCellStyle.WrapMode = DataGridViewTriState.False
        End If

        AddHandler Me.CellPainting, AddressOf DataGridViewEx_CellPainting
    End Sub

    ''' <summary>
    ''' Types are assigned by position. NewDataType must not be longer than FieldsInfo, and a
    ''' shorter array leaves the remaining fields unchanged.
    ''' </summary>
    Public Sub ChageDataType(ByVal NewDataType() As Data.Type)

        For i As Integer = 0 To NewDataType.Length - 1

            Me.FieldsInfo.Item(i).DataType = NewDataType(i)

        Next


    End Sub

    ''' <summary>
    ''' Searches the selected cell's column from its row downward, including that row; the last row
    ''' is never searched. InStr gives 0 when not found, which reads as False. Returns -1 when
    ''' nothing matches.
    ''' </summary>
    Public Overridable Function Find(ByVal SearchStr As String, ByVal ignoreCase As Boolean) As Integer


        Dim RetRowIndex As Integer = -1
        If Me.SelectedCells.Count = 0 Then
            Me.Rows(0).Cells(0).Selected = True
        End If
        Dim col As Integer = Me.SelectedCells(0).ColumnIndex

        For RowIndex As Integer = Me.SelectedCells(0).RowIndex To Me.RowCount - 2
            If ignoreCase Then
                If InStr(Me.Rows(RowIndex).Cells(col).Value.ToString.ToLower, SearchStr.ToLower) Then
                    Return RowIndex
                End If
            Else

                If InStr(Me.Rows(RowIndex).Cells(col).Value.ToString, SearchStr) Then
                    Return RowIndex
                End If
            End If
        Next
        Return RetRowIndex
    End Function


    ''' <summary>
    ''' NextFlg skips the selected row. Down stops before the last row, and Up runs to row 0. From
    ''' row 5 going down with NextFlg, the scan starts at 6.
    ''' </summary>
    Public Function Find(ByVal SearchStr As String, ByVal ignoreCase As Boolean,
                         ByVal NextFlg As Boolean, ByVal _SearchDirection As SearchDirection) As Integer
        Dim RetRowIndex As Integer = -1
        If Me.RowCount <= 1 Then
            Return -1
        End If
        Dim NextType As Integer = 0
        If NextFlg Then
            NextType = 1
        Else
            NextType = 0
        End If

        Dim UE As Integer
        Dim Index As Integer
        Dim Add As Integer

        If _SearchDirection = SearchDirection.Down Then
            UE = Me.SelectedCells(0).RowIndex + NextType

            Add = 1
            Index = Me.Rows.Count - 2
        Else
            UE = Me.SelectedCells(0).RowIndex - NextType
            Add = -1
            Index = 0
        End If
        Dim col As Integer = Me.SelectedCells(0).ColumnIndex
        For RowIndex As Integer = UE To Index Step Add

            If ignoreCase Then
                If InStr(Me.Rows(RowIndex).Cells(col).Value.ToString.ToLower, SearchStr.ToLower) Then
                    Return RowIndex
                End If
            Else
                If InStr(Me.Rows(RowIndex).Cells(col).Value.ToString, SearchStr) Then
                    Return RowIndex
                End If
            End If

        Next

        Return RetRowIndex
    End Function

    ''' <summary>
    ''' Columns.Item returns Nothing for an unknown name, so grids without WelriTec_Error are left
    ''' alone. A value starting with "Err:" shows the rest as the row error; anything else clears
    ''' it.
    ''' </summary>
    Private Sub DataGridViewEx_CellErrorTextNeeded(sender As Object, e As DataGridViewCellErrorTextNeededEventArgs) Handles Me.CellErrorTextNeeded

        If Me.Columns.Item("WelriTec_Error") Is Nothing Then
            Return
        End If
        If Not Me.Rows(e.RowIndex).Cells("WelriTec_Error").Value Is DBNull.Value AndAlso
            Not Me.Rows(e.RowIndex).Cells("WelriTec_Error").Value Is Nothing AndAlso
            Me.Rows(e.RowIndex).Cells("WelriTec_Error").Value.ToString.StartsWith("Err:") Then
            Me.Rows(e.RowIndex).ErrorText = Me.Rows(e.RowIndex).Cells("WelriTec_Error").Value.ToString.Substring(4)
            'ErrorTextを設定すれば、エラーアイコン、説明が補助的についてくれる
        Else
            Me.Rows(e.RowIndex).ErrorText = ""
        End If

    End Sub

    ''' <summary>
    ''' Only header cells of columns after the first get a tooltip listing the filters on that
    ''' column. Brackets are stripped from the filter column before it is matched to the header
    ''' text. With no filters on the column, MakeFilterString returns "", so no tooltip shows.
    ''' </summary>
    Private Sub DataGridViewEx_CellToolTipTextNeeded(sender As Object, e As DataGridViewCellToolTipTextNeededEventArgs) Handles Me.CellToolTipTextNeeded

        Dim fpl() As FilterParts
        If e.RowIndex = -1 And e.ColumnIndex > 0 Then
            fpl = Nothing
            For Each fp As FilterParts In Me.FilterList
                If Replace(Replace(fp.Column, "]", ""), "[", "") = Me.Columns(e.ColumnIndex).HeaderText Then
                    If fpl Is Nothing Then
                        ReDim fpl(0)
                        fpl(0) = fp
                    Else
                        ReDim Preserve fpl(fpl.Length)
                        fpl(fpl.Length - 1) = fp
                    End If
                End If
            Next

            e.ToolTipText = MakeFilterString(fpl)
        End If
    End Sub

    ''' <summary>
    ''' The .NET grid adds or drops a column as soon as its bound DataTable gains or loses one, and
    ''' PlusColumns and Save rely on that. Mono's grid does neither, so DataColumns_CollectionChanged
    ''' does it (where the grid has done it, nothing happens). Mono keeps such columns when the
    ''' source changes and puts the new table's columns after them, so they go first. Mono's grid
    ''' also makes no column for a column of arrays (a BLOB), which the .NET grid shows: it is
    ''' added the same way, at its place.
    ''' </summary>
    Public Shadows Property DataSource As Object
        Get
            Return MyBase.DataSource
        End Get
        Set(value As Object)
            For Each col As DataGridViewColumn In AddedColumns
                If Me.Columns.Contains(col) Then Me.Columns.Remove(col)
            Next
            AddedColumns.Clear()
            MyBase.DataSource = value
            Dim dt As DataTable = TryCast(value, DataTable)
            If dt IsNot Nothing Then
                RemoveHandler dt.Columns.CollectionChanged, AddressOf DataColumns_CollectionChanged
                AddHandler dt.Columns.CollectionChanged, AddressOf DataColumns_CollectionChanged
                For Each dc As DataColumn In dt.Columns
                    DataColumns_CollectionChanged(dt.Columns, New System.ComponentModel.CollectionChangeEventArgs(System.ComponentModel.CollectionChangeAction.Add, dc))
                Next
            End If
        End Set
    End Property

    Private AddedColumns As New List(Of DataGridViewColumn)

    Private Sub DataColumns_CollectionChanged(sender As Object, e As System.ComponentModel.CollectionChangeEventArgs)
        Dim dt As DataTable = TryCast(Me.DataSource, DataTable)
        Dim dc As DataColumn = TryCast(e.Element, DataColumn)
        If dt Is Nothing OrElse dc Is Nothing OrElse sender IsNot dt.Columns Then Return
        If e.Action = System.ComponentModel.CollectionChangeAction.Add AndAlso Me.Columns(dc.ColumnName) Is Nothing Then
            AddedColumns.Add(New DataGridViewTextBoxColumn With {.Name = dc.ColumnName, .HeaderText = dc.Caption, .DataPropertyName = dc.ColumnName})
            Me.Columns.Insert(dc.Ordinal, AddedColumns(AddedColumns.Count - 1))
        ElseIf e.Action = System.ComponentModel.CollectionChangeAction.Remove AndAlso Me.Columns(dc.ColumnName) IsNot Nothing Then
            Me.Columns.Remove(dc.ColumnName)
        End If
    End Sub

    ''' <summary>
    ''' The code sets Value between BeginEdit and EndEdit (paste, TextBox4, drag and drop). The .NET
    ''' grid shows such a value in the cell being edited; Mono keeps the old text there, which
    ''' EndEdit would write back, so the text is set here.
    ''' </summary>
    Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
        If Me.IsCurrentCellInEditMode AndAlso Me.EditingControl IsNot Nothing AndAlso e.RowIndex = Me.CurrentCellAddress.Y AndAlso e.ColumnIndex = Me.CurrentCellAddress.X Then
            If Me.CurrentCell.Value Is DBNull.Value Then
                NullInEdit = True
            Else
                Me.EditingControl.Text = CStr(Me.CurrentCell.FormattedValue)
            End If
        End If
        MyBase.OnCellValueChanged(e)
    End Sub

    ''' <summary>
    ''' Mono shows NULL as empty text, with no regard to NullValue, and its EndEdit cannot parse
    ''' empty text back into a number cell, where the .NET grid turns its NullValue back into NULL.
    ''' So under Mono an edit left empty that fails to parse ends with NULL, as Delete does (below),
    ''' and the grid takes the focus the editor had, as after an edit that ends well.
    ''' </summary>
    Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
        If OnMono AndAlso Me.IsCurrentCellInEditMode AndAlso "".Equals(Me.CurrentCell.EditedFormattedValue) Then
            Dim HadFocus As Boolean = Me.EditingControl.Focused
            Me.CancelEdit()
            NullInEdit = True
            Me.OnCellEndEdit(New DataGridViewCellEventArgs(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex))
            If HadFocus Then Me.Focus()
        Else
            MyBase.OnDataError(displayErrorDialogIfNoHandler, e)
        End If
    End Sub

    ''' <summary>
    ''' Mono's EndEdit writes the edit text back with no regard to NullValue, which would turn a
    ''' NULL set during the edit (Delete) into "" or a parse error, so the old text stays in the
    ''' editor and NULL is set again here, before CellEndEdit records the change.
    ''' </summary>
    Private NullInEdit As Boolean

    Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
        If NullInEdit Then
            NullInEdit = False
            Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = DBNull.Value
        End If
        If AddedForEdit Then
            ' Nothing typed into the row added for the edit (below): the .NET grid would add no
            ' row, so the row is taken out again and nothing is recorded for it. Mono raises no
            ' SelectionChanged for the row taken out, where the form counts the rows.
            AddedForEdit = False
            Dim v As Object = Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If v Is Nothing OrElse v Is DBNull.Value OrElse v.ToString = "" Then
                CType(Me.Rows(e.RowIndex).DataBoundItem, DataRowView).Delete()
                Me.OnSelectionChanged(EventArgs.Empty)
            Else
                MyBase.OnCellEndEdit(e)
            End If
            ' Where the row is taken out (above, or by the form for a key it rejects), Mono's grid
            ' moves the cell into the new-row line and its EndEdit would add another one, so the
            ' cell goes to the row above.
            If e.RowIndex > 0 AndAlso e.RowIndex = Me.NewRowIndex Then Me.CurrentCell = Me.Rows(e.RowIndex - 1).Cells(e.ColumnIndex)
            Return
        End If
        MyBase.OnCellEndEdit(e)
    End Sub

    ''' <summary>
    ''' Mono's grid bound to a table: entering the new-row line sets the list position past its
    ''' end, which the list turns into its last row and the grid follows into the row above; its
    ''' own adding of the row leaves blank rows behind or throws. So under Mono the cell first goes
    ''' to the row above, the grid adds no row on entering the line, and an edit there adds the row
    ''' to the table's view (AddNew: as on .NET it stays at the end of a sorted view until it is
    ''' left, and then goes into the table) and goes on in it, raising the events in the order of
    ''' the .NET grid (CellBeginEdit on the line, then RowsAdded for the next line). Mono also starts
    ''' an edit for keys such as Ctrl+S; a row added for an edit that ends with nothing typed is
    ''' taken out again.
    ''' </summary>
    Private AddingRow As Boolean
    Private AddedForEdit As Boolean
    Private AddedRowView As DataRowView
    Private HeldRowView As DataRowView
    Private SelectFrom As Integer = -1, SelectTo As Integer

    ''' <summary>
    ''' After a held row left above the cell gone to (see SetCurrentCellAddressCore), Mono's grid
    ''' selects the cell at the row index it first asked for, the row below; the cell gone to is
    ''' selected instead.
    ''' </summary>
    Protected Overrides Sub SetSelectedCellCore(columnIndex As Integer, rowIndex As Integer, selected As Boolean)
        If selected AndAlso rowIndex = SelectFrom AndAlso Me.CurrentCellAddress.Y = SelectTo Then rowIndex = SelectTo : SelectFrom = -1
        MyBase.SetSelectedCellCore(columnIndex, rowIndex, selected)
    End Sub

    ''' <summary>
    ''' The save of 編集の度に保存する renews the grid's rows; when the edited row was the last one in
    ''' the filter none are left, and Mono's EndEdit, which reads its current cell after CellEndEdit,
    ''' fails there with nothing more to do.
    ''' </summary>
    Private Function EndEditBeforeMove() As Boolean
        Try
            Return Me.EndEdit()
        Catch ex As NullReferenceException When OnMono AndAlso Me.CurrentCell Is Nothing
            Return True
        End Try
    End Function

    Protected Overrides Function SetCurrentCellAddressCore(columnIndex As Integer, rowIndex As Integer, setAnchorCellAddress As Boolean, validateCurrentCell As Boolean, throughMouseClick As Boolean) As Boolean
        ' A row held in edit (see OnCellBeginEdit) ends it when the cell goes to another row, before
        ' the grid goes on: a row that leaves the filter then is taken out, and the cell goes to the
        ' row it was going to. The row to go to is taken first, as the save of 編集の度に保存する
        ' (below) may take the row out.
        If HeldRowView IsNot Nothing AndAlso (rowIndex < 0 OrElse Me.Rows(rowIndex).DataBoundItem IsNot HeldRowView) Then
            Dim rv As DataRowView = HeldRowView
            SelectFrom = -1
            Dim target As DataGridViewRow = If(rowIndex < 0, Nothing, Me.Rows(rowIndex))
            If Not EndEditBeforeMove() Then Return False
            HeldRowView = Nothing
            rv.EndEdit()
            If target IsNot Nothing AndAlso target.Index >= 0 AndAlso target.Index <> rowIndex Then SelectFrom = rowIndex : rowIndex = target.Index : SelectTo = rowIndex
        End If
        ' Ending the edit may take the added row out again, or save it (編集の度に保存する) and so
        ' renew the grid's rows, and Mono's grid takes the cell to go to before it ends the edit, so
        ' here the edit ends first.
        If OnMono AndAlso (AddedForEdit OrElse SequentialSave) AndAlso Me.IsCurrentCellInEditMode AndAlso Not EndEditBeforeMove() Then Return False
        Dim cm As CurrencyManager = Nothing
        If OnMono AndAlso Not AddingRow AndAlso Me.DataSource IsNot Nothing AndAlso rowIndex > 0 AndAlso rowIndex = Me.NewRowIndex Then cm = TryCast(Me.BindingContext(Me.DataSource, Me.DataMember), CurrencyManager)
        If cm IsNot Nothing AndAlso cm.Count = rowIndex AndAlso cm.Position <> rowIndex - 1 Then
            AddingRow = True
            MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex - 1, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
            AddingRow = False
        End If
        Dim r As Boolean = MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        ' The row added for an edit goes into the table when it is left (or the next one is added),
        ' and the table's view reports it added again: Mono's grid adds a row for that, one too many.
        Dim dt As DataTable = TryCast(Me.DataSource, DataTable)
        If OnMono AndAlso AddedRowView IsNot Nothing AndAlso Not AddedRowView.IsNew AndAlso AddedRowView.Row.RowState <> DataRowState.Detached AndAlso dt IsNot Nothing AndAlso Me.RowCount - 1 > dt.DefaultView.Count AndAlso rowIndex >= 0 AndAlso Me.CurrentCellAddress.Y < Me.NewRowIndex - 1 Then
            Me.Rows.RemoveAt(Me.NewRowIndex - 1)
            AddedRowView = Nothing
        End If
        Return r
    End Function

    Protected Overrides Sub OnUserAddedRow(e As DataGridViewRowEventArgs)
        If Not OnMono OrElse Me.DataSource Is Nothing Then MyBase.OnUserAddedRow(e)
    End Sub

    Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
        If AddingRow Then Return
        MyBase.OnCellBeginEdit(e)
        Dim dt As DataTable = TryCast(Me.DataSource, DataTable)
        ' The .NET grid keeps an edited row's values proposed until the row is left; Mono's grid
        ' does not, and a row that no longer matches the filter is taken out while its cell is edited.
        Dim rv As DataRowView = If(OnMono AndAlso Not e.Cancel AndAlso dt IsNot Nothing AndAlso e.RowIndex <> Me.NewRowIndex, TryCast(Me.Rows(e.RowIndex).DataBoundItem, DataRowView), Nothing)
        If rv IsNot Nothing AndAlso Not rv.IsNew Then HeldRowView = rv : rv.BeginEdit()
        If e.Cancel OrElse Not OnMono OrElse dt Is Nothing OrElse e.RowIndex <> Me.NewRowIndex Then Return
        e.Cancel = True
        AddingRow = True
        AddedRowView = dt.DefaultView.AddNew()
        ' The row added before goes into the table here, and the one too many that Mono's grid adds
        ' for it (see SetCurrentCellAddressCore) is taken out there only where the list moves its
        ' position, which it does not in a view that had one row.
        If Me.RowCount - 1 > dt.DefaultView.Count Then Me.Rows.RemoveAt(Me.NewRowIndex - 1)
        Me.CurrentCell = Me.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Me.BeginEdit(False)
        Me.OnRowsAdded(New DataGridViewRowsAddedEventArgs(Me.NewRowIndex, 1))
        AddingRow = False
        AddedForEdit = True
    End Sub

    ''' <summary>
    ''' The .NET grid raises CellClick for a click on a column header too (row -1), after
    ''' ColumnHeaderMouseClick, and the form sorts there; Mono's grid raises it for cells only, and
    ''' throws when asked to for a header. So CellClick is raised here, for headers with the header
    ''' click.
    ''' </summary>
    Public Shadows Event CellClick As DataGridViewCellEventHandler

    Protected Overrides Sub OnCellClick(e As DataGridViewCellEventArgs)
        MyBase.OnCellClick(e)
        If e.RowIndex >= 0 Then RaiseEvent CellClick(Me, e)
    End Sub

    Protected Overrides Sub OnColumnHeaderMouseClick(e As DataGridViewCellMouseEventArgs)
        MyBase.OnColumnHeaderMouseClick(e)
        RaiseEvent CellClick(Me, New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
    End Sub

    ''' <summary>
    ''' The .NET grid leaves the current cell and the selection as they are on a right click in a
    ''' cell (the form selects the cell itself when fewer than two are selected); Mono's grid takes
    ''' the right button as the left, so the cell menu would act on the clicked cell alone. Under
    ''' Mono a right click in a cell raises CellMouseDown only.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        Dim h As HitTestInfo = Me.HitTest(e.X, e.Y)
        If OnMono AndAlso e.Button = MouseButtons.Right AndAlso h.Type = DataGridViewHitTestType.Cell Then
            Dim r As Rectangle = Me.GetCellDisplayRectangle(h.ColumnIndex, h.RowIndex, False)
            Me.OnCellMouseDown(New DataGridViewCellMouseEventArgs(h.ColumnIndex, h.RowIndex, e.X - r.X, e.Y - r.Y, e))
        Else
            MyBase.OnMouseDown(e)
        End If
    End Sub

    ''' <summary>
    ''' The .NET grid asks CellContextMenuStripNeeded for the menu of a right-clicked cell or header
    ''' and shows it; Mono's grid does neither, so under Mono it is done here.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim h As HitTestInfo = Me.HitTest(e.X, e.Y)
        If OnMono AndAlso e.Button = MouseButtons.Right AndAlso h.Type <> DataGridViewHitTestType.None Then
            Dim a As New DataGridViewCellContextMenuStripNeededEventArgs(h.ColumnIndex, h.RowIndex)
            Me.OnCellContextMenuStripNeeded(a)
            If a.ContextMenuStrip IsNot Nothing Then a.ContextMenuStrip.Show(Me, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Draws the filter mark at the right end of the header of each column that has a filter,
    ''' matched the same way as the header tooltip.
    ''' </summary>
    Private Sub DataGridViewEx_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
        If e.RowIndex = -1 AndAlso e.ColumnIndex >= 0 AndAlso Me.FilterList IsNot Nothing Then
            For Each fp As FilterParts In Me.FilterList
                If Replace(Replace(fp.Column, "]", ""), "[", "") = Me.Columns(e.ColumnIndex).HeaderText Then
                    e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
                    Dim mark As Bitmap = My.Resources.filtermark
                    e.Graphics.DrawImage(mark, e.CellBounds.Right - mark.Width - 2, e.CellBounds.Top + (e.CellBounds.Height - mark.Height) \ 2)
                    e.Handled = True
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub _EditTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles _EditTextBox.KeyDown
        RaiseEvent EditingTextBox_KeyDown(_EditTextBox, e)
    End Sub
    Private Sub _EditTextBox_TextChanged(sender As Object, e As EventArgs) Handles _EditTextBox.TextChanged
        RaiseEvent TextChanged2(_EditTextBox, e)
    End Sub


    Public Enum SearchDirection
        Down = 0
        UP = 1
    End Enum
#End Region


End Class
