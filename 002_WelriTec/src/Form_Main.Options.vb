' Handles the main window's menu commands for compacting the open database, showing SQL text,
' showing the about box, editing options and arranging MDI child windows. The options handler does
' most of the work. It copies the global settings into Form_Option, shows that form as a dialog,
' and on acceptance writes the chosen values back into the globals. It then applies some of them
' to open windows at once and saves all of them to the system table through
' SQLiteOperation.RunQuery, first rebuilding the attribute rows and then filling their values.
Imports System.Runtime.InteropServices
Imports System.Data.SQLite

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "【SQL text表示】"
    Private Sub Menu_Optimization_Click(sender As System.Object, e As System.EventArgs) Handles Menu_Optimization.Click, btn_Vacuum.Click
        ' The start form is closed first so it does not stay open next to the dialog or message
        ' that follows; the options and version handlers do the same.
        If Form_Start.IsShown = True Then Form_Start.Close()

        ' The operation object is built with the password of the currently selected table list tab
        ' and the current foreign-key setting, so Vacuum runs under the same connection settings
        ' as the open database.
        Dim SQL As New SQLiteOperation(Form_Tables.SelectedListView.TabEX.Password, Foreign)
        Dim FI As New IO.FileInfo(SelectedDB)
        ' Sizes use 1000 rather than 1024 per unit. For example, 2,500,000 bytes becomes 2500 and
        ' is shown as "2.50MB", while 800,000 bytes becomes 800 and is shown as "800.00KB".
        Dim len1 As Double = Math.Round(FI.Length / 1000, 2)
        Dim len1Str As String = ""
        If len1 > 1000 Then
            len1Str = Format(len1 / 1000, "#0.00") & "MB"
        Else
            len1Str = Format(len1, "#0.00") & "KB"
        End If

        ' The size is read again with a new FileInfo only after Vacuum reports success. When it
        ' returns False, no message is shown.
        If SQL.Vacuum(SelectedDB) = True Then
            Dim FI2 As New IO.FileInfo(SelectedDB)
            Dim len2 As Double = Math.Round(FI2.Length / 1000, 2)
            Dim len2Str As String = ""
            ' The unit for the after size is chosen from the before size, so both figures share a
            ' unit. For example, 1,200,000 bytes shrinking to 900,000 is shown as "1.20MB" and
            ' "0.90MB".
            If len1 > 1000 Then
                len2Str = Format(len2 / 1000, "#0.00") & "MB"
            Else
                len2Str = Format(len2, "#0.00") & "KB"
            End If
            MsgBox(SelectedDB & "を最適化しました。" & vbCrLf & "最適化前：" & len1Str & vbCrLf & "最適化後：" & len2Str, MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Menu_SQLView_Click(sender As System.Object, e As System.EventArgs) Handles Menu_ShowSQL.Click
        ' The viewer is given the grid that is selected in the selected data grid form.
        Dim afrm As New Form_SQLViewer(SelectedForm_DataGridView.SelectedDGV)
        afrm.Show()
    End Sub

    Private Sub Menu_Version_Click(sender As System.Object, e As System.EventArgs) Handles Menu_Version.Click
        If Form_Start.IsShown = True Then Form_Start.Close()
        AboutBox.ShowDialog()
    End Sub
#End Region

#Region "オプション"
    ''' <summary>
    ''' Fills Form_Option from the globals, shows it modally, and on any result other than Cancel
    ''' applies and saves the new settings. It then disposes the dialog, refreshes, and may start
    ''' the updater whether or not the dialog was accepted.
    ''' </summary>
    Private Sub Menu_Option_Click(sender As System.Object, e As System.EventArgs) Handles Menu_Option.Click
        If Form_Start.IsShown = True Then Form_Start.Close()

        With Form_Option
            ' Only the background colour is tested against the default Color value. When it is
            ' still default, all six colour labels keep the dialog's own colours.
            If Clr_BG <> Nothing Then
                .Label12.BackColor = Clr_BG
                .Label13.BackColor = Clr_Grd
                .Label11.BackColor = Clr_AL
                .Label14.BackColor = Clr_CH
                .Label15.BackColor = Clr_RH
                .Label16.BackColor = Clr_CC
            End If

            ' When no default font exists yet, the dialog label's font and colour become the
            ' defaults. These globals are therefore set even if the dialog is later cancelled.
            If DfltFnt IsNot Nothing Then
                .Label18.ForeColor = FntColor
                .Label18.Font = DfltFnt
                .Label18.Text = DfltFnt.Name & " " & DfltFnt.Size & "pt"
                .DataGridView1.Font = DfltFnt
                .DataGridView1.ForeColor = FntColor
            Else
                .Label18.Text = .Label18.Font.Name & " " & .Label18.Font.Size & "pt"
                DfltFnt = .Label18.Font
                FntColor = .Label18.ForeColor
            End If

            .CheckBox12.Checked = Wrap
            .CheckBox15.Checked = ShowROWID
            .ComboBox1.Text = Ver
            .ComboBox2.Text = Cmp
            ' The three known encoding strings map to indexes 0 to 2. Any other value leaves the
            ' combo box's selection unchanged.
            Select Case Enc
                Case "UTF8Encoding=False;UTF16Encoding=False;"
                    .ComboBox3.SelectedIndex = 0
                Case "UTF8Encoding=True;UTF16Encoding=False;"
                    .ComboBox3.SelectedIndex = 1
                Case "UTF8Encoding=False;UTF16Encoding=True;"
                    .ComboBox3.SelectedIndex = 2
            End Select
            .ComboBox4.Text = Syn
            .ComboBox5.Text = MyDateTimeFormat

            ' Journal mode index 1 means WAL and index 0 means not WAL. The same mapping is read
            ' back after the dialog closes.
            If wal = True Then
                .ComboBox6.SelectedIndex = 1
            Else
                .ComboBox6.SelectedIndex = 0
            End If

            .CheckBox1.Checked = SequentialSave
            .TextBox1.Text = OtherExp
            .CheckBox2.Checked = FitFlg
            .CheckBox3.Checked = VerUpFlg
            ' Only RIGHT and DOWN select a radio button. Any other value leaves the dialog's
            ' default selection.
            Select Case MovStyle
                Case MoveStyle.RIGHT
                    .RadioButton2.Checked = True
                Case MoveStyle.DOWN
                    .RadioButton3.Checked = True
            End Select

            ' A limit of 0 means no row limit and selects RadioButton1. Any other value selects
            ' RadioButton4 and shows the number.
            If Limit = 0 Then
                .RadioButton1.Checked = True
            Else
                .RadioButton4.Checked = True
                .NumericUpDown1.Value = Limit
            End If
            .CheckBox4.Checked = UsePassword
            .TextBox2.Text = MainPassword
            .CheckBox5.Checked = NoUseReFilterFlg
            .CheckBox6.Checked = UseIntelliSense
            .CheckBox7.Checked = AutoOpenFlg
            ' The checkbox is inverted against the bracket characters: "]" means names are
            ' bracketed, so the box is unchecked.
            If bla_e = "]" Then
                .CheckBox8.Checked = False
            Else
                .CheckBox8.Checked = True
            End If
            If WinMax = True Then
                .CheckBox9.Checked = True
            Else
                .CheckBox9.Checked = False
            End If
            .CheckBox11.Checked = AutoVaccum
            .CheckBox13.Checked = ShowStart
            .CheckBox14.Checked = Foreign
            If csvType = MarkType.DoubleQuotation Then
                .CheckBox10.Checked = True
            Else
                .CheckBox10.Checked = False
            End If
            .CheckBox16.Checked = MoveNext
            .CheckBox17.Checked = IsOpenTables
        End With

        ' This operation object uses an empty password. It serves the settings file and the
        ' IntelliSense database, not the user's database.
        Dim SQL As New SQLiteOperation("", Foreign)
        Dim clrDef As String = ""
        Dim updSQL As String = ""

        ' Every result other than Cancel counts as acceptance.
        If Form_Option.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            ' The chosen font and colour are taken from Label18, which holds the font shown in the
            ' dialog.
            DfltFnt = Form_Option.Label18.Font
            FntColor = Form_Option.Label18.ForeColor

            If IO.Directory.Exists(Application.StartupPath & "\system") = False Then
                MkDir(Application.StartupPath & "\system")
            End If

            ' The settings table is emptied and one row per attribute is inserted with no value.
            ' The UPDATE batch built later only changes rows that exist, so this batch must run
            ' first, and each name here must match its WHERE clause exactly; for example,
            ' NoUseReFilterFlg is stored under 'NoUseNewFilterFlg'.
            updSQL = "DELETE FROM system;"
            updSQL = updSQL & vbCrLf & "INSERT INTO system (Attribute) VALUES ('Clr_BG');" &
                                       "INSERT INTO system (Attribute) VALUES ('Clr_Grd');" &
                                       "INSERT INTO system (Attribute) VALUES ('Clr_AL');" &
                                       "INSERT INTO system (Attribute) VALUES ('Clr_CH');" &
                                       "INSERT INTO system (Attribute) VALUES ('Clr_RH');" &
                                       "INSERT INTO system (Attribute) VALUES ('Clr_CC');" &
                                       "INSERT INTO system (Attribute) VALUES ('Version');" &
                                       "INSERT INTO system (Attribute) VALUES ('Compress');" &
                                       "INSERT INTO system (Attribute) VALUES ('Encoding');" &
                                       "INSERT INTO system (Attribute) VALUES ('Synchronous');" &
                                       "INSERT INTO system (Attribute) VALUES ('DateTimeFormat');" &
                                       "INSERT INTO system (Attribute) VALUES ('FontName');" &
                                       "INSERT INTO system (Attribute) VALUES ('FontSize');" &
                                       "INSERT INTO system (Attribute) VALUES ('FontStyle');" &
                                       "INSERT INTO system (Attribute) VALUES ('FontColor');" &
                                       "INSERT INTO system (Attribute) VALUES ('SequentialSave');" &
                                       "INSERT INTO system (Attribute) VALUES ('MoveStyle');" &
                                       "INSERT INTO system (Attribute) VALUES ('Limit');" &
                                       "INSERT INTO system (Attribute) VALUES ('UsePassword');" &
                                       "INSERT INTO system (Attribute) VALUES ('MainPassword');" &
                                       "INSERT INTO system (Attribute) VALUES ('NoUseNewFilterFlg');" &
                                       "INSERT INTO system (Attribute) VALUES ('UseIntelliSense');" &
                                       "INSERT INTO system (Attribute) VALUES ('AutoOpenFlg');" &
                                       "INSERT INTO system (Attribute) VALUES ('BlacketFlg');" &
                                       "INSERT INTO system (Attribute) VALUES ('WinMax');" &
                                       "INSERT INTO system (Attribute) VALUES ('AutoVaccum');" &
                                       "INSERT INTO system (Attribute) VALUES ('wal');" &
                                       "INSERT INTO system (Attribute) VALUES ('Wrap');" &
                                       "INSERT INTO system (Attribute) VALUES ('ShowStart');" &
                                       "INSERT INTO system (Attribute) VALUES ('ForeignKey');" &
                                       "INSERT INTO system (Attribute) VALUES ('ShowROWID');" &
                                       "INSERT INTO system (Attribute) VALUES ('csvType');" &
                                       "INSERT INTO system (Attribute) VALUES ('MoveNext');" &
                                       "INSERT INTO system (Attribute) VALUES ('IsOpenTables');"
            SQL.RunQuery(SystemFile, updSQL, True)

            Clr_BG = Form_Option.Label12.BackColor
            Clr_Grd = Form_Option.Label13.BackColor
            Clr_AL = Form_Option.Label11.BackColor
            Clr_CH = Form_Option.Label14.BackColor
            Clr_RH = Form_Option.Label15.BackColor
            Clr_CC = Form_Option.Label16.BackColor
            Ver = Form_Option.ComboBox1.Text
            Cmp = Form_Option.ComboBox2.Text

            ' The combo box text is mapped back to a connection string fragment. "UTF-8" and
            ' "UTF-16" set their own flag, and any other text sets both flags to False.
            Select Case Form_Option.ComboBox3.Text
                Case "UTF-8"
                    Enc = "UTF8Encoding=True;UTF16Encoding=False;"
                Case "UTF-16"
                    Enc = "UTF8Encoding=False;UTF16Encoding=True;"
                Case Else
                    Enc = "UTF8Encoding=False;UTF16Encoding=False;"
            End Select
            Syn = Form_Option.ComboBox4.Text
            MyDateTimeFormat = Form_Option.ComboBox5.Text

            OtherExp = Form_Option.TextBox1.Text
            FitFlg = Form_Option.CheckBox2.Checked
            VerUpFlg = Form_Option.CheckBox3.Checked
            ' Choosing no limit hides the offset buttons and value. Otherwise they are shown and
            ' the value starts at the limit, so picking 500 gives Limit 500 and an offset text of
            ' "500".
            If Form_Option.RadioButton1.Checked = True Then
                Limit = 0
                ToolBtn_OffsetDown.Visible = False
                Tool_OffsetValue.Visible = False
                ToolBtn_OffsetUP.Visible = False
            Else
                Limit = Form_Option.NumericUpDown1.Value
                ToolBtn_OffsetDown.Visible = True
                Tool_OffsetValue.Visible = True
                ToolBtn_OffsetUP.Visible = True
                Tool_OffsetValue.Text = Limit
            End If

            UsePassword = Form_Option.CheckBox4.Checked
            MainPassword = Form_Option.TextBox2.Text
            NoUseReFilterFlg = Form_Option.CheckBox5.Checked
            UseIntelliSense = Form_Option.CheckBox6.Checked

            ' The IntelliSense list is loaded only when the option is on and IntelliSense.db is in
            ' the startup folder. Otherwise the form is closed, which also happens when the option
            ' is on but the file is missing.
            If UseIntelliSense = True AndAlso IO.File.Exists(Application.StartupPath & "\IntelliSense.db") = True Then
                ' The condition "1=1 ORDER BY Keyword" selects every row and returns them sorted
                ' by keyword.
                IntelliSenseDt = SQL.OpenTable(Application.StartupPath & "\IntelliSense.db", "IntelliSense", 0, False, "1=1 ORDER BY Keyword").Tables(0)
                Form_IntelliSense.DataGridView1.DataSource = IntelliSenseDt
                Form_IntelliSense.Show()
                ' The view comes from the grid's DataSource, which is the table loaded just above.
                ' Its row filter starts as "Keyword LIKE '1'", which has no wildcards and so
                ' matches only a keyword of exactly "1".
                Dim IntelliSenseDV As DataView = CType(Form_IntelliSense.DataGridView1.DataSource, DataTable).DefaultView
                IntelliSenseView = IntelliSenseDV
                IntelliSenseView.RowFilter = "Keyword LIKE '1'"
                ' The keyword column is sized to the form width minus 6 pixels, and the second
                ' column is hidden.
                Form_IntelliSense.DataGridView1.Columns(0).Width = Form_IntelliSense.Width - 6
                Form_IntelliSense.DataGridView1.Columns(1).Visible = False
            Else
                Form_IntelliSense.CloseFlg = True
                Form_IntelliSense.Close()
            End If

            AutoOpenFlg = Form_Option.CheckBox7.Checked

            ' The default font is set on Form_Tables' tab control and on each control placed
            ' directly on its tab pages. The next loop does the same for this form's tab control.
            Form_Tables.TabControl1.Font = DfltFnt
            For Each tp As TabPage In Form_Tables.TabControl1.TabPages
                For Each ctrl As Control In tp.Controls
                    ctrl.Font = DfltFnt
                Next
            Next

            TabControl1.Font = DfltFnt
            For Each tp As TabPage In TabControl1.TabPages
                For Each ctrl As Control In tp.Controls
                    ctrl.Font = DfltFnt
                Next
            Next

            ' A checked box turns bracket quoting off by setting both bracket strings to empty.
            ' Unchecked restores "[" and "]".
            If Form_Option.CheckBox8.Checked = True Then
                bla_e = ""
                bla_s = ""
            Else
                bla_e = "]"
                bla_s = "["
            End If
            If Form_Option.CheckBox9.Checked = True Then
                WinMax = True
            Else
                WinMax = False
            End If
            AutoVaccum = Form_Option.CheckBox11.Checked
            If Form_Option.ComboBox6.SelectedIndex = 1 Then
                wal = True
            Else
                wal = False
            End If
            Foreign = Form_Option.CheckBox14.Checked

            Wrap = Form_Option.CheckBox12.Checked
            Dim dgv As Form_DataGridView = Nothing
            ' Wrapping is applied at once to open grids. Only MDI children that are
            ' Form_DataGridView are visited, and only when the first control of a tab page is a
            ' DataGridViewEx.
            For Each frm As Form In Me.MdiChildren
                dgv = TryCast(frm, Form_DataGridView)
                If dgv IsNot Nothing Then
                    For Each tp As TabPage In dgv.TabControl1.TabPages
                        Dim DGVEx As DataGridViewEx = TryCast(tp.Controls(0), DataGridViewEx)
                        If DGVEx IsNot Nothing Then
                            If Wrap = True Then
                                DGVEx.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                            Else
                                DGVEx.DefaultCellStyle.WrapMode = DataGridViewTriState.False
                            End If
                        End If
                    Next
                End If
            Next

            ShowStart = Form_Option.CheckBox13.Checked
            If Form_Option.CheckBox10.Checked = True Then
                csvType = MarkType.DoubleQuotation
            Else
                csvType = MarkType.None
            End If
            ShowROWID = Form_Option.CheckBox15.Checked
            MoveNext = Form_Option.CheckBox16.Checked
            IsOpenTables = Form_Option.CheckBox17.Checked

            ' Colours are stored as "R,G,B" without alpha. For example, Color.FromArgb(255, 240,
            ' 240, 240) is stored as "240,240,240".
            clrDef = Clr_BG.R & "," & Clr_BG.G & "," & Clr_BG.B
            updSQL = "UPDATE system SET Value = '" & clrDef & "' WHERE Attribute = 'Clr_BG';"
            clrDef = Clr_Grd.R & "," & Clr_Grd.G & "," & Clr_Grd.B
            updSQL = updSQL & "UPDATE system SET Value = '" & clrDef & "' WHERE Attribute = 'Clr_Grd';"
            clrDef = Clr_AL.R & "," & Clr_AL.G & "," & Clr_AL.B
            updSQL = updSQL & "UPDATE system SET Value = '" & clrDef & "' WHERE Attribute = 'Clr_AL';"
            clrDef = Clr_CH.R & "," & Clr_CH.G & "," & Clr_CH.B
            updSQL = updSQL & "UPDATE system SET Value = '" & clrDef & "' WHERE Attribute = 'Clr_CH';"
            clrDef = Clr_RH.R & "," & Clr_RH.G & "," & Clr_RH.B
            updSQL = updSQL & "UPDATE system SET Value = '" & clrDef & "' WHERE Attribute = 'Clr_RH';"
            clrDef = Clr_CC.R & "," & Clr_CC.G & "," & Clr_CC.B
            updSQL = updSQL & "UPDATE system SET Value = '" & clrDef & "' WHERE Attribute = 'Clr_CC';"
            ' Free-text values have each single quote doubled so they stay inside the SQL string
            ' literal; for example, it's becomes it''s. Enc is not escaped because it is always
            ' one of three fixed strings set above.
            updSQL = updSQL & "UPDATE system SET Value = '" & Replace(Ver, "'", "''") & "' WHERE Attribute = 'Version';" &
                              "UPDATE system SET Value = '" & Replace(Cmp, "'", "''") & "' WHERE Attribute = 'Compress';" &
                              "UPDATE system SET Value = '" & Enc & "' WHERE Attribute = 'Encoding';" &
                              "UPDATE system SET Value = '" & Replace(Syn, "'", "''") & "' WHERE Attribute = 'Synchronous';" &
                              "UPDATE system SET Value = '" & Replace(MyDateTimeFormat, "'", "''") & "' WHERE Attribute = 'DateTimeFormat';"
            ' The font values are written inside double quotes. The style is stored as its integer
            ' flags, so Bold with Italic is stored as 3.
            clrDef = FntColor.R & "," & FntColor.G & "," & FntColor.B
            updSQL = updSQL & "UPDATE system SET Value = """ & DfltFnt.Name.ToString & """ WHERE Attribute = 'FontName';" &
                              "UPDATE system SET Value = """ & DfltFnt.Size.ToString & """ WHERE Attribute = 'FontSize';" &
                              "UPDATE system SET Value = """ & CInt(DfltFnt.Style) & """ WHERE Attribute = 'FontStyle';" &
                              "UPDATE system SET Value = """ & clrDef & """ WHERE Attribute = 'FontColor';"
            ' Booleans concatenated into the SQL become "True" or "False". The MoveStyle enum is
            ' written as its number.
            updSQL = updSQL & "UPDATE system SET Value = '" & SequentialSave & "' WHERE Attribute = 'SequentialSave';" &
                              "UPDATE system SET Value = '" & MovStyle & "' WHERE Attribute = 'MoveStyle';"
            updSQL = updSQL & "UPDATE system SET Value = '" & Limit & "' WHERE Attribute = 'Limit';"
            updSQL = updSQL & "UPDATE system SET Value = '" & UsePassword & "' WHERE Attribute = 'UsePassword';"
            updSQL = updSQL & "UPDATE system SET Value = '" & Replace(MainPassword, "'", "''") & "' WHERE Attribute = 'MainPassword';"
            updSQL = updSQL & "UPDATE system SET Value = '" & NoUseReFilterFlg & "' WHERE Attribute = 'NoUseNewFilterFlg';"
            updSQL = updSQL & "UPDATE system SET Value = '" & UseIntelliSense & "' WHERE Attribute = 'UseIntelliSense';"
            updSQL = updSQL & "UPDATE system SET Value = '" & AutoOpenFlg & "' WHERE Attribute = 'AutoOpenFlg';"
            updSQL = updSQL & "UPDATE system SET Value = '" & bla_s & "' WHERE Attribute = 'BlacketFlg';"
            updSQL = updSQL & "UPDATE system SET Value = '" & WinMax & "' WHERE Attribute = 'WinMax';"
            updSQL = updSQL & "UPDATE system SET Value = '" & AutoVaccum & "' WHERE Attribute = 'AutoVaccum';"
            updSQL = updSQL & "UPDATE system SET Value = '" & wal & "' WHERE Attribute = 'wal';"
            ' These values are read from the checkboxes rather than the globals. They are the same
            ' values that were assigned to the globals above.
            updSQL = updSQL & "UPDATE system SET Value = '" & Form_Option.CheckBox12.Checked & "' WHERE Attribute = 'Wrap';"
            updSQL = updSQL & "UPDATE system SET Value = '" & Form_Option.CheckBox13.Checked & "' WHERE Attribute = 'ShowStart';"
            updSQL = updSQL & "UPDATE system SET Value = '" & Form_Option.CheckBox14.Checked & "' WHERE Attribute = 'ForeignKey';"
            updSQL = updSQL & "UPDATE system SET Value = '" & Form_Option.CheckBox10.Checked & "' WHERE Attribute = 'csvType';"
            updSQL = updSQL & "UPDATE system SET Value = '" & Form_Option.CheckBox15.Checked & "' WHERE Attribute = 'ShowROWID';"
            updSQL = updSQL & "UPDATE system SET Value = '" & Form_Option.CheckBox16.Checked & "' WHERE Attribute = 'MoveNext';"
            updSQL = updSQL & "UPDATE system SET Value = '" & Form_Option.CheckBox17.Checked & "' WHERE Attribute = 'IsOpenTables';"
            ' Fills in the values of the rows inserted by the first batch, in the same settings
            ' file.
            SQL.RunQuery(SystemFile, updSQL, True)
        End If
        ' Disposal runs on both paths, so the next call gets a fresh Form_Option default instance.
        ' This is why every control is filled from the globals each time the dialog is opened.
        Form_Option.Dispose()

        Me.Refresh()
        ' VerUpFlg keeps its previous value after a cancel, so the updater can also start when the
        ' dialog was cancelled, as long as the executable is present.
        If VerUpFlg = True AndAlso IO.File.Exists(Application.StartupPath & "\PupAutomaticUpdate.exe") = True Then
            ' Monoは「\」入りのパスで起動したexeの.config（バインドリダイレクト）を読まないため、区切りは環境のものにする
            Process.Start(IO.Path.Combine(Application.StartupPath, "PupAutomaticUpdate.exe"))
        End If
    End Sub
#End Region

#Region "【全てのウィンドウを個々に】"
    ''' <summary>
    ''' The three window arrangement handlers differ only in the MdiLayout value they pass to
    ''' AllWinChangeState.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles Menu_Cascade.Click
        AllWinChangeState(MdiLayout.Cascade)
    End Sub
#End Region

#Region "【全てのウィンドウを水平に】"
    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles Menu_TileHorizontal.Click
        AllWinChangeState(MdiLayout.TileHorizontal)
    End Sub
#End Region

#Region "【全てのウィンドウを垂直に】"
    Private Sub ToolStripMenuItem3_Click_1(sender As System.Object, e As System.EventArgs) Handles Menu_TileVertical.Click
        AllWinChangeState(MdiLayout.TileVertical)
    End Sub
#End Region

End Class
