' Finds rows of a SQLite table or view whose values repeat across a chosen set of columns, and
' either opens them in a grid window or shows the query text. On load it takes the file name and
' password from the tab selected in Form_Tables and lists that file's tables, then its views, in
' ComboBox1; picking one refills the column lists. The checked columns in CheckedListBox1 form the
' duplicate key, while ListBox2 holds the sort columns, fed from checked columns or from ListBox1
' and reordered with Button7 and Button8. MakeSQL turns both into a WHERE condition, which Button3
' runs in a new Form_DataGridView and Button4 shows in Form_SQLViewer.
Imports System.Data.SQLite
Imports System.Runtime.InteropServices

Public Class Form_CheckW
    Dim SQLiteOP As SQLiteOperation 'SQLite操作セット

    ''' <summary>
    ''' Path of the SQLite file, kept for the column lookups each time ComboBox1 changes.
    ''' </summary>
    Dim FileName As String
   
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Connection details are read once from the tab selected when this form opens, so later
        ' selection changes in Form_Tables do not affect it.
        Dim Password As String = Form_Tables.SelectedListView.TabEX.Password
        FileName = Form_Tables.SelectedListView.TabEX.SQLiteFileName

        ComboBox1.Items.Clear()
       
        CheckedListBox1.Items.Clear()

        SQLiteOP = New SQLiteOperation(Password, Foreign)
        Dim Table As String
        Dim StrView As String
        For Each Table In SQLiteOP.GetTables(FileName, False, "")
            ComboBox1.Items.Add(Table)
        Next
        ' Views are added after tables, so index 0 is the first table whenever the file has one.
        For Each StrView In SQLiteOP.GetViews(FileName, "")
            ComboBox1.Items.Add((StrView))
        Next
        If ComboBox1.Items.Count > 0 Then
            ' Setting the index raises ComboBox1_SelectedIndexChanged, which fills the column
            ' lists; with no tables or views the lists stay empty.
            ComboBox1.SelectedIndex = 0
        End If
        Form_Main.AddOwnedForm(Me)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' All three lists are cleared so sort columns from a previous table cannot reach the new
        ' query.
        CheckedListBox1.Items.Clear()
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        Dim Fields As List(Of String) = SQLiteOP.GetFieldNames(FileName, ComboBox1.Text)
        Dim Field As String
        For Each Field In Fields
            CheckedListBox1.Items.Add(Field)
            ListBox1.Items.Add(Field)
        Next
        Button3.Enabled = False
        Button4.Enabled = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim I As Integer
        For I = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(I, True)
        Next I
        ' SetItemChecked does not raise SelectedIndexChanged, so the handler is called directly to
        ' update the buttons and copy the checked columns into ListBox2.
        CheckedListBox1_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim I As Integer
        For I = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(I, False)
        Next I
        ' With nothing checked the handler disables Button3 and Button4; ListBox2 keeps its
        ' entries.
        CheckedListBox1_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        If CheckedListBox1.CheckedItems.Count > 0 Then
            Button3.Enabled = True
            Button4.Enabled = True
        Else
            Button3.Enabled = False
            Button4.Enabled = False
        End If
        Dim I As Integer
        Dim J As Integer
        ' Each checked column is appended to ListBox2 once, found by a linear search; unchecked
        ' columns are not removed here, so ListBox2 only grows until Button6 or a table change.
        For I = 0 To CheckedListBox1.CheckedIndices.Count - 1
            Dim Exist As Boolean = False
            If ListBox2.Items.Count > 0 Then
                For J = 0 To ListBox2.Items.Count - 1
                    If ListBox2.Items(J) = CheckedListBox1.Items(CheckedListBox1.CheckedIndices.Item(I)) Then
                        Exist = True
                        Exit For
                    End If
                Next J
                If Exist = False Then
                    ListBox2.Items.Add(CheckedListBox1.Items(CheckedListBox1.CheckedIndices.Item(I)))
                End If
            Else
                ListBox2.Items.Add(CheckedListBox1.Items(CheckedListBox1.CheckedIndices.Item(I)))
            End If
        Next I
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SQL = MakeSQL()
        Dim dgv As Form_DataGridView
        Dim Tab As ListViewEX = Form_Tables.SelectedListView
       
        Dim Sub_dgv As Form_DataGridView
        Dim Table As String
        ' A grid of this tab that already lists the table blocks a second one, and the localized
        ' message is shown instead.
        For Each Sub_dgv In Tab.TabEX.OpenForm_DataGridViews
            For Each Table In Sub_dgv.OpenTables
                If Table = ComboBox1.Text Then
                    MsgBox(ChangeMessage(LanguageClass.Openning, ComboBox1.Text), MsgBoxStyle.Critical)
                    Form_Tables.Enabled = True
                    Exit Sub
                End If
            Next Table
        Next

        dgv = New Form_DataGridView(Tab.TabEX, Tab.TabEX.SQLiteFileName)
        ' The new grid joins the list that the check above scans.
        Tab.TabEX.OpenForm_DataGridViews.Add(dgv)
        dgv.Show()

        ' The WHERE text from MakeSQL goes to ADD, and below the same text is shown in TextBox2 as
        ' a full SELECT.
        dgv.ADD(Tab.IsView, ComboBox1.Text, 0, MakeSQL())
        If dgv IsNot Nothing Then
            dgv.Panel2.Visible = True
            dgv.Splitter1.Enabled = True

            dgv.ListBox1.Visible = True
            dgv.Splitter2.Enabled = True
            dgv.TextBox2.Focus()
            dgv.TextBox2.Text = "SELECT * FROM [" & ComboBox1.Text & "] WHERE " & MakeSQL()

            ' Flattens the query to one line for the history list: line breaks become a [] marker,
            ' and a marker beside a space merges into it, so "tmp " + CRLF + "GROUP" becomes "tmp
            ' []GROUP" and then "tmp GROUP".
            dgv.ListBox1.Items.Add(Replace(Replace(Replace(Replace(dgv.TextBox2.Text, vbCrLf, "[]"), "[] ", " "), " []", " "), "[]", " "))

            If CheckBox1.Checked = True Then
                Dim I As Integer
                Dim Index As Integer
                Dim index_N As String
                For I = 0 To dgv.SelectedDGV.Rows.Count - 2
                    Index = CheckedListBox1.CheckedIndices(0)
                    index_N = CheckedListBox1.Items(Index)

                    If dgv.SelectedDGV.Rows(I).Cells(index_N).Value = dgv.SelectedDGV.Rows(I + 1).Cells(index_N).Value Then
                        dgv.SelectedDGV.Rows(I).Selected = True
                    End If
                Next I
            End If


        End If


        Me.Close()
    End Sub
    Dim SQL As String

    ''' <summary>
    ''' Builds the WHERE condition: the first checked column must occur in a subquery that groups
    ''' the table by every checked column and keeps groups of more than one row. For Name and Age
    ''' checked on table T, with Name in ListBox2, it returns [Name] IN (SELECT [Name] FROM [T] AS
    ''' tmp GROUP BY [Name],[Age] HAVING COUNT(*) &gt; 1 AND ([Age] = [T].[Age] OR [Age] IS
    ''' [T].[Age])) ORDER BY [Name]; with line breaks between clauses.
    ''' </summary>
    Private Function MakeSQL() As String
        Dim Fields_Mine As New List(Of String)
        Dim I As Integer
        For I = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(I) = True Then
                Fields_Mine.Add(CheckedListBox1.Items(I).ToString)
            End If
        Next I
        ' At least one column must be checked, or Item(0) throws.
        Dim Group_By As String = "[" & Fields_Mine.Item(0) & "]"
        Dim orSQL As String = ""
        Dim J As Integer
        For J = 1 To Fields_Mine.Count - 1
            Group_By = Group_By & ",[" & Fields_Mine.Item(J) & "]"
            ' Unqualified names resolve to the aliased inner table and [table].[column] to the
            ' outer row; the IS test lets NULL match NULL, which = alone does not.
            orSQL = orSQL & vbCrLf & "AND ([" & Fields_Mine.Item(J) & "] = [" & ComboBox1.Text &"].["& Fields_Mine.Item(J) & "] OR [" & Fields_Mine.Item(J) & "] IS [" & ComboBox1.Text &"].["& Fields_Mine.Item(J) & "])"
        Next J

        Dim order_by As String = ""
        For J = 0 To ListBox2.Items.Count - 1
            If order_by = "" Then
                order_by = "[" & ListBox2.Items(J) & "]"
            Else
                order_by = order_by & ",[" & ListBox2.Items(J) & "]"
            End If
        Next J

        ' With one key column there are no correlation terms, so only the closing parenthesis and
        ' ORDER BY follow.
        If Fields_Mine.Count = 1 Then
            orSQL = ") " & vbCrLf & "ORDER BY " & order_by & ";"
        Else
            orSQL = orSQL & ") " & vbCrLf & "ORDER BY " & order_by & ";"
        End If

        Return "[" & Fields_Mine.Item(0) & "] IN (SELECT [" & Fields_Mine.Item(0) & "] FROM [" & ComboBox1.Text & "] AS tmp " & vbCrLf & "GROUP BY " & Group_By & " HAVING COUNT(*) > 1" & orSQL
    End Function


   
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Shows the same query Button3 would run, without executing it.
        Dim SQLViewer As Form_SQLViewer = New Form_SQLViewer("SELECT * FROM [" & ComboBox1.Text & "] WHERE " & MakeSQL, False)
        SQLViewer.Show()
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If ListBox1.SelectedItems.Count > 0 Then
            Dim I As Integer
            Dim J As Integer
            Dim ItemText As String
            Dim Exist As Boolean
            For I = 0 To ListBox1.SelectedItems.Count - 1
                ' Copies each selected column from ListBox1 to ListBox2, skipping any already
                ' there.
                ItemText = ListBox1.Items(ListBox1.SelectedIndices.Item(I))
                Exist = False
                For J = 0 To ListBox2.Items.Count - 1
                    If ListBox2.Items(J) = ItemText Then
                        Exist = True
                        Exit For
                    End If
                Next J
                If Exist = False Then
                    ListBox2.Items.Add(ListBox1.Items(ListBox1.SelectedIndices.Item(I)))
                End If
            Next I
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If ListBox2.SelectedItems.Count > 0 Then
            Dim I As Integer
            ' Removes from the highest selected index down so each removal leaves the indices
            ' still to be removed unchanged.
            For I = ListBox2.SelectedItems.Count - 1 To 0 Step -1
                ListBox2.Items.RemoveAt(ListBox2.SelectedIndices.Item(I))
            Next I
        End If
        ' An empty sort list disables both run buttons; otherwise they are enabled only while some
        ' column is also checked.
        If ListBox2.Items.Count = 0 Then
            Button3.Enabled = False
            Button4.Enabled = False
        ElseIf ListBox2.Items.Count > 0 AndAlso CheckedListBox1.CheckedItems.Count > 0 Then
            Button3.Enabled = True
            Button4.Enabled = True
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Moves the first selected sort column one place up, earlier in ORDER BY; reselecting it
        ' lets repeated clicks keep moving it.
        If ListBox2.SelectedIndices.Count > 0 AndAlso ListBox2.SelectedIndices(0) > 0 Then
            Dim Index As Integer = ListBox2.SelectedIndices(0)
            Dim Item1 As String = ListBox2.Items.Item(Index - 1)
            ListBox2.Items.Item(Index - 1) = ListBox2.Items.Item(Index)
            ListBox2.Items.Item(Index) = Item1
            ListBox2.SelectedIndex = Index - 1
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Same as Button8 but one place down, unless the item is already last.
        If ListBox2.SelectedIndices.Count > 0 AndAlso ListBox2.SelectedIndices(0) < ListBox2.Items.Count - 1 Then
            Dim Index As Integer = ListBox2.SelectedIndices(0)
            Dim Item1 As String = ListBox2.Items.Item(Index + 1)
            ListBox2.Items.Item(Index + 1) = ListBox2.Items.Item(Index)
            ListBox2.Items.Item(Index) = Item1
            ListBox2.SelectedIndex = Index + 1
        End If
    End Sub
End Class
