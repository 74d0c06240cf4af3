' Provides a find dialog for the text editor's rich text box. Clicking Button1, or pressing Enter
' in TextBox1, searches forward from just past the caret and wraps to the start once, matching
' case only when CheckBox1 is checked. RichTextBox.Find selects each hit, then the dialog closes
' if CheckBox2 is checked and the editor redraws its row index. When nothing is found, a message
' box reports it. Resizing the dialog also triggers the row-index redraw.
Imports System.Windows.Forms
Public Class Form_TextEditorSearch
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        With Form_TextEditor.RichTextBoxEx1
            If (.Text.Length > 0) Then
                Dim index As Integer
                ' Search from one past the caret so the match just selected is not found again;
                ' past the end, or when nothing is found after the caret, it wraps to the start.
                Dim start As Integer = .SelectionStart + 1
                If start > .Text.Length Then
                    start = 0
                End If
                If CheckBox1.Checked Then
                    index = .Find(TextBox1.Text, start, RichTextBoxFinds.MatchCase)
                Else
                    index = .Find(TextBox1.Text, start, RichTextBoxFinds.None)
                End If
                ' The second search runs only if the first one started after position 0. Example:
                ' caret at 10 and the only match at 3, so the search from 11 returns -1 and the
                ' search from 0 returns 3.
                If index < 0 AndAlso start > 0 Then
                    index = .Find(TextBox1.Text, 0, If(CheckBox1.Checked, RichTextBoxFinds.MatchCase, RichTextBoxFinds.None))
                End If
                If (index >= 0) Then
                    If CheckBox2.Checked Then
                        Me.Close()
                    End If
                    Form_TextEditor.DrawRowIndex()
                Else
                    MsgBox(TextBox1.Text + " は見つかりませんでした。", vbInformation)
                End If
            End If
        End With
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Form_TextEditorSearch_ResizeEnd(sender As System.Object, e As System.EventArgs) Handles Me.ResizeEnd
        Form_TextEditor.DrawRowIndex()
    End Sub

    Private Sub TextBox1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter reuses Button1's handler, so both paths share the same wrap and close
            ' behaviour.
            Button1.PerformClick()
        End If
    End Sub

End Class
