''' <summary>
''' Shows the name and data type of the given SQLite.Field in the title and Label1, and closes with
''' OK or Cancel as its result. It writes nothing back itself, so any settings chosen in its
''' controls are left for the caller to read after OK.
''' </summary>
Public Class Dialog_ColumnProperty

    Public Sub New(ByVal fld As SQLite.Field)
        InitializeComponent()
        Me.Text = fld.Name & " のプロパティ"
        Label1.Text = "フィールド名：" & fld.Name & "    型：" & fld.DataType.ToString
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The width box is used only while the column is not sized to its contents.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        NumericUpDown1.Enabled = Not CheckBox1.Checked
    End Sub
End Class
