' A tab page for one open SQLite file that owns its table list, its view list and the grid forms
' opened from it. Close closes those forms newest first and tears the tab down only once none
' remain open. Teardown removes the file from Form_Main's open list and DB menu and runs any
' stored SQL against the system file. ReLoad rebuilds both lists from the file and refills the
' list views on Form_Main's selected tab.
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms
Public Class TabPageEX
    Inherits TabPage

    'Password
    Public Property Password As String
    'Tableリスト
    Public Property TableList As ListViewEX

    Public Property ViewList As ListView

    'SQLiteファイル名
    Public Property SQLiteFileName As String
    '選択されたDataGridViewフォーム
    Public Property SelectedForm_DataGridView As Form_DataGridView
    'オープン中のテーブルリスト
    Public Property OpenTableList As String
    'オープン中のフォームリスト
    Public Property OpenForm_DataGridViews As List(Of Form_DataGridView)
    'ＤＢメニュー内のToolItem
    Public Property ToolStripItem As ToolStripMenuItem
    Public Property SQL As String
    Sub Close()
        'サブスキームオープン中
        For index = OpenForm_DataGridViews.Count - 1 To 0 Step -1
            OpenForm_DataGridViews(index).Close()
        Next
        'サブスキーム閉じた後
        If OpenForm_DataGridViews.Count = 0 Then
            Me.TableList.Dispose()
            Me.ViewList.Dispose()
            Form_Main.OpenDBList.Remove(Me.SQLiteFileName)
            Form_Main.Menu_DB.DropDownItems.Remove(Me.ToolStripItem)
            Dim SQLOpe As New SQLiteOperation("", Module_Common.Foreign)
            If Me.SQL <> "" Then
                SQLOpe.RunQuery(Module_Common.SystemFile, Me.SQL, True)
            End If
            Me.Dispose()
        End If
    End Sub
    Sub ReLoad()
        If File.Exists(Me.SQLiteFileName) Then
            'Tablesリスト変更
            Me.TableList.Dispose()
            Me.ViewList.Dispose()
            Dim _Lv As New ListViewEX(Me, Me.SQLiteFileName, 0)
            Me.Controls.Add(_Lv)
            Me.TableList = _Lv
            _Lv.Visible = Form_Tables.RadioButton_Table.Checked
            'テーブルなし
            If _Lv.TableList Is Nothing Then
                _Lv.Dispose()
                Me.Dispose()
                Exit Sub
            End If
            Dim LvView As New ListViewEX(Me, Me.SQLiteFileName, 1)
            LvView.Visible = Form_Tables.RadioButton_View.Checked
            Me.Controls.Add(LvView)
            Me.ViewList = LvView
            ' Row(0) holds a file name and Row(1) its view setting; only the first row for this
            ' file is used.
            For Each Row As DataRow In Form_Main.FilesSetting.Rows
                If Row(0) = Me.SQLiteFileName Then
                    Dim _View As String = Row(1)
                    'Changeのとき
                    If CLng(_View) = 1 Then
                        _Lv.View = View.Details
                        LvView.View = View.Details

                        _Lv.Columns(0).Width = Me.Width - 33
                        LvView.Columns(0).Width = Me.Width - 33
                    End If
                    Exit For
                End If
            Next
            'TableTab表示
            Form_Tables.SelectedListView = _Lv
            ' Each list view on the selected tab is told apart by its header, "Tables" versus
            ' anything else. It is refilled from the matching new list using image 0 or 1, and a
            ' visible one becomes Form_Tables.SelectedListView.
            For Each _CTRL As Control In Form_Main.TabControl1.SelectedTab.Controls
                Dim LV As ListView = TryCast(_CTRL, ListView)
                If LV Is Nothing Then Continue For
                LV.SmallImageList = Form_Main.ImageList1
                LV.Items.Clear()

                If LV.Columns(0).Text = "Tables" Then
                    For Each item As ListViewItem In _Lv.Items
                        LV.Items.Add(item.Text, 0)
                    Next
                    If LV.Visible Then Form_Tables.SelectedListView = Me.TableList
                Else
                    For Each item As ListViewItem In LvView.Items
                        LV.Items.Add(item.Text, 1)
                    Next
                    If LV.Visible Then Form_Tables.SelectedListView = Me.ViewList
                End If
            Next
        Else
            MsgBox(Me.SQLiteFileName & "が見つかりません。", MsgBoxStyle.Critical)
        End If

    End Sub
End Class
