''' <summary>
''' Opens database tables and views in grid windows and keeps per-file view settings. GetFileSetting
''' reads, or creates, a file's row in the FilesSetting table of SystemFile and returns its
''' ViewType. The OpenTables overloads take names from an array, from the selected items of the
''' current list, or as one named table on a given TabPageEX. Each name is loaded into a
''' Form_DataGridView belonging to that list's TabEX. That window is a new one registered in
''' OpenForm_DataGridViews when none is open or a new one is forced; otherwise it is the tab's
''' SelectedForm_DataGridView. Form_Tables is re-enabled when loading ends.
''' </summary>
Module Module_Tables

    ''' <summary>
    ''' Returns the stored ViewType for FileName. It returns 0 after inserting a row for an unknown
    ''' file, and -1 when FileName is SystemFile itself or any step throws. Each successful call
    ''' also stamps LastUpDate with the current date formatted yy/MM/dd.
    ''' </summary>
    Public Function GetFileSetting(ByVal FileName As String) As Int32

        Dim ret As Int32 = -1

        If FileName <> SystemFile Then
            Dim SQLiteOP As New SQLiteOperation("", Foreign)

            Dim dt As DataTable

            Try
                ' Double quotes in the file name are doubled because the name sits inside a
                ' double-quoted SQLite string literal; the UPDATE below escapes it the same way.
                dt = SQLiteOP.OpenTable(SystemFile, "FilesSetting", 0, False, "[FileName] = """ & FileName.Replace("""", """""") & """").Tables(0)

                If dt.Rows.Count = 0 Then
                    Dim kArr As New List(Of String)
                    kArr.Add("FileName")
                    kArr.Add("ViewType")
                    kArr.Add("LastUpDate")

                    Dim VArr As New List(Of String)
                    VArr.Add(FileName)
                    ' New files start with ViewType 0, which is also what the function returns for
                    ' them.
                    VArr.Add("0")
                    VArr.Add(Format(Now, "yy/MM/dd"))

                    SQLiteOP.RunQuery(SystemFile, SQLiteOP.InsertStr("FilesSetting", kArr, VArr), True)

                    ret = 0

                Else
                    Dim sSql As String = "UPDATE FilesSetting SET LastUpDate = """ & Format(Now, "yy/MM/dd") & """ WHERE FileName = """ & FileName.Replace("""", """""") & """"
                    SQLiteOP.RunQuery(SystemFile, sSql, True)

                    ' ViewType comes from the row read before the update, so it reflects the
                    ' stored setting.
                    ret = CLng(dt.Rows(0).Item("ViewType"))
                End If

            Catch ex As Exception
                ret = -1

            End Try

        End If

        Return ret

    End Function

    ''' <summary>
    ''' Opens each given name, passing FilterStrng to every ADD; Nothing or an empty array does
    ''' nothing.
    ''' </summary>
    Public Sub OpenTables(ByVal tablenames() As String, ByVal FilterStrng As String)

        Dim SelectedListView As ListViewEX = Form_Tables.SelectedListView
        Dim Form_DataGridView As Form_DataGridView

        If Not tablenames Is Nothing Then

            If tablenames.Length > 0 Then

                ' A new grid window is created only when this tab has none. Otherwise the tables
                ' become new pages of the tab's selected window, which is brought to the front.
                If SelectedListView.TabEX.OpenForm_DataGridViews.Count = 0 Then

                    Form_Tables.Enabled = False

                    For Each DataGridView As Form_DataGridView In SelectedListView.TabEX.OpenForm_DataGridViews
                        For Each tps As TabPage In DataGridView.TabControl1.TabPages
                            For Each tn As String In tablenames
                                If tps.Text = tn Then
                                    DataGridView.TabControl1.SelectedTab = tps

                                    Form_Tables.Enabled = True
                                    Exit Sub
                                End If
                            Next
                        Next
                    Next

                    Form_DataGridView = New Form_DataGridView(SelectedListView.TabEX, SelectedListView.TabEX.SQLiteFileName)
                    SelectedListView.TabEX.OpenForm_DataGridViews.Add(Form_DataGridView)

                    If WinMax Then Form_DataGridView.WindowState = FormWindowState.Maximized
                    Form_DataGridView.Show()

                Else
                    Form_DataGridView = SelectedListView.TabEX.SelectedForm_DataGridView
                    Form_Tables.Enabled = False

                    Form_DataGridView.Activate()
                End If

                For Each tablename As String In tablenames
                    ' Suspending layout for each page defers the tab control's relayout until
                    ' ResumeLayout.
                    Form_DataGridView.TabControl1.SuspendLayout()
                    ' When ADD fails and the window has no pages at all, the empty window is
                    ' closed and the remaining names are skipped. A failure in a window that
                    ' already has pages just moves on to the next name.
                    If Not Form_DataGridView.ADD(SelectedListView.IsView, tablename, Limit, FilterStrng) Then
                        If Form_DataGridView.TabControl1.TabCount = 0 Then
                            Form_DataGridView.Close()
                            Exit For
                        End If
                    End If
                    Form_DataGridView.TabControl1.ResumeLayout()
                Next

                Form_Tables.Enabled = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected list items and applies the filter parts fp to each newly added page.
    ''' Items already shown as a page in any of this tab's windows are selected instead of reopened.
    ''' </summary>
    Public Sub OpenTables(ByVal fp() As DataGridViewEx.FilterParts)
        Dim SelectedListView As ListViewEX = Form_Tables.SelectedListView

        If SelectedListView.SelectedItems.Count > 0 Then
            Dim Form_DataGridView As Form_DataGridView

            If (SelectedListView.TabEX.OpenForm_DataGridViews.Count = 0) Then

                Form_Tables.Enabled = False

                For Each DataGridView As Form_DataGridView In SelectedListView.TabEX.OpenForm_DataGridViews
                    For Each tps As TabPage In DataGridView.TabControl1.TabPages
                        For Each item As ListViewItem In SelectedListView.SelectedItems
                            If tps.Text = item.Text Then
                                DataGridView.TabControl1.SelectedTab = tps

                                Form_Tables.Enabled = True
                                Exit Sub
                            End If
                        Next
                    Next
                Next

                Form_DataGridView = New Form_DataGridView(SelectedListView.TabEX, SelectedListView.TabEX.SQLiteFileName)
                SelectedListView.TabEX.OpenForm_DataGridViews.Add(Form_DataGridView)

                If WinMax Then Form_DataGridView.WindowState = FormWindowState.Maximized
                Form_DataGridView.Show()

            Else
                Form_DataGridView = SelectedListView.TabEX.SelectedForm_DataGridView
                Form_Tables.Enabled = False

                Form_DataGridView.Activate()
            End If


            For Each item As ListViewItem In SelectedListView.SelectedItems
                Dim skeep As Boolean = False

                ' Exit For leaves only one window's page loop, so the remaining windows are still
                ' scanned and a matching page there is selected too. skeep then makes the outer
                ' loop skip ADD for this item.
                For Each DataGridView As Form_DataGridView In SelectedListView.TabEX.OpenForm_DataGridViews
                    For Each tps As TabPage In DataGridView.TabControl1.TabPages
                        If tps.Text = item.Text Then
                            DataGridView.TabControl1.SelectedTab = tps

                            Form_Tables.Enabled = True
                            skeep = True
                            Exit For
                        End If
                    Next
                Next

                If skeep Then Continue For


                If Not Form_DataGridView.ADD(SelectedListView.IsView, item.Text, Limit) Then
                    If Form_DataGridView.TabControl1.TabCount = 0 Then
                        Form_DataGridView.Close()
                        Exit For
                    End If

                Else
                    ' The filter parts are appended to the grid's FilterList, and the grid's
                    ' IndiviFilter expression becomes the RowFilter of the bound DataTable's
                    ' default view.
                    For Each f As DataGridViewEx.FilterParts In fp
                        Form_DataGridView.dgv.FilterList.Add(f)
                    Next

                    Dim dv As DataView = (CType(Form_DataGridView.dgv.DataSource, DataTable)).DefaultView

                    Try
                        dv.RowFilter = Form_DataGridView.dgv.IndiviFilter
                    Catch ex As Exception
                        ' If the expression is rejected, 1=0 matches no row, so the grid shows
                        ' nothing rather than the unfiltered table.
                        dv.RowFilter = "1=0"
                    End Try

                End If

            Next


            Form_Tables.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Opens the selected list items without a filter. Holding Shift or passing NewWin = True
    ''' forces a new grid window even when one is already open.
    ''' </summary>
    Public Sub OpenTables(Optional ByVal NewWin As Boolean = False)

        Dim SelectedListView As ListViewEX = Form_Tables.SelectedListView

        If SelectedListView.SelectedItems.Count > 0 Then
            Dim Form_DataGridView As Form_DataGridView

            If (SelectedListView.TabEX.OpenForm_DataGridViews.Count = 0) Or (Control.ModifierKeys And Keys.Shift) = Keys.Shift Or NewWin = True Then

                Form_Tables.Enabled = False

                For Each DataGridView As Form_DataGridView In SelectedListView.TabEX.OpenForm_DataGridViews
                    For Each tps As TabPage In DataGridView.TabControl1.TabPages
                        For Each item As ListViewItem In SelectedListView.SelectedItems
                            ' Captions are compared after trimming, so a page caption padded with
                            ' spaces still matches the item text.
                            If Trim(tps.Text) = item.Text Then
                                DataGridView.TabControl1.SelectedTab = tps

                                Form_Tables.Enabled = True
                                Exit Sub
                            End If
                        Next
                    Next
                Next

                Form_DataGridView = New Form_DataGridView(SelectedListView.TabEX, SelectedListView.TabEX.SQLiteFileName)
                SelectedListView.TabEX.OpenForm_DataGridViews.Add(Form_DataGridView)

                If WinMax Then Form_DataGridView.WindowState = FormWindowState.Maximized
                Form_DataGridView.Show()

            Else
                Form_DataGridView = SelectedListView.TabEX.SelectedForm_DataGridView
                Form_Tables.Enabled = False

                Form_DataGridView.Activate()
            End If


            For Each item As ListViewItem In SelectedListView.SelectedItems
                Dim skeep As Boolean = False

                For Each DataGridView As Form_DataGridView In SelectedListView.TabEX.OpenForm_DataGridViews
                    For Each tps As TabPage In DataGridView.TabControl1.TabPages
                        If Trim(tps.Text) = item.Text Then
                            DataGridView.TabControl1.SelectedTab = tps

                            Form_Tables.Enabled = True
                            skeep = True
                            Exit For
                        End If
                    Next
                Next

                If skeep Then Continue For


                ' ADD is called with Limit but without a filter string.
                If Not Form_DataGridView.ADD(SelectedListView.IsView, item.Text, Limit) Then
                    If Form_DataGridView.TabControl1.TabCount = 0 Then
                        Form_DataGridView.Close()
                        Exit For
                    End If
                End If

            Next


            Form_Tables.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Opens one named table or view of the tab te, choosing the list that contains TableName.
    ''' ViewList is searched second, so a name present in both lists is opened as a view. A name
    ''' found in neither list does nothing.
    ''' </summary>
    Public Sub OpenTables(ByVal te As TabPageEX, ByVal TableName As String)

        Dim SelectedListView As ListViewEX = Nothing
        For Each item As ListViewItem In te.TableList.Items
            If TableName = item.Text Then
                SelectedListView = te.TableList
                Exit For
            End If
        Next
        For Each item As ListViewItem In te.ViewList.Items
            If TableName = item.Text Then
                SelectedListView = te.ViewList
                Exit For
            End If
        Next

        If Not SelectedListView Is Nothing Then

            Dim Form_DataGridView As Form_DataGridView

            If SelectedListView.TabEX.OpenForm_DataGridViews.Count = 0 Then

                Form_Tables.Enabled = False

                For Each DataGridView As Form_DataGridView In SelectedListView.TabEX.OpenForm_DataGridViews
                    For Each tps As TabPage In DataGridView.TabControl1.TabPages
                        For Each item As ListViewItem In SelectedListView.SelectedItems
                            If tps.Text = item.Text Then
                                DataGridView.TabControl1.SelectedTab = tps

                                Form_Tables.Enabled = True
                                Exit Sub
                            End If
                        Next
                    Next
                Next

                Form_DataGridView = New Form_DataGridView(SelectedListView.TabEX, SelectedListView.TabEX.SQLiteFileName)

                SelectedListView.TabEX.OpenForm_DataGridViews.Add(Form_DataGridView)
                If WinMax Then Form_DataGridView.WindowState = FormWindowState.Maximized

                Form_DataGridView.Show()
            Else
                ' When a window already exists, this path does not disable Form_Tables; Form_Main
                ' is enabled and the selected window is reused.
                Form_Main.Enabled = True
                Form_DataGridView = SelectedListView.TabEX.SelectedForm_DataGridView
                Form_DataGridView.Activate()
            End If

            If Not Form_DataGridView.ADD(SelectedListView.IsView, TableName, Limit) Then
                ' A failed ADD closes the window only when it is left with no pages; with a single
                ' name there is nothing further to skip.
                If Form_DataGridView.TabControl1.TabCount = 0 Then Form_DataGridView.Close()
            End If

            Form_Tables.Enabled = True

        End If


    End Sub

End Module
