<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_DataGridView
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TabPage1 As New System.Windows.Forms.TabPage
        Dim TabPage2 As New System.Windows.Forms.TabPage
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolBtn_ALLSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton_Trigger = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabControl1 = New TabuControl
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton19 = New System.Windows.Forms.ToolStripButton
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.Menu_FilterON = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_NonSelectFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Filter1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Filter2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Filter3 = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Filter4 = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Filter5 = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Filter6 = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Filter7 = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_FilterUnDo = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_FilterOFF = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_FilterEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_SQLFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenu_BLOBIN = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenu_BLOBOUT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenu_DeleteRow = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip5 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1 (0:大文字小文字を区別しない 1:区別する)
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.Images.Add(Form_Search.GlyphImage("Aa", System.Drawing.Color.Gray))
        Me.ImageList1.Images.Add(Form_Search.GlyphImage("Aa", System.Drawing.Color.Black))
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBtn_ALLSave, Me.ToolStripButton5, Me.ToolStripSeparator1, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripLabel2, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripSeparator6, Me.ToolStripButton11, Me.ToolStripButton_Trigger, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator2, Me.ToolStripButton12, Me.ToolStripButton13})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 0
        '
        'ToolBtn_ALLSave
        '
        Me.ToolBtn_ALLSave.Enabled = False
        Me.ToolBtn_ALLSave.Name = "ToolBtn_ALLSave"
        Me.ToolBtn_ALLSave.Text = "保存"
        Me.ToolBtn_ALLSave.ToolTipText = "変更を保存 (Ctrl+S)"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Text = "再読込"
        Me.ToolStripButton5.ToolTipText = "テーブルを再読み込み"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Text = "|<"
        Me.ToolStripButton6.ToolTipText = "最初の行へ"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Text = "<"
        Me.ToolStripButton7.ToolTipText = "前の行へ"
        '
        'ToolStripTextBox1 (現在の行番号)
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(50, 25)
        Me.ToolStripTextBox1.ToolTipText = "行番号を入力してEnterで移動"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "/"
        '
        'ToolStripLabel2 (行数)
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = "0"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Text = ">"
        Me.ToolStripButton8.ToolTipText = "次の行へ"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Text = ">|"
        Me.ToolStripButton9.ToolTipText = "最後の行へ"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Text = "新規行"
        Me.ToolStripButton10.ToolTipText = "新規行へ"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Text = "SQL"
        Me.ToolStripButton11.ToolTipText = "SQL入力欄の表示"
        '
        'ToolStripButton_Trigger
        '
        Me.ToolStripButton_Trigger.Name = "ToolStripButton_Trigger"
        Me.ToolStripButton_Trigger.Text = "トリガー"
        Me.ToolStripButton_Trigger.ToolTipText = "トリガーの一覧"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Enabled = False
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "SQL実行"
        Me.ToolStripButton1.ToolTipText = "SQLを実行 (F8)"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Enabled = False
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Text = "SQL保存"
        Me.ToolStripButton2.ToolTipText = "SQLをファイルに保存"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Text = "SQL読込"
        Me.ToolStripButton3.ToolTipText = "SQLファイルを開く"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Enabled = False
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Text = "クリア"
        Me.ToolStripButton4.ToolTipText = "SQLをクリア"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Text = "×"
        Me.ToolStripButton12.ToolTipText = "閉じる"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Text = "□"
        Me.ToolStripButton13.ToolTipText = "元のサイズに戻す"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TextBox4)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(640, 40)
        Me.Panel3.TabIndex = 1
        '
        'TextBox4 (セルの値の編集)
        '
        Me.TextBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox4.Enabled = False
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox4.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextBox4, "選択中のセルの値 (Alt+Enterで改行)")
        '
        'TextBox1 (列内検索)
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(150, 19)
        Me.TextBox1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextBox1, "選択中の列を検索 (Ctrl+Shift+F)")
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(640, 3)
        Me.Splitter3.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        Me.Panel1.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.ParentControl = Me.Panel1
        Me.TabControl1.TabIndex = 0
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(640, 12)
        Me.ProgressBar1.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Enabled = False
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(640, 3)
        Me.Splitter1.TabStop = False
        '
        'Panel2 (SQL入力部)
        '
        Me.Panel2.Controls.Add(Me.TabControl2)
        Me.Panel2.Controls.Add(Me.Splitter2)
        Me.Panel2.Controls.Add(Me.ListBox1)
        Me.Panel2.Controls.Add(Me.ToolStrip2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(640, 150)
        Me.Panel2.TabIndex = 3
        Me.Panel2.Visible = False
        '
        'ToolStrip2 (SQL入力部)
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton19})
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.TabIndex = 2
        '
        'ToolStripButton19
        '
        Me.ToolStripButton19.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton19.Name = "ToolStripButton19"
        Me.ToolStripButton19.Text = "×"
        Me.ToolStripButton19.ToolTipText = "SQL入力欄を閉じる"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(TabPage1)
        Me.TabControl2.Controls.Add(TabPage2)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.TabIndex = 0
        '
        'TabPage1
        '
        TabPage1.Controls.Add(Me.TextBox2)
        TabPage1.Text = "SQL"
        '
        'TextBox2
        '
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextBox2, "F1:テーブル名の挿入  F2:フィールド一覧  F8:実行")
        '
        'TabPage2
        '
        TabPage2.Controls.Add(Me.TextBox3)
        TabPage2.Controls.Add(Me.ListBox2)
        TabPage2.Controls.Add(Me.ToolStrip3)
        TabPage2.Text = "トリガー"
        '
        'TextBox3 (トリガーの定義)
        '
        Me.TextBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox3.TabIndex = 1
        '
        'ListBox2 (トリガー一覧)
        '
        Me.ListBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox2.Size = New System.Drawing.Size(150, 100)
        Me.ListBox2.TabIndex = 0
        '
        'ToolStrip3 (トリガー)
        '
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton16, Me.ToolStripButton15})
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.TabIndex = 2
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Text = "新規作成"
        Me.ToolStripButton16.ToolTipText = "トリガーを作成"
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Text = "削除"
        Me.ToolStripButton15.ToolTipText = "選択中のトリガーを削除"
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter2.Enabled = False
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 150)
        Me.Splitter2.TabStop = False
        '
        'ListBox1 (入力履歴)
        '
        Me.ListBox1.ContextMenuStrip = Me.ContextMenuStrip4
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Items.AddRange(New Object() {"入力履歴"})
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(200, 150)
        Me.ListBox1.TabIndex = 1
        Me.ListBox1.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabel6})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.TabIndex = 4
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "フィールドコメント"
        '
        'ToolStripStatusLabel2 (コメント・選択範囲)
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Text = "列内検索："
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Text = "▼"
        Me.ToolStripStatusLabel4.ToolTipText = "下へ検索"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Text = "▲"
        Me.ToolStripStatusLabel5.ToolTipText = "上へ検索"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Image = Me.ImageList1.Images.Item(0)
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.ToolTipText = "大文字と小文字の区別を切り替え"
        '
        'ContextMenuStrip1 (セル)
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem4, Me.ToolStripSeparator7, Me.ToolStripMenuItem31, Me.ToolStripMenuItem32, Me.ToolStripMenuItem33, Me.ToolStripSeparator3, Me.Menu_FilterON, Me.Menu_NonSelectFilter, Me.ToolStripMenuItem14, Me.Menu_FilterUnDo, Me.Menu_FilterOFF, Me.Menu_FilterEdit, Me.Menu_SQLFilter, Me.ToolStripSeparator4, Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripSeparator5, Me.ContextMenu_BLOBIN, Me.ContextMenu_BLOBOUT, Me.ToolStripSeparator8, Me.ToolStripMenuItem3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Text = "切り取り"
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Text = "コピー"
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Text = "貼り付け"
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Text = "削除"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Text = "今日の日付を入力"
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Text = "現在の日時を入力"
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Text = "現在の時刻を入力"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.Menu_FilterON.Name = "Menu_FilterON"
        Me.Menu_FilterON.Tag = "5"
        Me.Menu_FilterON.Text = "選択中の値と等しい"
        Me.Menu_NonSelectFilter.Name = "Menu_NonSelectFilter"
        Me.Menu_NonSelectFilter.Tag = "6"
        Me.Menu_NonSelectFilter.Text = "選択中の値と等しくない"
        Me.ToolStripMenuItem14.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Filter1, Me.Menu_Filter2, Me.Menu_Filter3, Me.Menu_Filter4, Me.Menu_Filter5, Me.Menu_Filter6, Me.Menu_Filter7})
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Text = "その他のフィルタ"
        Me.Menu_Filter1.Name = "Menu_Filter1"
        Me.Menu_Filter1.Tag = "1"
        Me.Menu_Filter1.Text = "選択中の値で始まる"
        Me.Menu_Filter2.Name = "Menu_Filter2"
        Me.Menu_Filter2.Tag = "2"
        Me.Menu_Filter2.Text = "選択中の値で終わる"
        Me.Menu_Filter3.Name = "Menu_Filter3"
        Me.Menu_Filter3.Tag = "3"
        Me.Menu_Filter3.Text = "選択中の値を含む"
        Me.Menu_Filter4.Name = "Menu_Filter4"
        Me.Menu_Filter4.Tag = "7"
        Me.Menu_Filter4.Text = "選択中の値以下"
        Me.Menu_Filter5.Name = "Menu_Filter5"
        Me.Menu_Filter5.Tag = "8"
        Me.Menu_Filter5.Text = "選択中の値以上"
        Me.Menu_Filter6.Name = "Menu_Filter6"
        Me.Menu_Filter6.Tag = "9"
        Me.Menu_Filter6.Text = "選択中の値より小さい"
        Me.Menu_Filter7.Name = "Menu_Filter7"
        Me.Menu_Filter7.Tag = "10"
        Me.Menu_Filter7.Text = "選択中の値より大きい"
        Me.Menu_FilterUnDo.Name = "Menu_FilterUnDo"
        Me.Menu_FilterUnDo.Text = "フィルタを一つ戻す"
        Me.Menu_FilterOFF.Name = "Menu_FilterOFF"
        Me.Menu_FilterOFF.Text = "フィルタを解除"
        Me.Menu_FilterEdit.Name = "Menu_FilterEdit"
        Me.Menu_FilterEdit.Text = "フィルタの編集..."
        Me.Menu_SQLFilter.Name = "Menu_SQLFilter"
        Me.Menu_SQLFilter.Text = "SQLでフィルタ..."
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Text = "このパスを開く"
        Me.ToolStripMenuItem12.Visible = False
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Text = "このファイルをコピー"
        Me.ToolStripMenuItem13.Visible = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ContextMenu_BLOBIN.Name = "ContextMenu_BLOBIN"
        Me.ContextMenu_BLOBIN.Text = "ファイルからBLOBに読み込む..."
        Me.ContextMenu_BLOBOUT.Name = "ContextMenu_BLOBOUT"
        Me.ContextMenu_BLOBOUT.Text = "BLOBをファイルに書き出す..."
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Text = "保存"
        '
        'ContextMenuStrip2 (タブ)
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem20, Me.ToolStripMenuItem21, Me.ToolStripSeparator9, Me.ToolStripMenuItem1, Me.ToolStripMenuItem22, Me.ToolStripMenuItem24, Me.ToolStripSeparator11, Me.ToolStripMenuItem23})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Text = "このタブを閉じる"
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Text = "このタブ以外を閉じる"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "フィルタを解除"
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Text = "CSVファイルに書き出す..."
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Text = "XMLファイルに書き出す..."
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Text = "保存"
        '
        'ContextMenuStrip3 (行)
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenu_DeleteRow, Me.ToolStripMenuItem8})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenu_DeleteRow.Name = "ContextMenu_DeleteRow"
        Me.ContextMenu_DeleteRow.Text = "行を削除"
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Text = "すべてのデータを削除"
        '
        'ContextMenuStrip4 (入力履歴)
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11, Me.ToolStripMenuItem10, Me.ToolStripSeparator10, Me.ToolStripMenuItem9})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Text = "SQL入力欄に表示"
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Text = "実行"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Text = "履歴をクリア"
        '
        'ContextMenuStrip5 (列見出し)
        '
        Me.ContextMenuStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem15, Me.ToolStripMenuItem16, Me.ToolStripMenuItem17, Me.ToolStripSeparator16, Me.ToolStripMenuItem18, Me.ToolStripMenuItem19, Me.ToolStripMenuItem5, Me.ToolStripMenuItem25, Me.ToolStripSeparator12, Me.ToolStripMenuItem28, Me.ToolStripMenuItem29})
        Me.ContextMenuStrip5.Name = "ContextMenuStrip5"
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Text = "このフィールドで固定する"
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Text = "このフィールドを非表示"
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Text = "すべてのフィールドを表示"
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Text = "並べ替え"
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Text = "降順で並べ替え"
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Text = "列幅を内容に合わせる"
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Text = "列幅の設定..."
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Text = "フィールド名をコピー"
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Text = "このフィールドのフィルタを解除"
        '
        'Form_DataGridView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 440)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "Form_DataGridView"
        Me.Text = "Form_DataGridView"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
        'コードのみに書かれたハンドラ(Handles句なし)の割り当て
        AddHandler Me.TabControl1.SelectedIndexChanged, AddressOf Me.TabControl1_SelectedIndexChanged
        AddHandler Me.TabControl1.ControlAdded, AddressOf Me.TabControl1_ControlAdded
        AddHandler Me.TabControl1.MouseDown, AddressOf Me.TabControl1_MouseDown
        AddHandler Me.TabControl1.TabClosing, AddressOf Me.TabControl1_TabClosing
        AddHandler Me.TabControl1.TabEmpty, AddressOf Me.TabControl1_TabEmpty
        AddHandler Me.ToolStripTextBox1.KeyDown, AddressOf Me.ToolStripTextBox1_KeyDown
        AddHandler Me.ToolStripTextBox1.KeyPress, AddressOf Me.ToolStripTextBox1_KeyPress
        AddHandler Me.ToolBtn_ALLSave.Click, AddressOf Me.ToolBtn_ALLSave_Click
        AddHandler Me.ToolStripButton4.Click, AddressOf Me.ToolStripButton4_Click
        AddHandler Me.ToolStripButton12.Click, AddressOf Me.ToolStripButton12_Click
        AddHandler Me.ToolStripButton13.Click, AddressOf Me.ToolStripButton13_Click
        AddHandler Me.ContextMenuStrip5.Opening, AddressOf Me.ContextMenuStrip5_Opening
        AddHandler Me.ToolStripMenuItem15.Click, AddressOf Me.ToolStripMenuItem15_Click
        AddHandler Me.ToolStripMenuItem16.Click, AddressOf Me.ToolStripMenuItem16_Click
        AddHandler Me.ToolStripMenuItem18.Click, AddressOf Me.ToolStripMenuItem18_Click
        AddHandler Me.ToolStripMenuItem19.Click, AddressOf Me.ToolStripMenuItem19_Click
        AddHandler Me.ListBox2.SelectedIndexChanged, AddressOf Me.ListBox2_SelectedIndexChanged
        AddHandler Me.ToolStripButton5.Click, AddressOf Me.ToolStripButton5_Click
        AddHandler Me.ToolStripButton6.Click, AddressOf Me.ToolStripButton6_Click
        AddHandler Me.ToolStripButton7.Click, AddressOf Me.ToolStripButton7_Click
        AddHandler Me.ToolStripButton8.Click, AddressOf Me.ToolStripButton8_Click
        AddHandler Me.ToolStripButton9.Click, AddressOf Me.ToolStripButton9_Click
        AddHandler Me.ToolStripButton10.Click, AddressOf Me.ToolStripButton10_Click
        AddHandler Me.ToolStripButton11.Click, AddressOf Me.ToolStripButton11_Click
        AddHandler Me.ToolStripButton19.Click, AddressOf Me.ToolStripButton19_Click
        AddHandler Me.ToolStripButton_Trigger.Click, AddressOf Me.ToolStripButton_Trigger_Click_1
        AddHandler Me.ToolStripButton16.Click, AddressOf Me.ToolStripButton16_Click
        AddHandler Me.ToolStripButton15.Click, AddressOf Me.ToolStripButton15_Click
        AddHandler Me.ToolStripMenuItem17.Click, AddressOf Me.ToolStripMenuItem17_Click
        AddHandler Me.ToolStripMenuItem25.Click, AddressOf Me.ToolStripMenuItem25_Click
        AddHandler Me.ToolStripMenuItem28.Click, AddressOf Me.ToolStripMenuItem28_Click
        AddHandler Me.ToolStripMenuItem29.Click, AddressOf Me.ToolStripMenuItem29_Click
        AddHandler Me.ToolStripMenuItem20.Click, AddressOf Me.ToolStripMenuItem20_Click
        AddHandler Me.ToolStripMenuItem21.Click, AddressOf Me.ToolStripMenuItem21_Click
        AddHandler Me.ToolStripMenuItem22.Click, AddressOf Me.ToolStripMenuItem22_Click
        AddHandler Me.ToolStripMenuItem23.Click, AddressOf Me.ToolStripMenuItem23_Click
        AddHandler Me.ToolStripMenuItem31.Click, AddressOf Me.ToolStripMenuItem31_Click
        AddHandler Me.ToolStripMenuItem32.Click, AddressOf Me.ToolStripMenuItem32_Click
        AddHandler Me.ToolStripMenuItem33.Click, AddressOf Me.ToolStripMenuItem33_Click

    End Sub

    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Menu_FilterON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_FilterOFF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_FilterUnDo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_NonSelectFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenu_DeleteRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_BLOBIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_BLOBOUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Menu_FilterEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_SQLFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Filter1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Filter2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Filter3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Filter4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Filter5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Filter6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Filter7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Trigger As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
End Class
