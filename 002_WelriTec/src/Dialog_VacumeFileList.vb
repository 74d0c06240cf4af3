''' <summary>
''' Edits the user's vacuum list. OK puts ListView1 into Form_Main.UserVacumeFiles (which
''' SetSettings stores in UserVacume) and rebuilds the file items under ToolStripMenuItem10.
''' </summary>
Public Class Dialog_VacumeFileList

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Using OP As New OpenFileDialog
            OP.Filter = OpenSQLiteExp
            OP.Multiselect = True
            If OP.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                For Each s As String In OP.FileNames
                    If ListView1.FindItemWithText(s) Is Nothing Then ListView1.Items.Add(s)
                Next
            End If
        End Using
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        For Each item As ListViewItem In ListView1.SelectedItems.Cast(Of ListViewItem).ToList
            item.Remove()
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Form_Main.UserVacumeFiles.Clear()
        ' The first item is the menu that opens this dialog; the rest are the listed files.
        With Form_Main.ToolStripMenuItem10.DropDownItems
            For i As Integer = .Count - 1 To 1 Step -1
                .Item(i).Dispose()
            Next
            For Each item As ListViewItem In ListView1.Items
                Dim mitem As ToolStripItem = .Add(item.Text)
                AddHandler mitem.Click, AddressOf Module_Main.UserVacume_Click
                Form_Main.UserVacumeFiles.Add(item.Text)
            Next
        End With
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
