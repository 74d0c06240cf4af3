''' <summary>
''' Name (TextBox1) and path (TextBox2) of a new favourite; the caller stores them on OK.
''' </summary>
Public Class Dialog_AddFavorites

    ''' <summary>
    ''' OK is only possible with a name.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        OK_Button.Enabled = Trim(TextBox1.Text) <> ""
    End Sub
End Class
