''' <summary>
''' A pop-up list whose chosen item texts, joined by commas, are written into
''' Form_CreateView.ComboBox1. A key release or a plain click commits the choice and closes the
''' form. Holding Shift or Ctrl keeps it open so more items can be added. Losing focus closes it
''' without writing anything. Closing always reactivates Form_CreateView.
''' </summary>
Public Class MultiSelectItem
    Private Sub ListView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyUp
        SetItems()
        Me.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' The Then branch is empty on purpose: while Shift or Ctrl is held, the change is ignored
        ' so the selection can grow.
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Or _
            (Control.ModifierKeys And Keys.Control) = Keys.Control Then
        Else
            SetItems()
            Me.Close()
        End If
    End Sub

    Private Sub SetItems()
        Dim Sentence As String = ""

        ' Items are joined in SelectedItems order, for example "a,b,c". With nothing selected, the
        ' sub exits and leaves the combo box text untouched.
        If ListView1.SelectedItems.Count > 1 Then
            For i As Integer = 0 To ListView1.SelectedItems.Count - 1
                If Sentence <> "" Then
                    Sentence = Sentence & "," & ListView1.SelectedItems.Item(i).Text
                Else
                    Sentence = ListView1.SelectedItems.Item(i).Text
                End If
            Next
        ElseIf ListView1.SelectedItems.Count = 1 Then
            Sentence = ListView1.SelectedItems.Item(0).Text
        Else
            Exit Sub
        End If

        Form_CreateView.ComboBox1.Text = Sentence
    End Sub

    ''' <summary>
    ''' Deactivation closes the form without calling SetItems, so clicking elsewhere discards the
    ''' pick.
    ''' </summary>
    Private Sub MultiSelectItem_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        Me.Close()
    End Sub

    Private Sub MultiSelectItem_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Form_CreateView.Activate()

    End Sub
End Class
