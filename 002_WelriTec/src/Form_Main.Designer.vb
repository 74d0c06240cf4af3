Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.Menu_Function = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Query = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_ReadSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_ShowSQLWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Search = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Optimization = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_SQLView = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_TableSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_ShowSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Menu_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_OpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_ReLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_NewDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_ALLSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_SaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_WriteToCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_WriteCSVcmma = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_WriteCSVtab = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_UsedRecently = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Close = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Window = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Cascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_TileHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_TileVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Tools = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_ComparisonTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_CheckRepetition = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Option = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_HTMLHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Version = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_CheckEdition = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_History = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_FeedBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_GoHP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_DB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_Star = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_New = New System.Windows.Forms.ToolStripButton()
        Me.btn_Open = New System.Windows.Forms.ToolStripButton()
        Me.btn_Save = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_RunSQL = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Search = New System.Windows.Forms.ToolStripButton()
        Me.btn_Vacuum = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Import = New System.Windows.Forms.ToolStripButton()
        Me.btn_Export = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Help = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolBtn_OffsetDown = New System.Windows.Forms.ToolStripButton()
        Me.Tool_OffsetValue = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolBtn_OffsetUP = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtn_GetEdition = New System.Windows.Forms.ToolStripButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolMenu_NEWTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtn_OpenTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolMenu_TBNameEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolMenu_FieldEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_REINDEX = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolMenu_DeleteTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtn_UnDocking = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtn_Encrypt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menu_Function
        '
        Me.Menu_Function.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Query, Me.Menu_ReadSQL, Me.Menu_ShowSQLWindow, Me.ToolStripSeparator13, Me.Menu_Search, Me.ToolStripSeparator6, Me.Menu_Optimization, Me.Menu_SQLView})
        Me.Menu_Function.Name = "Menu_Function"
        resources.ApplyResources(Me.Menu_Function, "Menu_Function")
        '
        'Menu_Query
        '
        resources.ApplyResources(Me.Menu_Query, "Menu_Query")
        Me.Menu_Query.Name = "Menu_Query"
        '
        'Menu_ReadSQL
        '
        Me.Menu_ReadSQL.Name = "Menu_ReadSQL"
        resources.ApplyResources(Me.Menu_ReadSQL, "Menu_ReadSQL")
        '
        'Menu_ShowSQLWindow
        '
        Me.Menu_ShowSQLWindow.Name = "Menu_ShowSQLWindow"
        resources.ApplyResources(Me.Menu_ShowSQLWindow, "Menu_ShowSQLWindow")
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'Menu_Search
        '
        resources.ApplyResources(Me.Menu_Search, "Menu_Search")
        Me.Menu_Search.Name = "Menu_Search"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'Menu_Optimization
        '
        resources.ApplyResources(Me.Menu_Optimization, "Menu_Optimization")
        Me.Menu_Optimization.Name = "Menu_Optimization"
        '
        'Menu_SQLView
        '
        Me.Menu_SQLView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_TableSQL, Me.Menu_ShowSQL})
        resources.ApplyResources(Me.Menu_SQLView, "Menu_SQLView")
        Me.Menu_SQLView.Name = "Menu_SQLView"
        '
        'Menu_TableSQL
        '
        Me.Menu_TableSQL.Name = "Menu_TableSQL"
        resources.ApplyResources(Me.Menu_TableSQL, "Menu_TableSQL")
        '
        'Menu_ShowSQL
        '
        Me.Menu_ShowSQL.Name = "Menu_ShowSQL"
        resources.ApplyResources(Me.Menu_ShowSQL, "Menu_ShowSQL")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AllowItemReorder = True
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File, Me.Menu_Window, Me.Menu_Function, Me.Menu_Tools, Me.ToolStripMenuItem22, Me.Menu_Help, Me.ToolStripMenuItem26, Me.Menu_DB, Me.ToolStripMenuItem29})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'Menu_File
        '
        Me.Menu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_OpenFile, Me.ToolStripMenuItem9, Me.Menu_ReLoad, Me.ToolStripSeparator1, Me.Menu_NewDB, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripSeparator4, Me.Menu_Save, Me.Menu_ALLSave, Me.Menu_SaveAs, Me.Menu_WriteToCSV, Me.ToolStripMenuItem31, Me.ToolStripSeparator2, Me.Menu_UsedRecently, Me.ToolStripSeparator3, Me.Menu_Close})
        Me.Menu_File.Name = "Menu_File"
        resources.ApplyResources(Me.Menu_File, "Menu_File")
        '
        'Menu_OpenFile
        '
        resources.ApplyResources(Me.Menu_OpenFile, "Menu_OpenFile")
        Me.Menu_OpenFile.Name = "Menu_OpenFile"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        resources.ApplyResources(Me.ToolStripMenuItem9, "ToolStripMenuItem9")
        '
        'Menu_ReLoad
        '
        Me.Menu_ReLoad.Name = "Menu_ReLoad"
        resources.ApplyResources(Me.Menu_ReLoad, "Menu_ReLoad")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'Menu_NewDB
        '
        resources.ApplyResources(Me.Menu_NewDB, "Menu_NewDB")
        Me.Menu_NewDB.Name = "Menu_NewDB"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'ToolStripMenuItem2
        '
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'Menu_Save
        '
        resources.ApplyResources(Me.Menu_Save, "Menu_Save")
        Me.Menu_Save.Name = "Menu_Save"
        '
        'Menu_ALLSave
        '
        resources.ApplyResources(Me.Menu_ALLSave, "Menu_ALLSave")
        Me.Menu_ALLSave.Name = "Menu_ALLSave"
        '
        'Menu_SaveAs
        '
        Me.Menu_SaveAs.Name = "Menu_SaveAs"
        resources.ApplyResources(Me.Menu_SaveAs, "Menu_SaveAs")
        '
        'Menu_WriteToCSV
        '
        Me.Menu_WriteToCSV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_WriteCSVcmma, Me.Menu_WriteCSVtab})
        resources.ApplyResources(Me.Menu_WriteToCSV, "Menu_WriteToCSV")
        Me.Menu_WriteToCSV.Name = "Menu_WriteToCSV"
        '
        'Menu_WriteCSVcmma
        '
        Me.Menu_WriteCSVcmma.Name = "Menu_WriteCSVcmma"
        resources.ApplyResources(Me.Menu_WriteCSVcmma, "Menu_WriteCSVcmma")
        '
        'Menu_WriteCSVtab
        '
        Me.Menu_WriteCSVtab.Name = "Menu_WriteCSVtab"
        resources.ApplyResources(Me.Menu_WriteCSVtab, "Menu_WriteCSVtab")
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        resources.ApplyResources(Me.ToolStripMenuItem31, "ToolStripMenuItem31")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'Menu_UsedRecently
        '
        resources.ApplyResources(Me.Menu_UsedRecently, "Menu_UsedRecently")
        Me.Menu_UsedRecently.Name = "Menu_UsedRecently"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'Menu_Close
        '
        Me.Menu_Close.Name = "Menu_Close"
        resources.ApplyResources(Me.Menu_Close, "Menu_Close")
        '
        'Menu_Window
        '
        Me.Menu_Window.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Cascade, Me.Menu_TileHorizontal, Me.Menu_TileVertical, Me.ToolStripSeparator12})
        Me.Menu_Window.Name = "Menu_Window"
        resources.ApplyResources(Me.Menu_Window, "Menu_Window")
        '
        'Menu_Cascade
        '
        resources.ApplyResources(Me.Menu_Cascade, "Menu_Cascade")
        Me.Menu_Cascade.Name = "Menu_Cascade"
        '
        'Menu_TileHorizontal
        '
        resources.ApplyResources(Me.Menu_TileHorizontal, "Menu_TileHorizontal")
        Me.Menu_TileHorizontal.Name = "Menu_TileHorizontal"
        '
        'Menu_TileVertical
        '
        resources.ApplyResources(Me.Menu_TileVertical, "Menu_TileVertical")
        Me.Menu_TileVertical.Name = "Menu_TileVertical"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'Menu_Tools
        '
        Me.Menu_Tools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_ComparisonTable, Me.Menu_CheckRepetition, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem10, Me.ToolStripSeparator14, Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripSeparator16, Me.Menu_Option})
        Me.Menu_Tools.Name = "Menu_Tools"
        resources.ApplyResources(Me.Menu_Tools, "Menu_Tools")
        '
        'Menu_ComparisonTable
        '
        Me.Menu_ComparisonTable.Name = "Menu_ComparisonTable"
        resources.ApplyResources(Me.Menu_ComparisonTable, "Menu_ComparisonTable")
        '
        'Menu_CheckRepetition
        '
        Me.Menu_CheckRepetition.Name = "Menu_CheckRepetition"
        resources.ApplyResources(Me.Menu_CheckRepetition, "Menu_CheckRepetition")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11})
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        resources.ApplyResources(Me.ToolStripMenuItem10, "ToolStripMenuItem10")
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        resources.ApplyResources(Me.ToolStripMenuItem11, "ToolStripMenuItem11")
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        resources.ApplyResources(Me.ToolStripMenuItem12, "ToolStripMenuItem12")
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Checked = True
        Me.ToolStripMenuItem13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        resources.ApplyResources(Me.ToolStripMenuItem13, "ToolStripMenuItem13")
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'Menu_Option
        '
        Me.Menu_Option.Name = "Menu_Option"
        resources.ApplyResources(Me.Menu_Option, "Menu_Option")
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem24, Me.ToolStripMenuItem23, Me.ToolStripSeparator10})
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        resources.ApplyResources(Me.ToolStripMenuItem22, "ToolStripMenuItem22")
        '
        'ToolStripMenuItem24
        '
        resources.ApplyResources(Me.ToolStripMenuItem24, "ToolStripMenuItem24")
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        resources.ApplyResources(Me.ToolStripMenuItem23, "ToolStripMenuItem23")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'Menu_Help
        '
        Me.Menu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_HTMLHelp, Me.ToolStripSeparator9, Me.Menu_Version, Me.Menu_CheckEdition, Me.Menu_History, Me.ToolStripSeparator8, Me.Menu_FeedBack, Me.Menu_GoHP, Me.ToolStripSeparator15, Me.ToolStripMenuItem17})
        Me.Menu_Help.Name = "Menu_Help"
        resources.ApplyResources(Me.Menu_Help, "Menu_Help")
        '
        'Menu_HTMLHelp
        '
        resources.ApplyResources(Me.Menu_HTMLHelp, "Menu_HTMLHelp")
        Me.Menu_HTMLHelp.Name = "Menu_HTMLHelp"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'Menu_Version
        '
        Me.Menu_Version.Name = "Menu_Version"
        resources.ApplyResources(Me.Menu_Version, "Menu_Version")
        '
        'Menu_CheckEdition
        '
        Me.Menu_CheckEdition.Name = "Menu_CheckEdition"
        resources.ApplyResources(Me.Menu_CheckEdition, "Menu_CheckEdition")
        '
        'Menu_History
        '
        Me.Menu_History.Name = "Menu_History"
        resources.ApplyResources(Me.Menu_History, "Menu_History")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'Menu_FeedBack
        '
        resources.ApplyResources(Me.Menu_FeedBack, "Menu_FeedBack")
        Me.Menu_FeedBack.Name = "Menu_FeedBack"
        '
        'Menu_GoHP
        '
        resources.ApplyResources(Me.Menu_GoHP, "Menu_GoHP")
        Me.Menu_GoHP.Name = "Menu_GoHP"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'ToolStripMenuItem17
        '
        resources.ApplyResources(Me.ToolStripMenuItem17, "ToolStripMenuItem17")
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem27, Me.ToolStripMenuItem28})
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        resources.ApplyResources(Me.ToolStripMenuItem26, "ToolStripMenuItem26")
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        resources.ApplyResources(Me.ToolStripMenuItem27, "ToolStripMenuItem27")
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        resources.ApplyResources(Me.ToolStripMenuItem28, "ToolStripMenuItem28")
        '
        'Menu_DB
        '
        Me.Menu_DB.Name = "Menu_DB"
        resources.ApplyResources(Me.Menu_DB, "Menu_DB")
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem30})
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        resources.ApplyResources(Me.ToolStripMenuItem29, "ToolStripMenuItem29")
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        resources.ApplyResources(Me.ToolStripMenuItem30, "ToolStripMenuItem30")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Star, Me.ToolStripSeparator17, Me.btn_New, Me.btn_Open, Me.btn_Save, Me.toolStripSeparator, Me.btn_RunSQL, Me.btn_Search, Me.btn_Vacuum, Me.ToolStripSeparator5, Me.btn_Import, Me.btn_Export, Me.toolStripSeparator7, Me.btn_Help, Me.ToolStripSeparator11, Me.ToolBtn_OffsetDown, Me.Tool_OffsetValue, Me.ToolBtn_OffsetUP, Me.ToolBtn_GetEdition})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'btn_Star
        '
        Me.btn_Star.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Star.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem25, Me.ToolStripSeparator18})
        resources.ApplyResources(Me.btn_Star, "btn_Star")
        Me.btn_Star.Name = "btn_Star"
        Me.btn_Star.Tag = "9"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        resources.ApplyResources(Me.ToolStripMenuItem25, "ToolStripMenuItem25")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'btn_New
        '
        Me.btn_New.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btn_New, "btn_New")
        Me.btn_New.Name = "btn_New"
        Me.btn_New.Tag = "0"
        '
        'btn_Open
        '
        Me.btn_Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btn_Open, "btn_Open")
        Me.btn_Open.Name = "btn_Open"
        Me.btn_Open.Tag = "1"
        '
        'btn_Save
        '
        Me.btn_Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Save.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem18, Me.ToolStripMenuItem19})
        resources.ApplyResources(Me.btn_Save, "btn_Save")
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Tag = "2"
        '
        'ToolStripMenuItem18
        '
        resources.ApplyResources(Me.ToolStripMenuItem18, "ToolStripMenuItem18")
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        resources.ApplyResources(Me.ToolStripMenuItem19, "ToolStripMenuItem19")
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'btn_RunSQL
        '
        Me.btn_RunSQL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_RunSQL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16})
        resources.ApplyResources(Me.btn_RunSQL, "btn_RunSQL")
        Me.btn_RunSQL.Name = "btn_RunSQL"
        Me.btn_RunSQL.Tag = "3"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        resources.ApplyResources(Me.ToolStripMenuItem14, "ToolStripMenuItem14")
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        resources.ApplyResources(Me.ToolStripMenuItem15, "ToolStripMenuItem15")
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        resources.ApplyResources(Me.ToolStripMenuItem16, "ToolStripMenuItem16")
        '
        'btn_Search
        '
        Me.btn_Search.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btn_Search, "btn_Search")
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Tag = "4"
        '
        'btn_Vacuum
        '
        Me.btn_Vacuum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btn_Vacuum, "btn_Vacuum")
        Me.btn_Vacuum.Name = "btn_Vacuum"
        Me.btn_Vacuum.Tag = "5"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'btn_Import
        '
        Me.btn_Import.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btn_Import, "btn_Import")
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Tag = "6"
        '
        'btn_Export
        '
        Me.btn_Export.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btn_Export, "btn_Export")
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Tag = "7"
        '
        'toolStripSeparator7
        '
        Me.toolStripSeparator7.Name = "toolStripSeparator7"
        resources.ApplyResources(Me.toolStripSeparator7, "toolStripSeparator7")
        '
        'btn_Help
        '
        Me.btn_Help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.btn_Help, "btn_Help")
        Me.btn_Help.Name = "btn_Help"
        Me.btn_Help.Tag = "8"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'ToolBtn_OffsetDown
        '
        Me.ToolBtn_OffsetDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolBtn_OffsetDown, "ToolBtn_OffsetDown")
        Me.ToolBtn_OffsetDown.Name = "ToolBtn_OffsetDown"
        '
        'Tool_OffsetValue
        '
        resources.ApplyResources(Me.Tool_OffsetValue, "Tool_OffsetValue")
        Me.Tool_OffsetValue.Name = "Tool_OffsetValue"
        '
        'ToolBtn_OffsetUP
        '
        Me.ToolBtn_OffsetUP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolBtn_OffsetUP, "ToolBtn_OffsetUP")
        Me.ToolBtn_OffsetUP.Name = "ToolBtn_OffsetUP"
        '
        'ToolBtn_GetEdition
        '
        Me.ToolBtn_GetEdition.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        resources.ApplyResources(Me.ToolBtn_GetEdition, "ToolBtn_GetEdition")
        Me.ToolBtn_GetEdition.Name = "ToolBtn_GetEdition"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 3000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.ToolStrip2)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.MinimumSize = New System.Drawing.Size(4, 0)
        Me.Panel1.Name = "Panel1"
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        '
        'Splitter1
        '
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Splitter1, resources.GetString("Splitter1.ToolTip"))
        '
        'ToolStrip2
        '
        Me.ToolStrip2.CanOverflow = False
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolMenu_NEWTable, Me.ToolBtn_OpenTable, Me.ToolMenu_TBNameEdit, Me.ToolMenu_FieldEdit, Me.ToolStripButton_REINDEX, Me.ToolStripButton3, Me.ToolMenu_DeleteTable, Me.ToolBtn_UnDocking, Me.ToolBtn_Encrypt, Me.ToolStripButton2, Me.ToolStripButton1})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolMenu_NEWTable
        '
        Me.ToolMenu_NEWTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolMenu_NEWTable, "ToolMenu_NEWTable")
        Me.ToolMenu_NEWTable.Name = "ToolMenu_NEWTable"
        '
        'ToolBtn_OpenTable
        '
        Me.ToolBtn_OpenTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolBtn_OpenTable, "ToolBtn_OpenTable")
        Me.ToolBtn_OpenTable.Name = "ToolBtn_OpenTable"
        '
        'ToolMenu_TBNameEdit
        '
        Me.ToolMenu_TBNameEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolMenu_TBNameEdit, "ToolMenu_TBNameEdit")
        Me.ToolMenu_TBNameEdit.Name = "ToolMenu_TBNameEdit"
        '
        'ToolMenu_FieldEdit
        '
        Me.ToolMenu_FieldEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolMenu_FieldEdit, "ToolMenu_FieldEdit")
        Me.ToolMenu_FieldEdit.Name = "ToolMenu_FieldEdit"
        '
        'ToolStripButton_REINDEX
        '
        Me.ToolStripButton_REINDEX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_REINDEX, "ToolStripButton_REINDEX")
        Me.ToolStripButton_REINDEX.Name = "ToolStripButton_REINDEX"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'ToolMenu_DeleteTable
        '
        Me.ToolMenu_DeleteTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolMenu_DeleteTable, "ToolMenu_DeleteTable")
        Me.ToolMenu_DeleteTable.Name = "ToolMenu_DeleteTable"
        '
        'ToolBtn_UnDocking
        '
        Me.ToolBtn_UnDocking.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolBtn_UnDocking, "ToolBtn_UnDocking")
        Me.ToolBtn_UnDocking.Name = "ToolBtn_UnDocking"
        '
        'ToolBtn_Encrypt
        '
        Me.ToolBtn_Encrypt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolBtn_Encrypt, "ToolBtn_Encrypt")
        Me.ToolBtn_Encrypt.Name = "ToolBtn_Encrypt"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'Panel3
        '
        Me.Panel3.ContextMenuStrip = Me.ContextMenuStrip3
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem20, Me.ToolStripMenuItem21})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ContextMenuStrip3.ShowCheckMargin = True
        Me.ContextMenuStrip3.ShowImageMargin = False
        resources.ApplyResources(Me.ContextMenuStrip3, "ContextMenuStrip3")
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        resources.ApplyResources(Me.ToolStripMenuItem20, "ToolStripMenuItem20")
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        resources.ApplyResources(Me.ToolStripMenuItem21, "ToolStripMenuItem21")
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
        Me.ImageList1.Images.SetKeyName(5, "show.png")
        Me.ImageList1.Images.SetKeyName(6, "hide.png")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'TabControl2
        '
        resources.ApplyResources(Me.TabControl2, "TabControl2")
        Me.TabControl2.ContextMenuStrip = Me.ContextMenuStrip2
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem8, Me.ToolStripSeparator19, Me.ToolStripMenuItem7})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ContextMenuStrip2.ShowImageMargin = False
        resources.ApplyResources(Me.ContextMenuStrip2, "ContextMenuStrip2")
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        resources.ApplyResources(Me.ToolStripMenuItem8, "ToolStripMenuItem8")
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        resources.ApplyResources(Me.ToolStripSeparator19, "ToolStripSeparator19")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl2)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Form_Main
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form_Main"
        Me.Opacity = 0R
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
