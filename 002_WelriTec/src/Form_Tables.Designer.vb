<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Tables
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Tables))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConTextMenu_NewTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConTextMenu_OpenTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConTextMenu_NewWin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConTextMenu_ReName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConTextMenu_FieldEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConTextMenu_CopyTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConTextMenu_TableDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolMenu_NEWTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolMenu_OpenTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolMenu_TBNameEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolMenu_FieldEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_REINDEX = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolMenu_DeleteTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtn_ChangeView = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolMenu_Details = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolMenu_Tiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolBtn_UnDocking = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtn_Encrypt = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioButton_View = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Table = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "table.png")
        Me.ImageList1.Images.SetKeyName(1, "view.png")
        Me.ImageList1.Images.SetKeyName(2, "newdb.gif")
        Me.ImageList1.Images.SetKeyName(3, "noncheck.gif")
        Me.ImageList1.Images.SetKeyName(4, "check.gif")
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.ToolTip1.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConTextMenu_NewTable, Me.ConTextMenu_OpenTable, Me.ConTextMenu_NewWin, Me.ToolStripSeparator3, Me.ConTextMenu_ReName, Me.ConTextMenu_FieldEdit, Me.ToolStripMenuItem2, Me.ConTextMenu_CopyTable, Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.ConTextMenu_TableDelete})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolTip1.SetToolTip(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.ToolTip"))
        '
        'ConTextMenu_NewTable
        '
        resources.ApplyResources(Me.ConTextMenu_NewTable, "ConTextMenu_NewTable")
        Me.ConTextMenu_NewTable.Name = "ConTextMenu_NewTable"
        '
        'ConTextMenu_OpenTable
        '
        resources.ApplyResources(Me.ConTextMenu_OpenTable, "ConTextMenu_OpenTable")
        Me.ConTextMenu_OpenTable.Name = "ConTextMenu_OpenTable"
        '
        'ConTextMenu_NewWin
        '
        resources.ApplyResources(Me.ConTextMenu_NewWin, "ConTextMenu_NewWin")
        Me.ConTextMenu_NewWin.Name = "ConTextMenu_NewWin"
        '
        'ToolStripSeparator3
        '
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ConTextMenu_ReName
        '
        resources.ApplyResources(Me.ConTextMenu_ReName, "ConTextMenu_ReName")
        Me.ConTextMenu_ReName.Name = "ConTextMenu_ReName"
        '
        'ConTextMenu_FieldEdit
        '
        resources.ApplyResources(Me.ConTextMenu_FieldEdit, "ConTextMenu_FieldEdit")
        Me.ConTextMenu_FieldEdit.Name = "ConTextMenu_FieldEdit"
        '
        'ToolStripMenuItem2
        '
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'ConTextMenu_CopyTable
        '
        resources.ApplyResources(Me.ConTextMenu_CopyTable, "ConTextMenu_CopyTable")
        Me.ConTextMenu_CopyTable.Name = "ConTextMenu_CopyTable"
        '
        'ToolStripMenuItem1
        '
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ConTextMenu_TableDelete
        '
        resources.ApplyResources(Me.ConTextMenu_TableDelete, "ConTextMenu_TableDelete")
        Me.ConTextMenu_TableDelete.Name = "ConTextMenu_TableDelete"
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolMenu_NEWTable, Me.ToolMenu_OpenTable, Me.ToolMenu_TBNameEdit, Me.ToolMenu_FieldEdit, Me.ToolStripButton_REINDEX, Me.ToolStripButton1, Me.ToolMenu_DeleteTable, Me.ToolBtn_ChangeView, Me.ToolStripSeparator2, Me.ToolBtn_UnDocking, Me.ToolBtn_Encrypt})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolTip1.SetToolTip(Me.ToolStrip1, resources.GetString("ToolStrip1.ToolTip"))
        '
        'ToolMenu_NEWTable
        '
        resources.ApplyResources(Me.ToolMenu_NEWTable, "ToolMenu_NEWTable")
        Me.ToolMenu_NEWTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMenu_NEWTable.Name = "ToolMenu_NEWTable"
        '
        'ToolMenu_OpenTable
        '
        resources.ApplyResources(Me.ToolMenu_OpenTable, "ToolMenu_OpenTable")
        Me.ToolMenu_OpenTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMenu_OpenTable.Name = "ToolMenu_OpenTable"
        '
        'ToolMenu_TBNameEdit
        '
        resources.ApplyResources(Me.ToolMenu_TBNameEdit, "ToolMenu_TBNameEdit")
        Me.ToolMenu_TBNameEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMenu_TBNameEdit.Name = "ToolMenu_TBNameEdit"
        '
        'ToolMenu_FieldEdit
        '
        resources.ApplyResources(Me.ToolMenu_FieldEdit, "ToolMenu_FieldEdit")
        Me.ToolMenu_FieldEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMenu_FieldEdit.Name = "ToolMenu_FieldEdit"
        '
        'ToolStripButton_REINDEX
        '
        resources.ApplyResources(Me.ToolStripButton_REINDEX, "ToolStripButton_REINDEX")
        Me.ToolStripButton_REINDEX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_REINDEX.Name = "ToolStripButton_REINDEX"
        '
        'ToolStripButton1
        '
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'ToolMenu_DeleteTable
        '
        resources.ApplyResources(Me.ToolMenu_DeleteTable, "ToolMenu_DeleteTable")
        Me.ToolMenu_DeleteTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolMenu_DeleteTable.Name = "ToolMenu_DeleteTable"
        '
        'ToolBtn_ChangeView
        '
        resources.ApplyResources(Me.ToolBtn_ChangeView, "ToolBtn_ChangeView")
        Me.ToolBtn_ChangeView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtn_ChangeView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolMenu_Details, Me.ToolMenu_Tiles})
        Me.ToolBtn_ChangeView.Name = "ToolBtn_ChangeView"
        '
        'ToolMenu_Details
        '
        resources.ApplyResources(Me.ToolMenu_Details, "ToolMenu_Details")
        Me.ToolMenu_Details.Name = "ToolMenu_Details"
        '
        'ToolMenu_Tiles
        '
        resources.ApplyResources(Me.ToolMenu_Tiles, "ToolMenu_Tiles")
        Me.ToolMenu_Tiles.Name = "ToolMenu_Tiles"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'ToolBtn_UnDocking
        '
        resources.ApplyResources(Me.ToolBtn_UnDocking, "ToolBtn_UnDocking")
        Me.ToolBtn_UnDocking.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtn_UnDocking.Name = "ToolBtn_UnDocking"
        '
        'ToolBtn_Encrypt
        '
        resources.ApplyResources(Me.ToolBtn_Encrypt, "ToolBtn_Encrypt")
        Me.ToolBtn_Encrypt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtn_Encrypt.Name = "ToolBtn_Encrypt"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.RadioButton_View)
        Me.Panel1.Controls.Add(Me.RadioButton_Table)
        Me.Panel1.Name = "Panel1"
        Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'RadioButton_View
        '
        resources.ApplyResources(Me.RadioButton_View, "RadioButton_View")
        Me.RadioButton_View.Name = "RadioButton_View"
        Me.ToolTip1.SetToolTip(Me.RadioButton_View, resources.GetString("RadioButton_View.ToolTip"))
        Me.RadioButton_View.UseVisualStyleBackColor = True
        '
        'RadioButton_Table
        '
        resources.ApplyResources(Me.RadioButton_Table, "RadioButton_Table")
        Me.RadioButton_Table.Checked = True
        Me.RadioButton_Table.Name = "RadioButton_Table"
        Me.RadioButton_Table.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadioButton_Table, resources.GetString("RadioButton_Table.ToolTip"))
        Me.RadioButton_Table.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.ToolTip1.SetToolTip(Me.Button1, resources.GetString("Button1.ToolTip"))
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form_Tables
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Tables"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TopMost = True
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolMenu_NEWTable As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolMenu_OpenTable As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolMenu_FieldEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolMenu_DeleteTable As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolMenu_TBNameEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton_View As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Table As System.Windows.Forms.RadioButton
    Friend WithEvents ToolBtn_ChangeView As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolMenu_Details As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolMenu_Tiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConTextMenu_NewTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConTextMenu_OpenTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConTextMenu_FieldEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConTextMenu_TableDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConTextMenu_CopyTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConTextMenu_NewWin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolBtn_Encrypt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtn_UnDocking As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_REINDEX As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConTextMenu_ReName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
End Class
