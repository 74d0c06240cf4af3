' Event handlers on the main form for the favorites menu, trigger creation, interface language
' choice and one forwarded grid command. Favorites are stored as name and location rows in the
' [Favorites] table of SystemFile, and the favorites drop-down is kept in step by
' MakeFavoritesMenu or RemakeFavoritesMenu only after the database write. Each handler that opens
' a dialog acts only when the dialog is not cancelled, and the favorites handlers first close
' Form_Start if it is showing.
Imports System.IO
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Public Enum ViewType
        Table = 0
        View = 1
    End Enum

    ''' <summary>
    ''' Registers SelectedDB as a favorite unless a favorites menu item already carries its path in
    ''' Tag. The dialog is prefilled with the file name without extension as the name (for
    ''' C:\db\sales.sqlite, "sales") and the full path as the location, and either can be edited
    ''' before saving.
    ''' </summary>
    Private Sub ToolStripMenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click, ToolStripMenuItem25.Click
        If Form_Start.IsShown = True Then
            Form_Start.Close()
        End If

        Dim HasHitWhenYouCheck As Boolean = False
        ' Scans the existing items backwards and stops at the first Tag equal to the path, so one
        ' match is enough to block a duplicate.
        For cnt = Me.ToolStripMenuItem22.DropDownItems.Count - 1 To 0 Step -1
            If Me.ToolStripMenuItem22.DropDownItems(cnt).Tag <> Nothing Then
                If Me.ToolStripMenuItem22.DropDownItems(cnt).Tag = SelectedDB Then
                    HasHitWhenYouCheck = True
                    Exit For
                End If
            End If
        Next
        If HasHitWhenYouCheck = False Then
            Using fav_main As New Dialog_AddFavorites
                fav_main.TextBox1.Text = Path.GetFileNameWithoutExtension(SelectedDB)
                fav_main.TextBox2.Text = SelectedDB
                If fav_main.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                    Dim Name As String = fav_main.TextBox1.Text
                    Dim Location As String = fav_main.TextBox2.Text

                    Dim Sql As New SQLiteOperation("", Foreign)
                    ' Single quotes are doubled so a name such as it's is stored as the literal
                    ' it''s in the SQL text.
                    Dim Result As String = Sql.RunQuery(SystemFile, "INSERT INTO [Favorites] VALUES('" & Replace(Name, "'", "''") & "','" & Replace(Location, "'", "''") & "');", False)

                    ' RunQuery reports success as the string "True"; the menu item is added only
                    ' then, so the menu never shows an entry the table lacks.
                    If Result = "True" Then
                        MakeFavoritesMenu(Name, Location)
                    End If
                End If
            End Using
        Else
            MsgBox(SelectedDB + "はすでに登録されています。", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ToolStripMenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem23.Click
        If Form_Start.IsShown = True Then
            Form_Start.Close()
        End If

        Using fav As New Dialog_Favorites()
            If fav.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' The whole table is replaced: one DELETE followed by an INSERT per row of the
                ' dialog's FavTable, all sent as one statement string, after which the menu is
                ' rebuilt from scratch.
                Dim DeleteSQL As String = "DELETE FROM [Favorites];"
                For Each Row As DataRow In fav.FavTable.Rows
                    DeleteSQL &= "INSERT INTO [Favorites] VALUES('" & Replace(Row("名前").ToString(), "'", "''") & "','" & Replace(Row("場所").ToString(), "'", "''") & "');"
                Next
                Dim Sql As New SQLiteOperation("", Foreign)
                Sql.RunQuery(SystemFile, DeleteSQL, True)
                RemakeFavoritesMenu()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Clicking the button part of the split button opens its drop-down rather than running a
    ''' separate action.
    ''' </summary>
    Private Sub ToolStripButton5_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Star.ButtonClick
        btn_Star.ShowDropDown()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' The trigger dialog and the query both use the file name and password of the currently
        ' selected list view, so the trigger is created in that database.
        Using MakeTrigger As New Dialog_MakeTrigger(Form_Tables.SelectedListView.FileName, Form_Tables.SelectedListView.Password, "")
            If MakeTrigger.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                Dim Sql As String = MakeTrigger.sql
                Dim Sql_Obj As New SQLiteOperation(Form_Tables.SelectedListView.Password, Foreign)
                Dim Result As String = Sql_Obj.RunQuery(Form_Tables.SelectedListView.FileName, Sql, False)
                If Result = "True" Then
                    MsgBox("トリガーを作成しました。", MsgBoxStyle.Information)
                End If
            End If
        End Using
    End Sub

    Private Sub ToolStripMenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem28.Click
        ' The notice about the language change is shown only when switching away from Japanese.
        If Language.Contains("日本") Then
            MsgBox(LanguageClass.LngChangeMsg, MsgBoxStyle.Information)
        End If
        Language = "English"
    End Sub

    Private Sub ToolStripMenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem27.Click
        If Not Language.Contains("日本語") Then
            MsgBox(LanguageClass.LngChangeMsg, MsgBoxStyle.Information)
        End If
        Language = "日本語"
    End Sub

    Private Sub ToolStripMenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem30.Click
        Using sfd As New SaveFileDialog()
            sfd.Filter = "XMLファイル(*.xml)|*.xml"
            ' The suggested file name is the current language name plus .xml, for example
            ' English.xml.
            sfd.FileName = Language + ".xml"
            If sfd.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                SaveLanguage(sfd.FileName)
            End If
        End Using
    End Sub

    Private Sub ToolStripMenuItem26_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem26.DropDownOpening
        ' Only ToolStripMenuItem27's check state decides which item is disabled, so the currently
        ' selected language cannot be chosen again.
        If ToolStripMenuItem27.Checked Then
            ToolStripMenuItem28.Enabled = True
            ToolStripMenuItem27.Enabled = False
        Else
            ToolStripMenuItem28.Enabled = False
            ToolStripMenuItem27.Enabled = True
        End If
    End Sub

    Private Sub ToolStripMenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem31.Click
        Me.SelectedForm_DataGridView.ToolStripMenuItem24.PerformClick()
    End Sub
End Class
