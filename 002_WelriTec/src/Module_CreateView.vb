''' <summary>
''' Checks Form_CreateView before a view is created, showing an error box and returning False at the
''' first failure. The checks are: no grid rows, more than one ListView2 item with no ListView4
''' item, or a name that is empty or only spaces.
''' </summary>
Module Module_CreateView
    Public Function CheckCanRun() As Boolean
        With Form_CreateView
            If .DataGridView1.Rows.Count = 0 Then
                MsgBox("フィールドは1つ以上指定してください。", MsgBoxStyle.Critical)
                Return False
            End If

            If .ListView4.Items.Count = 0 And .ListView2.Items.Count > 1 Then
                MsgBox("抽出条件の設定をしてください。", MsgBoxStyle.Critical)
                Return False
            End If

            If Trim(.TextBox1.Text) = "" Then
                MsgBox("作成するビューの名前をつけてください。", MsgBoxStyle.Critical)
                Return False
            End If

            Return True
        End With
    End Function
End Module
