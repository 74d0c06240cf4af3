''' <summary>
''' Picks the table and field a foreign key refers to (TreeView1: tables, each with its fields)
''' and its MATCH, ON DELETE and ON UPDATE. OK needs a field node, so the caller's
''' SelectedNode.FullPath is "table\field".
''' </summary>
Public Class Dialog_SelectedTableAndColumn

    Public Sub New(ByVal FileName As String, ByVal Password As String, ByVal Fkey As Class_Fkey)
        InitializeComponent()

        Dim SQ As New SQLiteOperation(Password, Foreign)
        Dim Tables As List(Of String) = SQ.GetTables(FileName)
        If Tables IsNot Nothing Then
            For Each Table As String In Tables
                Dim tn As TreeNode = TreeView1.Nodes.Add(Table)
                For Each Field As String In SQ.GetFieldNames(FileName, Table)
                    Dim fn As TreeNode = tn.Nodes.Add(Field)
                    ' The current reference starts selected.
                    If Table = Fkey.TableName And Field = Fkey.FieldName Then
                        TreeView1.SelectedNode = fn
                        OK_Button.Enabled = True
                    End If
                Next
            Next
        End If

        ComboBox1.SelectedIndex = Math.Max(0, ComboBox1.Items.IndexOf(Fkey.Match))
        ComboBox2.SelectedIndex = Math.Max(0, ComboBox2.Items.IndexOf(Fkey.OnDelete))
        ComboBox3.SelectedIndex = Math.Max(0, ComboBox3.Items.IndexOf(Fkey.OnUpdate))
    End Sub

    Public ReadOnly Property Macth As String
        Get
            Return ComboBox1.Text
        End Get
    End Property

    Public ReadOnly Property OnDelete As String
        Get
            Return ComboBox2.Text
        End Get
    End Property

    Public ReadOnly Property OnUpdate As String
        Get
            Return ComboBox3.Text
        End Get
    End Property

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        OK_Button.Enabled = (e.Node.Level = 1)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Under Mono the dialog's window handles are destroyed when ShowDialog returns, and a
        ' TreeView without a handle reports no SelectedNode; taken off the form, the tree keeps its
        ' handle, so the caller still reads the chosen node.
        Me.Controls.Remove(TreeView1)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
