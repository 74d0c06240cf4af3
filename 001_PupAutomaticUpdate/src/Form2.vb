' Builds an update manifest. Files dropped onto the grid are listed by their path relative to the
' application folder, with their MD5 hash and the version number shown in the text box. The list
' can be saved to XML or loaded from it. Load creates the three-column table that the drop, delete
' and save handlers all reach through the grid's data source. Loading an XML file replaces that
' table, so later drops are compared against the loaded entries.
Imports System.IO
Public Class Form2

    ''' <summary>
    ''' Closing this form also closes Form1.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form1.Close()
    End Sub
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These column names are the keys the drop, delete and save handlers use, and they become
        ' the element names in the saved XML.
        Dim columns() As String = {"Version", "FileName", "md5"}
        Dim dt1 As New DataTable("FileList")
        For Each column As String In columns
            Dim def As New DataColumn(column)
            dt1.Columns.Add(def)
        Next
        DataGridView1.DataSource = dt1

        ' The version box is filled from the executable's file version only when that file exists.
        ' Each row added by a drop takes whatever the box holds at that moment, so editing the box
        ' changes the version stamped on later rows.
        If File.Exists(Application.StartupPath & "\" & "WelriTec.exe") Then
            TextBox1.Text = PupAutomaticUpdate.GetVersion(Application.StartupPath & "\" & "WelriTec.exe")
        End If
    End Sub

    Private Sub DataGridView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop, DataGridView1.DragDrop
        ' Each dropped path may be a file or a folder; a folder is expanded to every file beneath
        ' it at any depth.
        Dim sFiles() As String = e.Data.GetData(DataFormats.FileDrop, False)
        Dim dt As DataTable = DataGridView1.DataSource
        For Each sFile As String In sFiles
            If Directory.Exists(sFile) Then
                For Each FileName As String In Directory.GetFiles(sFile, "*.*", SearchOption.AllDirectories)
                    ' The name is made relative by cutting the application folder out of the path
                    ' and dropping the leading separator; for example, C:\App\bin\a.dll with
                    ' startup folder C:\App becomes bin\a.dll.
                    Dim strFName As String = Replace(FileName, Application.StartupPath, "").Substring(1)
                    Dim strMD5 As String = GetMD5(FileName)
                    ' Single quotes are doubled so that a name containing one is still a valid
                    ' filter literal.
                    Dim drs As DataRow() = dt.Select("FileName = '" + strFName.Replace("'", "''") + "'")
                    If drs.Length > 0 Then
                        ' A listed file whose hash was cleared or differs is replaced by a fresh
                        ' row with the current version, while one whose hash still matches keeps
                        ' its old row and version.
                        If drs(0)("md5") Is System.DBNull.Value OrElse drs(0)("md5") <> strMD5 Then
                            dt.Rows.Remove(drs(0))
                            Dim sdt As DataRow = dt.NewRow
                            sdt("Version") = TextBox1.Text
                            sdt("FileName") = strFName
                            sdt("md5") = GetMD5(FileName)
                            dt.Rows.Add(sdt)
                            Continue For
                        End If
                    End If
                    If drs.Length = 0 Then
                        Dim sdt As DataRow = dt.NewRow
                        sdt("Version") = TextBox1.Text
                        sdt("FileName") = strFName
                        sdt("md5") = GetMD5(FileName)
                        dt.Rows.Add(sdt)
                    End If
                Next
            Else
                ' A single dropped file goes through the same relative-name, lookup and
                ' replace-or-add steps as files found inside a folder.
                Dim f As String = Replace(sFile, Application.StartupPath, "").Substring(1)
                Dim md As String = GetMD5(sFile)
                Dim dr As DataRow() = dt.Select("FileName = '" + f.Replace("'", "''") + "'")
                If dr.Length > 0 Then
                    If dr(0)("md5") Is System.DBNull.Value OrElse dr(0)("md5") <> md Then
                        dt.Rows.Remove(dr(0))
                        Dim sdt As DataRow = dt.NewRow
                        sdt("Version") = TextBox1.Text
                        sdt("FileName") = f
                        sdt("md5") = GetMD5(sFile)
                        dt.Rows.Add(sdt)
                        Continue For
                    End If
                End If
                If dr.Length = 0 Then
                    Dim sdt As DataRow = dt.NewRow
                    sdt("Version") = TextBox1.Text
                    sdt("FileName") = f
                    sdt("md5") = GetMD5(sFile)
                    dt.Rows.Add(sdt)
                End If
            End If
        Next
    End Sub

    Private Sub DataGridView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter, DataGridView1.DragEnter
        ' Only file drops are accepted, which is what lets DragDrop read the FileDrop data as a
        ' string array.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dlg As New SaveFileDialog()

        dlg.Filter = "XMLファイル(*.xml)|*.xml"
        If File.Exists(Application.StartupPath & "\" & "WelriTec.exe") Then
            Dim ver As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.StartupPath & "\" & "WelriTec.exe")
            Dim newVer As String = Replace(ver.FileVersion, ".", "")
        End If
        dlg.FileName = "welritecautomaticupdate.xml"
        If dlg.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            Dim ds As New DataSet("VersionUp")
            ' A copy is added because a DataTable can belong to only one DataSet, and the bound
            ' table may already belong to the one created when an XML file was loaded.
            ds.Tables.Add(DataGridView1.DataSource.copy)
            ds.WriteXml(dlg.FileName)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Opens the application folder in the shell; this is the folder that every relative name
        ' is measured from.
        Process.Start(Application.StartupPath)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Using dlg As New OpenFileDialog()
            dlg.Filter = "XMLファイル(*.xml)|*.xml"

            If dlg.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                Dim ds As New DataSet()
                ds.ReadXml(dlg.FileName)
                ' Only the first table in the file is used, matching the single table that saving
                ' writes.
                DataGridView1.DataSource = ds.Tables(0)
            End If
        End Using
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim deleteList As New List(Of DataRow)
            For Each cell As DataGridViewCell In DataGridView1.SelectedCells
                ' The Delete key acts only when every selected cell is in the md5 column; a single
                ' selected cell in another column leaves all rows unchanged.
                If cell.ColumnIndex <> 2 Then Exit Sub
                ' Rows whose hash is already empty are skipped. Rows are gathered first and
                ' changed only after the loop over the selection.
                If Not cell.Value Is DBNull.Value Then
                    deleteList.Add(CType(cell.OwningRow.DataBoundItem, DataRowView).Row)
                End If
            Next
            Dim dt As DataTable = DataGridView1.DataSource
            For Each dr As DataRow In deleteList
                ' Clearing the hash keeps the row, but a later drop of that file then takes the
                ' null-or-different branch and records it again with the current version.
                dr("md5") = Nothing
            Next
        End If
    End Sub
End Class
