''' <summary>
''' オプション画面。設定の読み込みと保存は呼び出し側(Form_Main の Menu_Option)が各コントロールを通して行う。
''' </summary>
Public Class Form_Option

    ''' <summary>
    ''' 呼び出し側が読み戻すのは CheckBox1 と RadioButton2/3 以外のコントロールなので、
    ''' SequentialSave と MovStyle はここで設定する。どちらのラジオボタンも選ばれていなければ MovStyle はそのまま。
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The assignments run before Close, so the caller already sees the new SequentialSave and
        ' MovStyle values when ShowDialog returns OK.
        SequentialSave = CheckBox1.Checked
        If RadioButton2.Checked Then
            MovStyle = MoveStyle.RIGHT
        ElseIf RadioButton3.Checked Then
            MovStyle = MoveStyle.DOWN
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '見本の表を作り、色を反映する
    Private Sub Form_Option_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid only previews the chosen look: two columns and five rows, "サンプル1" to "サンプル5",
        ' enough rows to show the alternating row color.
        DataGridView1.Columns.Add("ID", "ID")
        DataGridView1.Columns.Add("Name", "名前")
        For i As Integer = 1 To 5
            DataGridView1.Rows.Add(i, "サンプル" & i)
        Next
        ' Applies the label colors as they stand when the form loads, so the preview matches the
        ' values already in the labels.
        SetSampleColor()
    End Sub

    ''' <summary>
    ''' 色ラベルの背景色を見本の表に、DataGridViewEx と同じ割り当てで反映する。
    ''' </summary>
    Private Sub SetSampleColor()
        With DataGridView1
            .BackgroundColor = Label12.BackColor
            .GridColor = Label13.BackColor
            .AlternatingRowsDefaultCellStyle.BackColor = Label11.BackColor
            .ColumnHeadersDefaultCellStyle.BackColor = Label14.BackColor
            .RowHeadersDefaultCellStyle.BackColor = Label15.BackColor
            .DefaultCellStyle.SelectionBackColor = Label16.BackColor
        End With
    End Sub

    '色ラベルのクリックで色を選ぶ
    Private Sub ColorLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click, Label12.Click, Label13.Click, Label14.Click, Label15.Click, Label16.Click
        ' One handler serves all six color labels, so sender tells which label's color is being
        ' chosen.
        Dim lbl As Label = CType(sender, Label)
        Using cd As New ColorDialog
            ' Starting the dialog at the current color keeps that color when the user presses OK
            ' without changing it.
            cd.Color = lbl.BackColor
            If cd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' The label's BackColor is the value that is kept; SetSampleColor then reapplies
                ' all six labels, so the preview follows.
                lbl.BackColor = cd.Color
                SetSampleColor()
            End If
        End Using
    End Sub

    'フォントラベルのクリックでフォントと文字色を選ぶ
    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click
        Using fd As New FontDialog
            ' Without ShowColor the dialog offers no color choice, and fd.Color would come back
            ' unchanged.
            fd.ShowColor = True
            fd.Font = Label18.Font
            fd.Color = Label18.ForeColor
            If fd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Label18.Font = fd.Font
                Label18.ForeColor = fd.Color
                ' Size is a Single, so a 10.5-point font shows as "<name> 10.5pt" and a 9-point
                ' font as "<name> 9pt".
                Label18.Text = fd.Font.Name & " " & fd.Font.Size & "pt"
                ' The preview grid takes the same font and text color, so it shows what the label
                ' holds.
                DataGridView1.Font = fd.Font
                DataGridView1.ForeColor = fd.Color
            End If
        End Using
    End Sub
End Class
