''' <summary>
''' A pop-up keyword picker that writes the values selected in its grid into the text box assigned
''' to TargetTextBox, which must be set before any insertion. Double-clicking a cell, or pressing
''' Tab or Enter, joins the selected values with commas and inserts them according to Mode. Replace
''' swaps out the space-delimited word around the caret, while Append inserts a bracketed list at
''' the caret. The form is hidden by setting its opacity to zero rather than closed: after each
''' insertion, on a user close while CloseFlg is False, and on a timer tick when it has no owner and
''' the grid lacks focus.
''' </summary>
Public Class Form_IntelliSense
    Private _TargetTextBox As TextBoxBase

    Public Enum ShowMode
        Replace
        Append
    End Enum
    Private _Mode As ShowMode
    Private _Closeflg As Boolean

    Public Property TargetTextBox As TextBoxBase
        Get
            Return _TargetTextBox
        End Get
        Set(ByVal value As TextBoxBase)
            _TargetTextBox = value
        End Set
    End Property

    Public Property Mode As ShowMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As ShowMode)
            _Mode = value
        End Set
    End Property

    Public Property CloseFlg As Boolean
        Get
            Return _Closeflg
        End Get
        Set(value As Boolean)
            _Closeflg = value
        End Set
    End Property

    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only user-initiated closes are cancelled, and only while CloseFlg is False; any other
        ' close reason, or CloseFlg set to True, lets the form really close.
        If CloseFlg = False And e.CloseReason = CloseReason.UserClosing Then
            'フォームは閉じないで非表示にする
            Me.Opacity = 0
            e.Cancel = True
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        DataGridView1.CurrentCell.Selected = True
        ReplaceKeyword(_Mode)
    End Sub

    Private Sub ReplaceKeyword(ByVal Md As ShowMode)
        Dim AppendKeyword As String
        ' Cells are read from the last index down to 0, so cells A, B, C at indices 0 to 2 give
        ' "C,B,A".
        AppendKeyword = DataGridView1.SelectedCells.Item(DataGridView1.SelectedCells.Count - 1).Value
        For i As Integer = DataGridView1.SelectedCells.Count - 2 To 0 Step -1
            AppendKeyword = AppendKeyword & "," & DataGridView1.SelectedCells.Item(i).Value
        Next

        If TargetTextBox.Text <> "" Then
            If Md = ShowMode.Replace = True Then
                Dim CurpointLeft As Integer
                Dim CurpointRight As Integer
                ' CRLF becomes two spaces so positions still match the real text; the 1-based
                ' result doubles as the length of the kept prefix, e.g. "ab cd" with the caret at
                ' 5 gives 3, keeping "ab ".
                CurpointLeft = InStrRev(Replace(TargetTextBox.Text, vbCrLf, "  ").Substring(0, TargetTextBox.SelectionStart), " ")
                If TargetTextBox.Text.Length > TargetTextBox.SelectionStart Then
                    CurpointRight = InStr(Replace(TargetTextBox.Text, vbCrLf, "_ ").Substring(TargetTextBox.SelectionStart), " ")
                    ' This is one past the space's index, so the kept suffix starts after it; 0
                    ' means no space follows and the whole tail is dropped.
                    If CurpointRight > 0 Then CurpointRight += TargetTextBox.SelectionStart
                Else
                    CurpointRight = 0
                End If
                Dim temp1 As String = TargetTextBox.Text.Substring(0, CurpointLeft)
                Dim temp2 As String
                If CurpointRight > 0 Then
                    temp2 = TargetTextBox.Text.Substring(CurpointRight)
                Else
                    temp2 = ""
                End If
                TargetTextBox.Text = temp1 & AppendKeyword & temp2
                TargetTextBox.SelectionStart = CurpointLeft + AppendKeyword.Length
            Else
                Dim temp3, temp4 As String

                Dim kokomade As Integer
                kokomade = TargetTextBox.SelectionStart
                ' Guards a negative caret by treating it as end of text.
                If kokomade < 0 Then
                    kokomade = TargetTextBox.Text.Length
                End If

                temp3 = TargetTextBox.Text.Substring(0, kokomade)
                ' Any selected text is skipped, so the bracketed list replaces it.
                temp4 = TargetTextBox.Text.Substring(TargetTextBox.SelectionLength + kokomade)
                TargetTextBox.Text = temp3 & "[" & AppendKeyword & "]" & temp4
                ' Adding 2 accounts for the two brackets, leaving the caret after "]".
                TargetTextBox.SelectionStart = temp3.Length + AppendKeyword.Length + 2
            End If
        Else
            ' With an empty box both modes insert the bare list without brackets.
            TargetTextBox.Text = AppendKeyword
            TargetTextBox.SelectionStart = AppendKeyword.Length
        End If
        Me.Opacity = 0
        TargetTextBox.Focus()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Me.Owner Is Nothing AndAlso DataGridView1.Focused = False Then
            Me.Opacity = 0
        End If
    End Sub

    Private Sub Form_IntelliSense_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter Then
            ReplaceKeyword(Mode)
        End If
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' The tool-window style keeps this pop-up off the taskbar and out of Alt+Tab.
            Const WS_EX_TOOLWINDOW As Integer = &H80
            Dim param As CreateParams = MyBase.CreateParams
            param.ExStyle = param.ExStyle Or WS_EX_TOOLWINDOW
            Return param
        End Get
    End Property

End Class
