' Shared helpers behind the main window. They open SQLite files into paired tabs (Form_Tables and
' Form_Main's panel) plus a Database menu entry, convert spreadsheet, XML, MDB/ACCDB, MDF and FDB
' files into new SQLite files, export the active grid as delimited text, and drive the
' IntelliSense popup (ShowIntelliSense filters it, InsertIntelliSense writes the choice back).
' Settings live in tables of SystemFile. LoadSettings reads them into module globals and
' Form_Main.FilesSetting, which OpenDB's MakeTab later consults, and SetSettings writes them back.
' Open files are tracked in Form_Main.OpenDBList, and recent files are kept as .lnk shortcuts in
' RecentFolder.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text

Module Module_Main

    ''' <summary>
    ''' Mirrors the Win32 RECT: four edge coordinates, not a size. Sequential layout keeps the field
    ''' order the native call expects.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    ''' <summary>
    ''' Matches the native WINDOWPLACEMENT layout field for field, so the order must not change.
    ''' Point is two integers, as the native POINT is. rcNormalPosition holds the restored bounds
    ''' even while the window is maximized or minimized.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure WINDOWPLACEMENT
        Dim length As Integer
        Dim flags As Integer
        Dim showCmd As Integer
        Dim ptMinPosition As Point
        Dim ptMaxPosition As Point
        Dim rcNormalPosition As RECT
    End Structure

    ''' <summary>
    ''' Set by CheckNew: the second line of the downloaded version file when it is newer, "" when it
    ''' is not, and left unchanged when the check fails or no network is available.
    ''' </summary>
    Public NewApplicationURL As String
    ''' <summary>
    ''' Native call that fills a WINDOWPLACEMENT for a window handle. It returns nonzero on success,
    ''' and GetTrueBounds tests for 1.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Function GetWindowPlacement(ByVal hWnd_ As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
    End Function 'GetWindowPlacement

    ''' <summary>
    ''' Returns Form_Main's restored bounds so SetSettings stores a usable size even while the form
    ''' is maximized. Edges become width and height: Left 100, Top 50, Right 900, Bottom 650 gives
    ''' Rectangle(100, 50, 800, 600).
    ''' </summary>
    Private Function GetTrueBounds() As Rectangle
        Dim _IntPtr As IntPtr = Form_Main.Handle
        Dim WinPl As New WINDOWPLACEMENT
        ' The native call requires length to hold the structure's size before it reads anything,
        ' so this must precede the call.
        WinPl.length = Marshal.SizeOf(GetType(WINDOWPLACEMENT))
        Dim ret As Integer = GetWindowPlacement(_IntPtr, WinPl)

        If ret = 1 Then
            Return New Rectangle(WinPl.rcNormalPosition.Left, WinPl.rcNormalPosition.Top, _
                                        WinPl.rcNormalPosition.Right - WinPl.rcNormalPosition.Left, _
                                        WinPl.rcNormalPosition.Bottom - WinPl.rcNormalPosition.Top)
        Else
            ' Without the placement, the window's current bounds are kept, so the next start
            ' does not get a zero size.
            Return Form_Main.Bounds
        End If
    End Function

    ''' <summary>
    ''' Finds the Form_Tables tab whose SQLiteFileName equals the path exactly and returns True at
    ''' the first match; with Close it also removes that database's tabs. FavoritesMenu_Click calls
    ''' it once to test and again with Close True before reopening.
    ''' </summary>
    Public Function CheckOpened(ByVal SQLiteFile As String, Optional ByVal Close As Boolean = False) As Boolean
        Dim tpEx As TabPageEX
        Dim i As Integer
        For i = 0 To Form_Tables.TabControl1.TabPages.Count - 1
            ' Every page in Form_Tables.TabControl1 is taken to be a TabPageEX, as OpenDB adds
            ' them.
            tpEx = Form_Tables.TabControl1.TabPages.Item(i)
            If tpEx.SQLiteFileName = SQLiteFile Then
                If Close Then
                    ' Under Mono, removing the selected last page while focus is inside it fails
                    ' before the selection moves, so the tab control is made the active control
                    ' first.
                    Form_Main.ActiveControl = Form_Main.TabControl1
                    ' OpenDB adds one page to Form_Tables and one to Form_Main.TabControl1 for
                    ' each database in the same order, so index i names the same database in both
                    ' controls.
                    Form_Main.TabControl1.TabPages(i).Dispose()
                    ' The matched TabPageEX is closed after its mirror page in Form_Main is gone.
                    tpEx.Close()
                End If
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Enables the four save commands when any grid in any Form_DataGridView MDI child is Modified,
    ''' and disables them otherwise. Children are picked by their Name prefix, and the first
    ''' modified grid ends the scan.
    ''' </summary>
    Public Sub ToolBtn_ALLSaveEnable()
        For Each frm As Form In Form_Main.MdiChildren
            If frm.Name.StartsWith("Form_DataGridView") Then
                Dim frmDGV As Form_DataGridView = frm
                For Each tb As TabPage In frmDGV.TabControl1.TabPages
                    ' Each tab of a Form_DataGridView holds its DataGridViewEx as its first
                    ' control.
                    Dim DGV As DataGridViewEx = tb.Controls(0)
                    If DGV.Modified Then
                        Form_Main.Menu_ALLSave.Enabled = True
                        Form_Main.btn_Save.Enabled = True
                        Form_Main.ToolStripMenuItem19.Enabled = True
                        Form_Main.ToolStripMenuItem18.Enabled = True
                        Exit Sub

                    End If
                Next
            End If
        Next
        ' Reached only when no grid in any such window was Modified.
        Form_Main.Menu_ALLSave.Enabled = False
        Form_Main.btn_Save.Enabled = False
        Form_Main.ToolStripMenuItem19.Enabled = False
        Form_Main.ToolStripMenuItem18.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes the selected grid of the selected Form_DataGridView: a header line of visible column
    ''' titles, then one line per row. Delimiter separates fields and exp is the dialog filter. Each
    ''' field is wrapped in the mark, and embedded double quotes are doubled.
    ''' </summary>
    Public Sub OutPutCSV(ByVal Delimiter As String, ByVal exp As String)
        Dim SFD As New SaveFileDialog
        SFD.Filter = exp
        SFD.FileName = Form_Main.SelectedForm_DataGridView.Text
        If SFD.ShowDialog <> DialogResult.Cancel Then
            Dim mark As String
            ' DoubleQuotation, and any value other than None, wraps fields in a double quote. For
            ' example, the value He said "hi" is written as "He said ""hi""". With None there is
            ' no wrapping, but inner quotes are still doubled.
            Select Case csvType
                Case MarkType.DoubleQuotation
                    mark = Chr(34)
                Case MarkType.None
                    mark = ""
                Case Else
                    mark = Chr(34)
            End Select

            Dim DGV As DataGridViewEx = Form_Main.SelectedForm_DataGridView.SelectedDGV
            ' Overwrites the chosen file (append False) using code page 932.
            Dim r As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SFD.FileName, False, System.Text.Encoding.GetEncoding(932))
            ' Finally closes the writer even if a cell conversion throws. In that case the
            ' exception leaves the method and the saved message is not shown.
            Try
            Dim first As Boolean = True
            Dim lin As String = ""

            ' Every visible column is written, the last one included.
            For i As Integer = 0 To DGV.Columns.Count - 1
                If DGV.Columns(i).Visible Then
                    ' The first flag puts the delimiter only between fields. Visible columns A and
                    ' C with B hidden and "," as delimiter give "A","C".
                    If first Then
                        lin = mark & Replace(DGV.Columns(i).HeaderText, Chr(34), Chr(34) & Chr(34)) & mark
                        first = False
                    Else
                        lin &= Delimiter & mark & Replace(DGV.Columns(i).HeaderText, Chr(34), Chr(34) & Chr(34)) & mark
                    End If
                End If
            Next
            r.WriteLine(lin)
            ' Stops one short of Rows.Count, so the grid's last row (the new-row line of an
            ' editable grid) is not written.
            For j As Integer = 0 To DGV.Rows.Count - 2
                Dim l1 As StringBuilder = New StringBuilder
                first = True
                For i As Integer = 0 To DGV.Columns.Count - 1
                    If DGV.Columns(i).Visible Then
                        Dim l2 As StringBuilder = New StringBuilder
                        ' A DBNull cell becomes an empty field that is still wrapped, so "" with
                        ' the double-quote mark.
                        If DGV.Rows(j).Cells(i).Value Is DBNull.Value Then
                            l2.Append(mark & "" & mark)
                        Else
                            l2.Append(mark & Replace(DGV.Rows(j).Cells(i).Value, Chr(34), Chr(34) & Chr(34)) & mark)
                        End If
                        If first Then
                            l1.Append(l2)
                            first = False
                        Else
                            l1.Append(Delimiter & l2.ToString)
                        End If
                        l2 = Nothing
                    End If
                Next
                r.WriteLine(l1)
                l1 = Nothing
            Next
            Finally
                r.Close()
            End Try
            ' Shown only when writing finished without an exception.
            MsgBox(SFD.FileName & "に保存しました。", MsgBoxStyle.Information)
            DGV = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Chooses a converter by the lowercased extension and passes import False, so the result is
    ''' converted but not opened. It returns False for an empty name, a cancelled MDF dialog or an
    ''' unsupported extension, and True otherwise. That includes the case where the chosen converter
    ''' was cancelled or failed, since those are Subs.
    ''' </summary>
    Public Function ConversionFile(ByVal FileName As String) As Boolean
        If FileName = "" Then
            MsgBox("ファイルを指定してください。", MsgBoxStyle.Exclamation)
            Return False
        End If
        ' .mdb and .accdb both go through MdbAutoImport.
        If Path.GetExtension(FileName).ToLower = ".mdb" Or Path.GetExtension(FileName).ToLower = ".accdb" Then
            MdbAutoImport(FileName, False)
        ElseIf Path.GetExtension(FileName).ToLower.StartsWith(".xls") Then
            ExcelAutoImport(FileName, False)
        ElseIf Path.GetExtension(FileName).ToLower = ".xml" Then
            XMLAutoImport(FileName, False)
        ElseIf Path.GetExtension(FileName).ToLower = ".mdf" Then
            ' An MDF file needs server details, which Dialog_ImportMDF collects. AllTables True
            ' means every table is taken, so no table selection is needed. Its four text boxes
            ' feed GetConnectionString.
            Dim IMP As New Dialog_ImportMDF(FileName)
            IMP.Text = "一括インポート(※テーブルの選択は不要です。)"
            IMP.AllTables = True
            Dim ret As DialogResult = IMP.ShowDialog
            If ret <> DialogResult.Cancel Then
                Dim ConnectionString As String
                ConnectionString = GetConnectionString(IMP.TextBox1.Text, IMP.TextBox2.Text, IMP.TextBox3.Text, IMP.TextBox4.Text)
                MdfAutoImport(ConnectionString, FileName, False)
            Else
                ' The dialog is disposed on both the cancel and the continue path.
                IMP.Dispose()
                Return False
            End If
            IMP.Dispose()
        ElseIf Path.GetExtension(FileName).ToLower = ".fdb" Then
            FdbAutoImport(FileName, False)
        Else
            Dim exps() As String
            Dim flg As Boolean = False
            ' Built-in SQLite extensions plus the user's OtherExp list. The "*" is stripped before
            ' comparing, so "*.db" matches ".db". When OtherExp is empty the trailing empty entry
            ' matches a file with no extension.
            exps = Split("*.db;*.db3;*.sqlite;*.sqlite3;" & OtherExp, ";")
            Dim exp As String
            For Each exp In exps
                If Path.GetExtension(FileName).ToLower = Replace(exp, "*", "") Then
                    flg = True
                    Exit For
                End If
            Next
            If flg Then
                Dim SR As New SQLiteReader
            Else
                ' Any extension not handled above and not in the SQLite list ends here with False.
                MsgBox("一括インポートはAccessファイル、Excelファイル、XMLファイル、MDFファイル、FDBファイルでのみ有効です。", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Converts every worksheet of a workbook into one new SQLite file. It reads through the
    ''' "Excel.Application" COM object and SQ.ReadExcel, builds a DataSet named after the workbook,
    ''' writes it with DataSet2SQLite, and then either reports or, with import, also opens the
    ''' result. A Vacuum follows in both cases.
    ''' </summary>
    Public Sub ExcelAutoImport(ByVal FileName As String, ByVal import As Boolean)
        ' Foreign carries the ForeignKey setting loaded by LoadSettings.
        Dim SQ As New SQLiteOperation("", Foreign)
        Dim SFD As New SaveFileDialog
        SFD.Filter = SaveSQLiteExp
        ' The default target is the source path with .db, for example C:\a\Book1.xlsx becomes
        ' C:\a\Book1.db.
        SFD.FileName = IO.Path.ChangeExtension(FileName, ".db")
        If SFD.ShowDialog <> DialogResult.Cancel Then
            Dim fn As String = SFD.FileName
            ' An existing target is deleted so the conversion starts from a new file. If deletion
            ' fails, for example because the file is locked, the message (prefixed with a fixed
            ' code) ends the import.
            If File.Exists(fn) Then
                Try
                    Kill(fn)
                Catch ex As Exception
                    MsgBox("14" & ex.Message, MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try
            End If

            Dim xls, book As Object
            xls = CreateObject("Excel.Application")
            book = xls.Workbooks.Open(FileName)
            ' Each sheet's first table is copied because a DataTable can belong to only one
            ' DataSet, and Tables.Add rejects a table that already has one.
            Dim DSet As DataSet = New DataSet(IO.Path.GetFileNameWithoutExtension(FileName))
            Dim ds As DataSet
            For Each sheet In book.Worksheets
                ds = SQ.ReadExcel(FileName, sheet)
                DSet.Tables.Add(ds.Tables(0).Copy)
            Next

            ' The workbook is closed and the application quit before KillProcess and before the
            ' SQLite file is written.
            book.Close()
            xls.Quit()
            KillProcess()
            ' A False result from DataSet2SQLite ends the import without any message here.
            If Not SQ.DataSet2SQLite(DSet, SFD.FileName) Then
                Exit Sub
            End If
            ' The completion message and opening happen only when the target file exists.
            If File.Exists(fn) Then
                If Not import Then
                    MsgBox("変換が完了しました。", MsgBoxStyle.Information)
                Else
                    MsgBox("インポートが完了しました。", MsgBoxStyle.Information)
                    OpenDB(fn, "", True, "")
                End If
                ' Vacuum runs after the message and, in import mode, after OpenDB has opened the
                ' file.
                SQ.Vacuum(fn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts an XML file into a new SQLite file through a DataSet, then reports or opens it as
    ''' ExcelAutoImport does.
    ''' </summary>
    Public Sub XMLAutoImport(ByVal FileName As String, import As Boolean)
        Dim SFD As New SaveFileDialog
        SFD.Filter = SaveSQLiteExp
        SFD.FileName = IO.Path.ChangeExtension(FileName, ".db")
        If SFD.ShowDialog <> DialogResult.Cancel Then
            Dim fn As String = SFD.FileName
            If File.Exists(fn) Then
                Try
                    Kill(fn)
                Catch ex As Exception
                    MsgBox("15" & ex.Message, MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try
            End If
            Dim DSet As DataSet = New DataSet(IO.Path.GetFileNameWithoutExtension(FileName))
            ' A schema beside the data file with the same name and .xsd (data.xml and data.xsd) is
            ' read first, so column types come from it. Without one, ReadXml infers the schema
            ' from the data.
            If File.Exists(Path.ChangeExtension(FileName, ".xsd")) Then
                DSet.ReadXmlSchema(Path.ChangeExtension(FileName, ".xsd"))
            End If
            DSet.ReadXml(FileName)
            Dim SQ As New SQLiteOperation("", Foreign)
            If Not SQ.DataSet2SQLite(DSet, SFD.FileName) Then
                Exit Sub
            End If
            If File.Exists(fn) Then
                If Not import Then
                    MsgBox("変換が完了しました。", MsgBoxStyle.Information)
                Else
                    MsgBox("インポートが完了しました。", MsgBoxStyle.Information)
                    OpenDB(fn, "", True, "")
                End If
                SQ.Vacuum(fn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts an MDB or ACCDB file with MDB2SQLite over all tables (Nothing list). The True
    ''' argument is the same one AutoMDB2SQLite sets from its -u switch.
    ''' </summary>
    Public Sub MdbAutoImport(ByVal FileName As String, ByVal import As Boolean)
        Dim SQ As New SQLiteOperation("", Foreign)
        Dim SFD As New SaveFileDialog
        SFD.Filter = SaveSQLiteExp
        SFD.FileName = IO.Path.ChangeExtension(FileName, ".db")
        Dim fn As String
        If SFD.ShowDialog <> DialogResult.Cancel Then
            fn = SFD.FileName
            If File.Exists(fn) Then
                Try
                    Kill(fn)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try
            End If
            ' A False result from MDB2SQLite ends the import without a further message here.
            If Not SQ.MDB2SQLite(FileName, fn, True, Nothing) Then
                Exit Sub
            End If
            If File.Exists(fn) Then
                If Not import Then
                    MsgBox("変換が完了しました。", MsgBoxStyle.Information)
                Else
                    MsgBox("インポートが完了しました。", MsgBoxStyle.Information)
                    OpenDB(fn, "", True, "")
                End If
                SQ.Vacuum(fn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts an FDB file with FDB2SQLite. Rows it could not bring over are collected in
    ''' SQ.ErrorComments, and the user may save them as a list.
    ''' </summary>
    Public Sub FdbAutoImport(ByVal FileName As String, ByVal import As Boolean)
        Dim SQ As New SQLiteOperation("", Foreign)
        Dim SFD As New SaveFileDialog
        SFD.Filter = SaveSQLiteExp
        SFD.FileName = IO.Path.ChangeExtension(FileName, ".db")
        Dim fn As String
        If SFD.ShowDialog <> DialogResult.Cancel Then
            fn = SFD.FileName
            If File.Exists(fn) Then
                Try
                    Kill(fn)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try
            End If
            If Not SQ.FDB2SQLite(FileName, fn, True, Nothing) Then
                Exit Sub
            End If
            If File.Exists(fn) Then
                ' Only when the conversion recorded skipped data is the user asked whether to save
                ' it.
                If SQ.ErrorComments.Count > 0 Then
                    If MsgBox("インポートされなかったデータがあります。" & vbCrLf & "出力しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Dim SFD2 As New SaveFileDialog
                        SFD2.Filter = "CSVファイル(.*csv)|*.csv"
                        If SFD2.ShowDialog <> DialogResult.Cancel Then

                            ' One ErrorComments entry per line, code page 932, overwriting the
                            ' chosen file.
                            Dim s As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SFD2.FileName, False, System.Text.Encoding.GetEncoding(932))
                            For Each no As String In SQ.ErrorComments
                                s.WriteLine(no)
                            Next
                            s.Close()
                        End If
                    End If
                End If
                If Not import Then
                    MsgBox("変換が完了しました。", MsgBoxStyle.Information)
                Else
                    MsgBox("インポートが完了しました。", MsgBoxStyle.Information)
                    OpenDB(fn, "", True, "")
                End If
                SQ.Vacuum(fn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as FdbAutoImport, but the source is reached through ConnectionString. FileName
    ''' only supplies the default target name and is passed on to MDF2SQLite.
    ''' </summary>
    Public Sub MdfAutoImport(ByVal ConnectionString As String, ByVal FileName As String, ByVal import As Boolean)
        Dim SQ As New SQLiteOperation("", Foreign)
        Dim SFD As New SaveFileDialog
        SFD.Filter = SaveSQLiteExp
        SFD.FileName = IO.Path.ChangeExtension(FileName, ".db")
        Dim fn As String
        If SFD.ShowDialog <> DialogResult.Cancel Then
            fn = SFD.FileName
            If File.Exists(fn) Then
                Try
                    Kill(fn)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try
            End If
            ' A False result from MDF2SQLite ends the import here.
            If Not SQ.MDF2SQLite(ConnectionString, FileName, fn, True, Nothing) Then
                Exit Sub
            End If
            If File.Exists(fn) Then
                If SQ.ErrorComments.Count > 0 Then
                    If MsgBox("インポートされなかったデータがあります。" & vbCrLf & "出力しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Dim SFD2 As New SaveFileDialog
                        SFD2.Filter = "CSVファイル(.*csv)|*.csv"
                        If SFD2.ShowDialog <> DialogResult.Cancel Then

                            Dim s As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SFD2.FileName, False, System.Text.Encoding.GetEncoding(932))
                            For Each no As String In SQ.ErrorComments
                                s.WriteLine(no)
                            Next
                            s.Close()
                        End If
                    End If
                End If
                If Not import Then
                    MsgBox("変換が完了しました。", MsgBoxStyle.Information)
                Else
                    MsgBox("インポートが完了しました。", MsgBoxStyle.Information)
                    OpenDB(fn, "", True, "")
                End If
                SQ.Vacuum(fn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs a conversion from a switch string. Data(1) holds the switches, Data(2) the MDB path and
    ''' Data(3) the SQLite path. -t[...] converts only the listed tables, +t appends MDB tables to
    ''' an existing SQLite file, and otherwise the whole MDB is converted. -u sets uni, -c writes
    ''' error.log and -m shows a completion message.
    ''' </summary>
    Public Sub AutoMDB2SQLite(ByVal Data() As String, ByVal import As Boolean)
        Dim SQ As New SQLiteOperation("", Foreign)
        Dim TgMDBPath As String = Data(2)
        Dim TgSQLitePath As String = Data(3)
        Dim uni As Boolean = False
        Dim tables As New List(Of String)
        If InStr(Data(1), "-t[") <> 0 Then
            ' The greedy pattern keeps the text between "-t[" and the last "]". For Data(1) =
            ' "-t[Orders,Items] -u", ts is "Orders,Items", so tables holds Orders and Items and
            ' uni becomes True.
            Dim ts As String = System.Text.RegularExpressions.Regex.Replace(Data(1), ".*\-t\[(.*)\].*", "$1")
            Dim tss As String()
            tss = Split(ts, ",")
            Dim table As String
            For Each table In tss
                tables.Add(table)
            Next
            ' -u is read only in this branch and in the plain branch below; the +t branch ignores
            ' it.
            If InStr(Data(1), "-u") <> 0 Then
                uni = True
            End If
            'MDB
            SQ.MDB2SQLite(TgMDBPath, TgSQLitePath, uni, tables)
        ElseIf InStr(Data(1), "+t") <> 0 Then
            Dim ts As String = System.Text.RegularExpressions.Regex.Replace(Data(1), ".*\+t\[(.*)\].*", "$1")
            ' When "+t" has no bracket list the pattern does not match, so Replace returns Data(1)
            ' unchanged and tables stays empty.
            If ts <> Data(1) Then
                Dim tss As String()
                tss = Split(ts, ",")
                Dim table As String
                For Each table In tss
                    tables.Add(table)
                Next
            End If
            'SQLite Plus MDB
            SQ.SQLitePlusMDB(Data(3), Data(2), tables)
        Else
            If InStr(Data(1), "-u") <> 0 Then
                uni = True
            End If
            'MDB
            SQ.MDB2SQLite(TgMDBPath, TgSQLitePath, uni, tables)
        End If
        ' error.log goes into the folder of the SQLite path and is overwritten. It is written only
        ' with -c and only when ErrorComments has entries.
        If InStr(Data(1), "-c") <> 0 Then
            If SQ.ErrorComments.Count > 0 Then
                Dim s As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Path.GetDirectoryName(TgSQLitePath) & "\error.log", False, System.Text.Encoding.GetEncoding(932))
                For Each no As String In SQ.ErrorComments
                    s.WriteLine(no)
                Next
                s.Close()
            End If
        End If
        ' Without -m no message appears; the import flag only picks which of the two texts is
        ' shown.
        If InStr(Data(1), "-m") <> 0 Then
            If Not import Then
                MsgBox("変換が完了しました。", MsgBoxStyle.Information)
            Else
                MsgBox("インポートが完了しました。", MsgBoxStyle.Information)
            End If
        End If

        ' Vacuum runs whenever the target exists, with or without messages.
        If File.Exists(TgSQLitePath) Then

            SQ.Vacuum(TgSQLitePath)
        End If
    End Sub

    ''' <summary>
    ''' Maps the argument count to Form_TableMatch's parameters; indexes 0 and 1 are not read. Six
    ''' items give path, import table, compare path and compare table. Seven add ExtraParam. Eight
    ''' add TableName at index 4 and ImportSQLiteFilePath at index 7. Nine add ExtraParam at index
    ''' 8. Any other count leaves the path empty, so nothing opens.
    ''' </summary>
    Public Sub ShowMatchTable(ByVal Data() As String)
        Dim SQLiteFilePath As String
        Dim ImportSQLiteFilePath As String
        Dim ExpSQLiteFilePath As String
        Dim TableName As String
        Dim ImportTableName As String
        Dim ExpTableName As String
        Dim ExtraParam As String
        If Data.Length = 6 Then
            SQLiteFilePath = Data(2)
            ImportTableName = Data(3)
            ExpSQLiteFilePath = Data(4)
            ExpTableName = Data(5)
            TableName = ""
            ImportSQLiteFilePath = ""
            ExtraParam = ""
        ElseIf Data.Length = 7 Then
            SQLiteFilePath = Data(2)
            ImportTableName = Data(3)
            ExpSQLiteFilePath = Data(4)
            ExpTableName = Data(5)
            ExtraParam = Data(6)
            TableName = ""
            ImportSQLiteFilePath = ""
        ElseIf Data.Length = 8 Then
            SQLiteFilePath = Data(2)
            ImportTableName = Data(3)
            TableName = Data(4)
            ExpSQLiteFilePath = Data(5)
            ExpTableName = Data(6)
            ImportSQLiteFilePath = Data(7)
            ExtraParam = ""
        ElseIf Data.Length = 9 Then
            SQLiteFilePath = Data(2)
            ImportTableName = Data(3)
            TableName = Data(4)
            ExpSQLiteFilePath = Data(5)
            ExpTableName = Data(6)
            ImportSQLiteFilePath = Data(7)
            ExtraParam = Data(8)
        Else
            SQLiteFilePath = ""
            ImportTableName = ""
            TableName = ""
            ExpSQLiteFilePath = ""
            ExpTableName = ""
            ImportSQLiteFilePath = ""
            ExtraParam = ""
        End If

        If SQLiteFilePath <> "" Then
            Dim FRM As Form_TableMatch = New Form_TableMatch(SQLiteFilePath, ImportTableName, TableName, ExpSQLiteFilePath, ExpTableName, ImportSQLiteFilePath, ExtraParam, True)
            FRM.Show()
        End If
    End Sub

    ''' <summary>
    ''' Builds the TabPageEX for a file with a table list (ListViewEX mode 0) and a view list (mode
    ''' 1). Each list's visibility follows the Form_Tables radio buttons. It returns False and
    ''' disposes what it made when the table list has no TableList; otherwise it returns True
    ''' through the assignment below.
    ''' </summary>
    Private Function MakeTab(ByVal SQLiteFile As String, ByVal Pass As String, ByRef tb As TabPageEX, ByRef tlv As ListViewEX, ByRef vlv As ListViewEX) As Boolean
        MakeTab = True
        tb = New TabPageEX
        tb.Text = System.IO.Path.GetFileNameWithoutExtension(SQLiteFile)
        tb.SQLiteFileName = SQLiteFile
        tb.OpenForm_DataGridViews = New List(Of Form_DataGridView)
        ' Width comes from Form_Tables' control so the column width computed below fits the page.
        tb.Width = Form_Tables.TabControl1.Width

        tb.Password = Pass
        tlv = New ListViewEX(tb, SQLiteFile, 0)
        tb.Controls.Add(tlv)
        tb.TableList = tlv
        tlv.Visible = Form_Tables.RadioButton_Table.Checked
        ' Checked before the view list is made, so only these two objects need disposing on
        ' failure.
        If tlv.TableList Is Nothing Then
            tlv.Dispose()
            tb.Dispose()
            Return False
        End If
        vlv = New ListViewEX(tb, SQLiteFile, 1)
        vlv.Visible = Form_Tables.RadioButton_View.Checked
        tb.Controls.Add(vlv)
        tb.ViewList = vlv
        ' The first FilesSetting row for this path decides the layout. A value of 1 in its second
        ' column switches both lists to Details with a single column 33 pixels narrower than the
        ' tab; any other value keeps the default view.
        For Each ro As DataRow In Form_Main.FilesSetting.Rows
            If ro(0) = tb.SQLiteFileName Then
                Dim f As String = CType(ro.Item(1), String)
                If CLng(f) <> 1 Then
                    Exit For
                Else
                    tlv.View = View.Details
                    tlv.Columns(0).Width = tb.Width - 33
                    vlv.View = View.Details
                    vlv.Columns(0).Width = tb.Width - 33
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Opens SQLiteFile into a database tab: the tab with its table and view lists in Form_Tables,
    ''' its copy with the filter box in the main window's panel, and its entry in the Database
    ''' menu. OpenTables holds the tables to reopen, joined by "/\\/".
    ''' </summary>
    Public Sub OpenDB(ByVal SQLiteFile As String, ByVal Pass As String, ByVal UsedRecently As Boolean, ByVal OpenTables As String)
        ' A missing file only shows a message; nothing is added anywhere.
        If Not File.Exists(SQLiteFile) Then
            MsgBox(SQLiteFile & "が見つかりません。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Form_Start.IsShown Then Form_Start.Close()
        Dim tb As TabPageEX = Nothing, tlv As ListViewEX = Nothing, vlv As ListViewEX = Nothing
        ' GetFileSetting runs before MakeTab, which reads Form_Main.FilesSetting for this file.
        GetFileSetting(SQLiteFile)
        ' If MakeTab fails, no tab, menu entry or OpenDBList entry is added.
        If Not MakeTab(SQLiteFile, Pass, tb, tlv, vlv) Then Exit Sub
        tb.OpenTableList = OpenTables
        Form_Tables.TabControl1.TabPages.Add(tb)

        ' Mirror page for Form_Main's panel. Pages are added to both tab controls in the same
        ' order, which CheckOpened relies on when it closes by index.
        Dim tp As New TabPage(tb.Text)
        Dim sb As New SeachBox
        ' Each of the table and view lists gets a plain ListView copy with the same texts and
        ' icons. The copy that is visible becomes the search box's ParentListView, so filtering
        ' applies to the list the radio buttons show.
        For Each lvEX As ListViewEX In New ListViewEX() {tlv, vlv}
            Dim lv As New ListView
            lv.Dock = DockStyle.Fill
            lv.View = lvEX.View
            lv.HideSelection = False
            lv.SmallImageList = Form_Main.ImageList1
            lv.ContextMenuStrip = Form_Tables.ContextMenuStrip1
            lv.Visible = lvEX.Visible
            ' The single column is sized to Panel1 less 40 pixels.
            lv.Columns.Add(lvEX.Columns(0).Text, Form_Main.Panel1.Width - 40)
            For Each item As ListViewItem In lvEX.Items
                lv.Items.Add(item.Text, item.ImageIndex)
            Next
            AddHandler lv.SelectedIndexChanged, AddressOf Form_Main.Lv_SelectedIndexChanged
            AddHandler lv.ColumnClick, AddressOf Form_Main.Lv_ColumnClick
            AddHandler lv.DoubleClick, AddressOf Form_Tables.LvEX_DoubleClick
            AddHandler lv.KeyDown, AddressOf Form_Tables.LvEX_KeyDown
            tp.Controls.Add(lv)
            If lv.Visible Then sb.ParentListView = lv
        Next
        sb.Dock = DockStyle.Top
        tp.Controls.Add(sb)

        ' Database menu entry: its Tag is the path, and there is one ToolItemEX per table. Each
        ' item keeps the table ListViewEX so DBItem_Click can reach the tab and its windows.
        Dim mi As New ToolStripMenuItem(tb.Text)
        mi.Tag = SQLiteFile
        For Each TableName As String In tlv.TableList
            Dim ti As New ToolItemEX(tlv)
            ti.Text = TableName
            ti.Tag = SQLiteFile
            AddHandler ti.Click, AddressOf DBItem_Click
            mi.DropDownItems.Add(ti)
        Next
        Form_Main.Menu_DB.DropDownItems.Add(mi)
        tb.ToolStripItem = mi
        ' OpenDBList is what CheckOpenDB and Tm_Click consult to tell whether a file is already
        ' open.
        Form_Main.OpenDBList.Add(SQLiteFile)

        ' With Docking, Form_Main's Panel3 shows the lists, and LoadSettings has pushed
        ' Form_Tables off screen and made it transparent. Without Docking, Form_Tables becomes an
        ' MDI child.
        If Docking Then
            Form_Main.Panel3.Visible = True
        Else
            Form_Tables.MdiParent = Form_Main
        End If
        Form_Main.TabControl1.TabPages.Add(tp)
        ' The active list follows the same radio button that set each list's visibility.
        Form_Tables.SelectedListView = If(Form_Tables.RadioButton_Table.Checked, tlv, vlv)
        Form_Tables.Show()
        Form_Tables.TabControl1.SelectedTab = tb
        Form_Main.TabControl1.SelectedTab = tp
        Form_Main.SelectedDB = SQLiteFile
        ' Only callers that pass UsedRecently True add a shortcut and Recent-menu entry.
        If UsedRecently Then SetUsedRecently(SQLiteFile)
    End Sub

    ''' <summary>
    ''' Returns the file-version string from the file's version resource. The .NET call throws when
    ''' the file does not exist.
    ''' </summary>
    Public Function GetVersion(ByVal FileName As String) As String
        Dim Ver As FileVersionInfo = FileVersionInfo.GetVersionInfo(FileName)
        Return Ver.FileVersion
    End Function

    Public Function CheckNew(ByVal verFile As String, ByRef ver As String) As Boolean
        If My.Computer.Network.IsAvailable Then
            Try
                ' Plain concatenation, so NewVerFolder must already end with its separator.
                Dim url As String = My.Settings.NewVerFolder & verFile & ".txt"

                Dim wc As New System.Net.WebClient
                ' The text is decoded with code page 932.
                wc.Encoding = System.Text.Encoding.GetEncoding(932)
                Dim contents As String = wc.DownloadString(url)
                wc.Dispose()
                ' The downloaded text must hold the version "a.b.c.d" on its first line and the
                ' page address on its second (lines end in CR LF or LF). Fewer lines or fewer than four
                ' version parts throw, and the Catch turns that into False.
                ver = Split(contents, vbLf)(0).TrimEnd(ControlChars.Cr)
                Dim homePage As String = Split(contents, vbLf)(1).TrimEnd(ControlChars.Cr)
                Dim VersionNum_New As String() = Split(ver, ".")
                Dim VersionNum_Old As String()
                Select Case verFile
                    Case "update"
                        If File.Exists(Application.StartupPath & "\PupAutomaticUpdate.exe") Then
                            VersionNum_Old = Split(GetVersion(Application.StartupPath & "\PupAutomaticUpdate.exe"), ".")
                        Else
                            VersionNum_Old = New String() {"0", "0", "0", "0"}
                        End If
                    Case Else
                        VersionNum_Old = Split(Application.ProductVersion.ToString, ".")
                End Select
                If CLng(VersionNum_New(0)) > CLng(VersionNum_Old(0)) _
                OrElse (CLng(VersionNum_New(0)) = CLng(VersionNum_Old(0)) AndAlso CLng(VersionNum_New(1)) > CLng(VersionNum_Old(1))) _
                OrElse ((CLng(VersionNum_New(0)) = CLng(VersionNum_Old(0)) AndAlso CLng(VersionNum_New(1)) = CLng(VersionNum_Old(1)) AndAlso CLng(VersionNum_New(2)) > CLng(VersionNum_Old(2))) _
                OrElse (CLng(VersionNum_New(0)) = CLng(VersionNum_Old(0)) AndAlso CLng(VersionNum_New(1)) = CLng(VersionNum_Old(1)) AndAlso CLng(VersionNum_New(2)) = CLng(VersionNum_Old(2)) AndAlso CLng(VersionNum_New(3)) > CLng(VersionNum_Old(3)))) Then
                    NewApplicationURL = homePage
                    Return True
                Else
                    ' An equal or older version clears the address.
                    NewApplicationURL = ""
                    Return False
                End If
            Catch ex As Exception
                ' Any failure gives False and leaves NewApplicationURL as it was. ver may already
                ' hold the first line if the second line was missing.
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The download shows progress UI (not under Mono, whose progress dialog fails in its constructor
    ''' before the download starts), times out after 60000 ms and overwrites the file. Success is
    ''' judged by the file existing with a non-zero length, not by the swallowed exception.
    ''' </summary>
    Public Sub DownLoadFile(ByVal DownLoadFileName As String, ByVal saveFile As String)
        ' Declining to overwrite an existing file leaves it untouched and shows nothing further.
        If File.Exists(saveFile) Then
            If MsgBox(saveFile & "はすでに存在します。" & vbCrLf & "上書きしますか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        ' A download error, timeout or cancelled progress dialog is absorbed here, and the result
        ' is judged by the file check that follows.
        Try
            My.Computer.Network.DownloadFile(DownLoadFileName, saveFile, "", "", Not OnMono, 60000, True, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)

        Catch ex As Exception

        End Try
        If File.Exists(saveFile) AndAlso My.Computer.FileSystem.GetFileInfo(saveFile).Length > 0 Then
            MsgBox(saveFile & "に保存しました。", MsgBoxStyle.Information)
        Else
            MsgBox("ダウンロードに失敗しました。直接サイトからダウンロードをお願いいたします。", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Opens the clicked table from the Database menu. If a Form_DataGridView for the same file
    ''' already has a tab with that table name, it is activated instead. Otherwise the table is
    ''' added to a new window when the database tab has none or Shift is held, else to that tab's
    ''' SelectedForm_DataGridView.
    ''' </summary>
    Private Sub DBItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' OpenDB set the item's text to the table name and its Tag to the database path; both are
        ' read late-bound.
        Dim TableName As String = sender.text
        Dim SQLiteFileName As String = sender.tag

        For Each frm As Form In Form_Main.MdiChildren
            If frm.Name.StartsWith("Form_DataGridView") Then
                Dim frmDGV As Form_DataGridView = frm
                If frmDGV.SQLiteFileName = SQLiteFileName Then
                    For Each tb As TabPage In frmDGV.TabControl1.TabPages
                        If tb.Text = TableName Then
                            frmDGV.Activate()
                            frmDGV.TabControl1.SelectedTab = tb
                            Exit Sub
                        End If
                    Next
                End If
            End If
        Next
        Dim Item As ToolItemEX = sender
        Dim LVEX As ListViewEX = Item.LvEX
        Dim frmDataGridView As Form_DataGridView

        ' Shift held while clicking forces a new window even when one already exists. A new window
        ' is registered in the tab's OpenForm_DataGridViews.
        If LVEX.TabEX.OpenForm_DataGridViews.Count = 0 Or ((Control.ModifierKeys And Keys.Shift) = Keys.Shift) Then
            frmDataGridView = New Form_DataGridView(LVEX.TabEX, LVEX.TabEX.SQLiteFileName)
            LVEX.TabEX.OpenForm_DataGridViews.Add(frmDataGridView)
            ' The WinMax setting opens new grid windows maximized.
            If WinMax Then
                frmDataGridView.WindowState = FormWindowState.Maximized
            End If
            frmDataGridView.Show()

        Else
            frmDataGridView = LVEX.TabEX.SelectedForm_DataGridView
        End If
        ' The row limit from settings is passed, with no preloaded DataTable, and IsView tells the
        ' window whether the name is a view.
        frmDataGridView.ADD(LVEX.IsView, Item.Text, Limit, CType(Nothing, DataTable))
        frmDataGridView.Activate()
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match against the paths OpenDB recorded.
    ''' </summary>
    Public Function CheckOpenDB(ByVal SQLiteFile As String) As Boolean
        For Each Fl As String In Form_Main.OpenDBList
            If Fl = SQLiteFile Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Restores settings from SystemFile in several steps: the "system" table into globals, then
    ''' "settings", then the UserVacume file list, the IntelliSense word list, FilesSetting (with
    ''' old rows purged), the Docking layout and the favorites. Missing tables are created first. An
    ''' exception inside the first three steps stops only the rest of that step's rows.
    ''' </summary>
    Public Sub LoadSettings()
        Dim SQ As New SQLiteOperation("", Foreign)
        Dim Fnt As String = ""
        Dim FntSize As String = ""
        Dim FntStl As String = ""
        Try

            ' Rows of "system" are key/value pairs: column 0 is the name and column 1 the value.
            Dim sysDT As DataSet = SQ.OpenTable(SystemFile, "system", 0, False, "")
            For Each ro As DataRow In sysDT.Tables(0).Rows
                ' A null value skips the row, so the global keeps its default.
                If Not ro(1) Is DBNull.Value Then
                    Select Case ro(0)
                        Case "Clr_BG"
                            ' Colors are stored as "R,G,B". For example "255,128,0" gives
                            ' Color.FromArgb(255, 128, 0), with each part converted from string by
                            ' Visual Basic.
                            Dim bc() As String = Split(ro(1), ",")
                            Clr_BG = Color.FromArgb(bc(0), bc(1), bc(2))
                        Case "Clr_Grd"
                            Dim bc() As String = Split(ro(1), ",")
                            Clr_Grd = Color.FromArgb(bc(0), bc(1), bc(2))
                        Case "Clr_AL"
                            Dim bc() As String = Split(ro(1), ",")
                            Clr_AL = Color.FromArgb(bc(0), bc(1), bc(2))
                        Case "Clr_CH"
                            Dim bc() As String = Split(ro(1), ",")
                            Clr_CH = Color.FromArgb(bc(0), bc(1), bc(2))
                        Case "Clr_RH"
                            Dim bc() As String = Split(ro(1), ",")
                            Clr_RH = Color.FromArgb(bc(0), bc(1), bc(2))
                        Case "Clr_CC"
                            Dim bc() As String = Split(ro(1), ",")
                            Clr_CC = Color.FromArgb(bc(0), bc(1), bc(2))
                        Case "Version"
                            Ver = ro(1)
                        Case "Compress"
                            Cmp = ro(1)
                        Case "Encoding"
                            Enc = ro(1)
                        Case "Synchronous"
                            Syn = ro(1)
                        Case "DateTimeFormat"
                            ' The format is accepted only if it contains "-" or ":". "yyyy/MM/dd"
                            ' would be replaced by "yyyy-MM-dd", and "yyyy-MM-dd HH:mm" kept.
                            If InStr(ro(1).ToString, "-") <> 0 Or InStr(ro(1).ToString, ":") <> 0 Then
                                MyDateTimeFormat = ro(1)
                            Else
                                MyDateTimeFormat = "yyyy-MM-dd"
                            End If
                        Case "FontName"
                            Fnt = ro(1)
                        Case "FontSize"
                            FntSize = ro(1)
                        Case "FontStyle"
                            FntStl = ro(1)
                        Case "FontColor"
                            Dim fntclr() As String = Split(ro(1), ",")
                            FntColor = Color.FromArgb(fntclr(0), fntclr(1), fntclr(2))
                        Case "SequentialSave"
                            SequentialSave = CBool(ro(1))
                        Case "MoveStyle"
                            MovStyle = CLng(ro(1))
                        Case "Limit"
                            Limit = CLng(ro(1))
                            ' The limit is also shown in the paging box on the toolbar.
                            Form_Main.Tool_OffsetValue.Text = Limit
                        Case "UsePassword"
                            UsePassword = CBool(ro(1))
                        Case "MainPassword"
                            MainPassword = ro(1)
                        Case "NoUseNewFilterFlg"
                            NoUseReFilterFlg = CBool(ro(1))
                        Case "UseIntelliSense"
                            UseIntelliSense = ro(1)
                        Case "AutoOpenFlg"
                            AutoOpenFlg = ro(1)
                        Case "BlacketFlg"
                            ' "[" turns on square brackets, with bla_s "[" and bla_e "]". Any
                            ' other value sets both to "".
                            If ro(1) = "[" Then
                                bla_e = Chr(93)
                                bla_s = Chr(91)
                            Else
                                bla_e = ""
                                bla_s = ""
                            End If
                        Case "WinMax"
                            WinMax = ro(1)
                        Case "CSVType"
                            csvType = ro(1)
                        Case "AutoVaccum"
                            AutoVaccum = ro(1)
                        Case "wal"
                            wal = ro(1)
                        Case "Wrap"
                            Wrap = ro(1)
                        Case "ShowStart"
                            ShowStart = ro(1)
                        Case "ForeignKey"
                            Foreign = ro(1)
                        ' This key holds a Boolean: True gives DoubleQuotation and False gives
                        ' None. The "CSVType" key above assigns its value directly, so whichever
                        ' of the two rows comes later wins.
                        Case "csvType"
                            If ro(1) Then
                                csvType = MarkType.DoubleQuotation
                            Else
                                csvType = MarkType.None
                            End If
                        Case "ShowROWID"
                            ShowROWID = ro(1)
                        Case "MoveNext"
                            MoveNext = ro(1)
                        Case "IsOpenTables"
                            IsOpenTables = ro(1)
                    End Select
                End If

            Next

            ' A limit of 0 hides the three paging controls; any other value shows them.
            If Limit = 0 Then
                Form_Main.ToolBtn_OffsetDown.Visible = False
                Form_Main.Tool_OffsetValue.Visible = False
                Form_Main.ToolBtn_OffsetUP.Visible = False
            Else
                Form_Main.ToolBtn_OffsetDown.Visible = True
                Form_Main.Tool_OffsetValue.Visible = True
                Form_Main.ToolBtn_OffsetUP.Visible = True
            End If

            ' A font is built only when a name was stored. Size and style come from their own
            ' keys, and the style is numeric FontStyle flags.
            If Fnt <> "" Then
                DfltFnt = New Font(Fnt, CSng(FntSize), CLng(FntStl), GraphicsUnit.Point)
            End If
        Catch ex As Exception

        End Try
        ' Listed once and reused below for the "settings" and UserVacume checks.
        Dim Tables As List(Of String) = SQ.GetTables(SystemFile, False, "")
        Try
            Dim f As Boolean = False
            ' A missing table list or one without "settings" creates the table, so the read that
            ' follows finds it.
            If Tables IsNot Nothing Then
                If Tables.Count > 0 Then
                    For Each table As String In Tables
                        If table = "settings" Then
                            f = True
                            Exit For
                        End If
                    Next
                End If
            End If
            If Not f Then
                SQ.CreateTable(SystemFile, "settings", "Attribute TEXT,Value TEXT")
            End If
            Dim DgData As DataTable = SQ.OpenTable(SystemFile, "settings", 0, False, "").tables(0)
            For Each ro As DataRow In DgData.Rows
                If Not ro(1) Is DBNull.Value Then
                    Select Case ro(0)
                        Case "ExcelFieldStr"
                            ExcelFieldStr = CStr(ro(1))
                        Case "ExcelCommentStr"
                            ExcelCommentStr = CStr(ro(1))
                        ' Key stored under its Japanese name and written back by SetSettings under
                        ' the same name.
                        Case "アンケート"
                            ancate = ro(1)
                        Case "WindowState"
                            ' SetSettings writes CStr of the enum, which is its number (2 for
                            ' Maximized), so CLng reads it back.
                            Form_Main.WindowState = CLng(ro(1))
                        Case "WindowSize" 'ウィンドウサイズ
                            ' "width,height" as SetSettings writes it from GetTrueBounds, for
                            ' example "1024,768".
                            Dim Size() As String = Split(CStr(ro(1)), ",")
                            Dim width As Integer = CLng(Size(0))
                            Dim height As Integer = CLng(Size(1))
                            Form_Main.Width = width
                            Form_Main.Height = height
                        Case "WindowLocation" 'ウィンドウ位置
                            Dim Loc() As String = Split(CStr(ro(1)), ",")
                            Dim x As Integer = CLng(Loc(0))
                            Dim y As Integer = CLng(Loc(1))
                            Form_Main.Location = New Point(x, y)
                        Case "Extension"
                            OtherExp = CStr(ro(1))
                        Case "FitFlg"
                            FitFlg = ro(1)
                        Case "VerUpFlg"
                            VerUpFlg = ro(1)
                        Case "RunSQLChecked"
                            ' A comma list of Booleans written by Join in SetSettings. An entry
                            ' beyond the array's length throws, and the inner Catch keeps the
                            ' entries already set.
                            Dim ChkFlgs() As String = Split(ro(1), ",")
                            Dim i As Integer
                            Try
                                For i = 0 To ChkFlgs.Length - 1
                                    RunSQLChecked(i) = CBool(ChkFlgs(i))
                                Next
                            Catch ex As Exception

                            End Try
                        Case "Docking"
                            Docking = ro(1)
                        Case "AutoOpenFiles"
                            AutoOpenFiles = ro(1)
                        Case "ImportType"
                            ImportType = CLng(ro(1))
                        Case "ImportHost"
                            ImportHost = ro(1)
                        Case "ImportUser"
                            ImportUser = ro(1)
                        Case "ImportDBname"
                            ImportDBname = ro(1)
                        Case "BigIcon"
                            ' Replays a click on the menu item whose Checked state SetSettings
                            ' saves under BigIcon.
                            If ro(1) Then
                                Form_Main.ToolStripMenuItem12.PerformClick()
                            End If
                        Case "Language"
                            Language = ro(1)
                        Case "TextEditorFontFamily"
                            TextEditorFontFamily = ro(1)
                        Case "TextEditorFontSize"
                            TextEditorFontSize = CSng(ro(1))
                        Case "TextEditorLocation" '"x,y"
                            ' "x,y" text split and converted to a Point, the format SetSettings
                            ' writes.
                            TextEditorLocation = New Point(Split(ro(1), ",")(0), Split(ro(1), ",")(1))
                        Case "TextEditorSize" '"width,height"
                            TextEditorSize = New Size(Split(ro(1), ",")(0), Split(ro(1), ",")(1))
                        Case "TextEditorWinState"
                            TextEditorWinState = CLng(ro(1))
                        Case "TextEditorWrap"
                            TextEditorWrap = ro(1)
                        Case "TextEditorEncoding"
                            TextEditorEncoding = CLng(ro(1))
                    End Select
                End If
            Next
        Catch ex As Exception

        End Try

        Try
            Dim uvf As Boolean = False
            For Each table As String In Tables
                ' The UserVacume table is created when absent, so the read below succeeds on a new
                ' system file.
                If table = "UserVacume" Then
                    uvf = True
                    Exit For
                End If
            Next
            If Not uvf Then
                SQ.CreateTable(SystemFile, "UserVacume", "FileName TEXT")
            End If
            Dim DgData As DataTable = SQ.OpenTable(SystemFile, "UserVacume", 0, False, "").tables(0)
            For Each ro As DataRow In DgData.Rows
                ' Each stored path becomes a menu item wired to UserVacume_Click and is also kept
                ' in UserVacumeFiles, which SetSettings writes back.
                Dim mitem As ToolStripMenuItem = Form_Main.ToolStripMenuItem10.DropDownItems.Add(ro("FileName"))
                AddHandler mitem.Click, AddressOf Module_Main.UserVacume_Click
                Form_Main.UserVacumeFiles.Add(CType(ro("FileName"), String))
            Next
        Catch ex As Exception

        End Try
        Dim sq2 As New SQLiteOperation("", Foreign)
        ' The word list loads only when IntelliSense is on and IntelliSense.db sits beside the
        ' program. Rows are ordered by Keyword, and every column after the first is hidden.
        If UseIntelliSense AndAlso File.Exists(Application.StartupPath & "\IntelliSense.db") Then
            IntelliSenseDt = sq2.OpenTable(Application.StartupPath & "\IntelliSense.db", "IntelliSense", 0, False, "1=1 ORDER BY Keyword").Tables(0)
            Form_IntelliSense.DataGridView1.DataSource = IntelliSenseDt
            For i As Integer = Form_IntelliSense.DataGridView1.ColumnCount - 1 To 1 Step -1
                Form_IntelliSense.DataGridView1.Columns(i).Visible = False
            Next
            Form_IntelliSense.Show()
            Dim dv As DataTable = CType(Form_IntelliSense.DataGridView1.DataSource, DataTable)
            IntelliSenseView = dv.DefaultView
            ' LIKE without wildcards is equality, so the popup starts with only rows whose Keyword
            ' is "1".
            IntelliSenseView.RowFilter = "Keyword LIKE '1'"
            Form_IntelliSense.DataGridView1.Columns(0).Width = Form_IntelliSense.Width - 6
            Form_IntelliSense.DataGridView1.Columns(1).Visible = False
        End If
        ' FilesSetting is read into Form_Main before the purge, so this session still sees the
        ' rows being deleted. OpenDB's MakeTab uses it.
        Form_Main.FilesSetting = SQ.OpenTable(SystemFile, "FilesSetting", 0, False, "").Tables(0)
        ' Rows whose LastUpDate text sorts below the date 100 days back, formatted "yy/MM/dd", are
        ' deleted. SQLite compares the two as text.
        Dim ymd As String = Format(Now.AddDays(-100), "yy/MM/dd")
        Dim sql As String = "DELETE FROM [FilesSetting] WHERE [LastUpDate] < """ & ymd & """"
        SQ.RunQuery(SystemFile, sql, False)

        ' With Docking, Form_Tables is taken out of the MDI client and moved to the smallest
        ' screen X among all screens, then 1000 pixels further left. It is made fully transparent,
        ' while Panel3 shows the lists instead.
        If Docking Then
            Form_Tables.MdiParent = Nothing 'フローティングウインドウに変更後、プライマリースクリーンの外に押し込む。
            For Each SR As Screen In Screen.AllScreens
                If Form_Tables.Left > SR.Bounds.X Then
                    Form_Tables.Left = SR.Bounds.X
                End If
            Next
            Form_Tables.Left -= 1000
            Form_Tables.Opacity = 0
        End If
        LoadFavorites()
    End Sub

    ''' <summary>
    ''' Ensures the Favorites table exists with its name and location columns, then builds both
    ''' menus from its rows. It is called at the end of LoadSettings and by RemakeFavoritesMenu.
    ''' </summary>
    Public Sub LoadFavorites()
        Dim SQ As New SQLiteOperation("", Foreign)
        Dim Tables As List(Of String) = SQ.GetTables(SystemFile, False, "")
        Dim f As Boolean = False
        For Each table As String In Tables
            If table = "Favorites" Then
                f = True
                Exit For
            End If
        Next
        If Not f Then
            SQ.CreateTable(SystemFile, "Favorites", "[名前] TEXT, [場所] TEXT")
        End If
        Dim DT As DataTable = SQ.OpenTable(SystemFile, "Favorites", 0, False, "").tables(0)
        For Each row As DataRow In DT.Rows
            MakeFavoritesMenu(CType(row("名前"), String), CType(row("場所"), String))
        Next
    End Sub

    ''' <summary>
    ''' Adds the favorite to the Favorites menu and to the star button's drop-down. Each entry is
    ''' tagged with the path and shows it as a tooltip. The non-empty Tag is what
    ''' RemakeFavoritesMenu uses to tell favorites from fixed items.
    ''' </summary>
    Public Sub MakeFavoritesMenu(ByVal name As String, ByVal url As String)
        Dim m As New ToolStripMenuItem(name)
        m.Tag = url
        m.ToolTipText = m.Tag
        Form_Main.ToolStripMenuItem22.DropDownItems.Add(m)
        AddHandler m.Click, AddressOf FavoritesMenu_Click

        Dim m2 As New ToolStripMenuItem(name)
        m2.Tag = url
        Form_Main.btn_Star.DropDownItems.Add(m2)
        m2.ToolTipText = m2.Tag
        AddHandler m2.Click, AddressOf FavoritesMenu_Click
    End Sub

    ''' <summary>
    ''' Opens a favorite, reloading it if already open. A UNC path's host is pinged first, so an
    ''' unreachable machine goes straight to the offer to delete the favorite.
    ''' </summary>
    Public Sub FavoritesMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim filePath As String = sender.Tag
        Dim ComputerName As String = ""
        ' "\\srv01\data\a.db" loses its first two characters to give "srv01\data\a.db". The first
        ' "\" is at position 6, so the host is "srv01".
        If filePath.StartsWith("\\") Then
            ComputerName = filePath.Substring(2)
            ComputerName = ComputerName.Substring(0, InStr(ComputerName, "\") - 1)
        Else
            ComputerName = ""
        End If
        If ComputerName = "" OrElse PingHost(ComputerName) Then
            If File.Exists(filePath) Then
                Dim pass As String = ""
                ' With UsePassword the stored main password is used; otherwise it is empty.
                If UsePassword Then
                    pass = MainPassword
                End If
                ' For an already open file the user may reload it. CheckOpened with Close removes
                ' its tabs before OpenDB adds them again.
                If CheckOpened(filePath, False) Then
                    If MsgBox(filePath & "はすでに開かれています。" & vbCrLf & "再読み込みしますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        CheckOpened(filePath, True)
                        OpenDB(filePath, pass, True, "")
                    End If
                Else
                    OpenDB(filePath, pass, True, "")
                End If
                Exit Sub
            End If
        End If
        ' Reached when the host did not answer or the file is missing. The favorite is deleted
        ' only where both name and path match, with single quotes doubled, and the menus are
        ' rebuilt.
        If MsgBox(filePath & "は見つかりませんでした。" & vbCrLf & "お気に入りから削除しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim SQ As New SQLiteOperation("", Foreign)
            SQ.RunQuery(SystemFile, "DELETE FROM [Favorites] WHERE [名前] = '" & Replace(sender.Text, "'", "''") & "' AND [場所] = '" & Replace(filePath, "'", "''") & "';", False)
            RemakeFavoritesMenu()
        End If
    End Sub

    ''' <summary>
    ''' Only ping and socket exceptions count as "not reachable"; any other exception reaches the
    ''' caller.
    ''' </summary>
    Private Function PingHost(ByVal HostName As String) As Boolean
        Try
            Return My.Computer.Network.Ping(HostName)
        Catch ex As System.Net.NetworkInformation.PingException
            Return False
        Catch ex As System.Net.Sockets.SocketException
            Return False
        End Try
    End Function

    Public Sub RemakeFavoritesMenu()
        ' Loops backwards so RemoveAt does not shift items not yet visited. Only tagged items, the
        ' favorites, are removed, and the menus' fixed items stay.
        For i As Integer = Form_Main.ToolStripMenuItem22.DropDownItems.Count - 1 To 0 Step -1
            If Form_Main.ToolStripMenuItem22.DropDownItems(i).Tag <> Nothing Then
                Form_Main.ToolStripMenuItem22.DropDownItems.RemoveAt(i)
            End If
        Next
        For i As Integer = Form_Main.btn_Star.DropDownItems.Count - 1 To 0 Step -1
            If Form_Main.btn_Star.DropDownItems(i).Tag <> Nothing Then
                Form_Main.btn_Star.DropDownItems.RemoveAt(i)
            End If
        Next
        LoadFavorites()
    End Sub

    ''' <summary>
    ''' Vacuums the file named by the clicked item's text and reports its size before and after. A
    ''' file with a "-journal" file beside it is treated as in use and left alone.
    ''' </summary>
    Public Sub UserVacume_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not File.Exists(sender.Text) Then
            MsgBox(sender.Text & "が見つかりませんでした。", MsgBoxStyle.Critical)
        ElseIf Not File.Exists(sender.Text & "-journal") Then
            Dim SQ As New SQLiteOperation("", Foreign)

            Dim fi As New System.IO.FileInfo(sender.Text)
            ' Sizes are in units of 1000 bytes: 2,500,000 bytes gives 2500 and so "2.50MB".
            Dim befSize As Double = Math.Round(fi.Length / 1000, 2)
            Dim warning As String = ""
            If befSize > 1000 Then
                warning = Format(befSize / 1000, "#0.00") & "MB"
            Else
                warning = Format(befSize, "#0.00") & "KB"
            End If

            If SQ.Vacuum(sender.Text) Then
                Dim fi2 As New System.IO.FileInfo(sender.Text)
                Dim afSize As Double = Math.Round(fi2.Length / 1000, 2)
                Dim warning2 As String = ""
                ' The unit follows the size before, so both figures share it. Before 1,500,000 and
                ' after 800,000 bytes read "1.50MB" and "0.80MB".
                If befSize > 1000 Then
                    warning2 = Format(afSize / 1000, "#0.00") & "MB"
                Else
                    warning2 = Format(afSize, "#0.00") & "KB"
                End If
                MsgBox(sender.Text & "を最適化しました。" & vbCrLf & _
            "最適化前：" & warning & vbCrLf & _
            "最適化後：" & warning2, MsgBoxStyle.Information)
            End If

        Else
            MsgBox(sender.Text & "は他のプロセスで使用されています。", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Handles keys while the popup may be open. Up and Down move its selection and return True so
    ''' the caller can consume the key. Left and Right empty the list. Tab writes the chosen word
    ''' into the text box and hides the popup. It returns False when IntelliSense is off or for any
    ''' other key.
    ''' </summary>
    Public Function InsertIntelliSense(ByVal TargetTextBox As TextBoxBase, ByVal KeyCode As Integer) As Boolean
        Dim ret As Boolean = False

        If UseIntelliSense Then
            Dim selectedRowIndex As Integer
            With Form_IntelliSense.DataGridView1
                ' Opacity 1 is the popup's "shown" state throughout this module; hiding sets
                ' Opacity 0 rather than closing the form.
                If (KeyCode = Keys.Down Or KeyCode = Keys.Up) AndAlso Form_IntelliSense.Opacity = 1 Then
                    selectedRowIndex = .SelectedCells(0).RowIndex
                    If KeyCode = Keys.Down Then
                        If selectedRowIndex < .Rows.Count - 1 Then
                            .CurrentCell = .Rows(selectedRowIndex + 1).Cells(0)
                            .CurrentCell.Selected = True
                        End If
                    Else
                        If selectedRowIndex > 0 Then
                            .CurrentCell = .Rows(selectedRowIndex - 1).Cells(0)
                            .CurrentCell.Selected = True
                        End If
                    End If
                    Return True
                ElseIf KeyCode = Keys.Left Or KeyCode = Keys.Right Then
                    ' Left and Right reset the list to the word table filtered to Keyword "1", so
                    ' it is effectively empty, and fall through to return False.
                    Form_IntelliSense.DataGridView1.DataSource = IntelliSenseDt
                    IntelliSenseView.RowFilter = "Keyword = '1'"
                ElseIf KeyCode = Keys.Tab AndAlso Form_IntelliSense.Opacity = 1 And .SelectedCells.Count > 0 Then
                    Dim val2 As String
                    Dim p As Integer
                    ' Replace mode (set by ShowIntelliSense) replaces the word under the caret.
                    ' Append mode (set by the table and field popups) inserts at the caret.
                    If Form_IntelliSense.Mode = Form_IntelliSense.ShowMode.Replace Then
                        Dim str As String = TargetTextBox.Text
                        Dim l As Integer = TargetTextBox.SelectionStart
                        Dim ind As Integer
                        Dim oldIndex As Integer = 0
                        ' Finds the start of the caret's line by walking line feeds before the
                        ' caret. For "SELECT a" LF "FROM t" with the caret at 13, the LF is at 8,
                        ' so oldIndex is 9 and col is 4.
                        While True
                            ind = str.IndexOf(vbLf, oldIndex)
                            If ind < 0 Or ind >= l Then
                                Exit While
                            Else
                                oldIndex = ind + 1
                            End If
                        End While
                        Dim col As Integer = l - oldIndex

                        ' The line is counted from the line feeds before the caret (Mono's TextBox numbers
                        ' lines from 1 in GetLineFromCharIndex).
                        Dim row As Integer = Split(str.Substring(0, l), vbLf).Length - 1
                        ' A selected word that is a known field or table name is written in square
                        ' brackets.
                        Dim existFlg As Boolean = False
                        If intelliSenseFieldList IsNot Nothing Then
                            Dim dr1 As DataRow
                            For Each dr1 In intelliSenseFieldList.Rows
                                If dr1(0).ToString = .SelectedCells(0).Value.ToString Then
                                    existFlg = True
                                    Exit For
                                End If
                            Next
                        End If
                        If intelliSenseTableList IsNot Nothing Then
                            Dim dr2 As DataRow
                            For Each dr2 In intelliSenseTableList.Rows
                                If dr2(0).ToString = .SelectedCells(0).Value.ToString Then
                                    existFlg = True
                                    Exit For
                                End If
                            Next
                        End If
                        ' On the first line, the text before the caret is cut back to just after
                        ' its last "." (FieldChain) or last space. The rest of the line is kept
                        ' from its first space onward. For the line "SELECT na FROM t" with the
                        ' caret at col 9 and "name" chosen, s is "SELECT ", s2 is " FROM t", and
                        ' the result is "SELECT name FROM t".
                        If row = 0 Then
                            If col > 0 Then
                                Dim s As String = TargetTextBox.Lines(0).Substring(0, col)
                                If Form_IntelliSense.Text = "FieldChain" Then
                                    s = s.Substring(0, InStrRev(s, "."))
                                Else
                                    s = s.Substring(0, InStrRev(s, " "))
                                End If
                                Dim s2 As String = TargetTextBox.Lines(0).Substring(col)
                                If InStr(s2, " ") = 0 Then
                                    s2 = ""
                                Else
                                    s2 = s2.Substring(InStr(s2, " ") - 1)
                                End If
                                Dim val3 As String
                                val3 = .SelectedCells(0).Value
                                ' Chain popups and known names are bracketed, and col moves one
                                ' place for the added "[" unless the caret was already at the
                                ' line's end.
                                If Form_IntelliSense.Text = "FieldChain" Or Form_IntelliSense.Text = "TableChain" Or existFlg Then
                                    val3 = "[" & val3 & "]"
                                    If col < TargetTextBox.Lines(0).Length Then
                                        col += 1
                                    End If
                                End If
                                val2 = s & val3 & s2
                                For i As Integer = 1 To TargetTextBox.Lines.Length - 1
                                    val2 &= vbCrLf & TargetTextBox.Lines(i)
                                Next
                            Else
                                val2 = IntelliSenseString
                            End If
                        Else

                            ' On later lines each line is copied unchanged except the caret's
                            ' line, which is rebuilt the same way from its last space. Lines are
                            ' joined with CR LF.
                            val2 = TargetTextBox.Lines(0)
                            For i As Integer = 1 To TargetTextBox.Lines.Length - 1
                                If i = row Then
                                    Dim s As String = TargetTextBox.Lines(i).Substring(0, col)
                                    s = s.Substring(0, InStrRev(s, " "))
                                    Dim s2 As String = TargetTextBox.Lines(i).Substring(col)
                                    If InStr(s2, " ") = 0 Then
                                        s2 = ""
                                    Else
                                        s2 = s2.Substring(InStr(s2, " ") - 1)
                                    End If
                                    If Not existFlg Then
                                        val2 &= vbCrLf & s & .CurrentCell.Value & s2
                                    Else
                                        val2 &= vbCrLf & s & "[" & .CurrentCell.Value & "]" & s2
                                    End If
                                Else
                                    val2 &= vbCrLf & TargetTextBox.Lines(i)
                                End If
                            Next
                        End If
                        TargetTextBox.Text = val2
                        ' The whole Text is replaced, so the caret is placed again. plus adds 3
                        ' for bracketed names, 1 in Chain mode and 0 otherwise. If the inserted
                        ' word runs past the line's end, the caret goes to the line's end, and any
                        ' error puts it at the end of the text.
                        Dim plus As Integer
                        If existFlg Then
                            plus = 3
                        Else
                            If Form_IntelliSense.Text = "Chain" Then
                                plus = 1
                            Else
                                plus = 0
                            End If
                        End If

                        Try
                            If TargetTextBox.Lines(row).Length < col + .SelectedCells(0).Value.ToString.Length Then
                                TargetTextBox.SelectionStart = oldIndex + TargetTextBox.Lines(row).Length + plus
                            Else
                                TargetTextBox.SelectionStart = oldIndex + col - 1 + .SelectedCells(0).Value.ToString.Length + plus
                            End If

                        Catch ex As Exception
                            TargetTextBox.SelectionStart = TargetTextBox.Text.Length
                        End Try
                    Else
                        ' Append mode replaces the selection with "[word]" and puts the caret
                        ' after the "]". For "SELECT  FROM t" with the caret at 7 and "id", the
                        ' text becomes "SELECT [id] FROM t" with the caret at 7 + 2 + 2 = 11.
                        p = TargetTextBox.SelectionStart
                        If p < 0 Then
                            p = TargetTextBox.Text.Length
                        End If
                        Dim l As String = TargetTextBox.Text.Substring(0, p)
                        Dim r As String = TargetTextBox.Text.Substring(TargetTextBox.SelectionLength + p)
                        TargetTextBox.Text = l & "[" & .SelectedCells(0).Value & "]" & r
                        TargetTextBox.SelectionStart = l.Length + .SelectedCells(0).Value.ToString.Length + 2
                    End If
                    ' Resets the popup to keyword mode with no filter for the next use.
                    Form_IntelliSense.Text = "Keyword"
                    Form_IntelliSense.Opacity = 0

                    IntelliSenseView.RowFilter = Nothing
                    Return True
                End If
            End With
        Else
            Exit Function
        End If
        Return ret
    End Function


    ''' <summary>
    ''' Shows the table names under the caret in Append mode, marked "TableChain". It does nothing
    ''' unless IntelliSense is on and a table list is loaded.
    ''' </summary>
    Public Sub ShowTableIntelliSense(ByVal TargetTextBox As TextBoxBase, ByVal TargetForm As Form)
        Dim selectionStart As Integer
        If UseIntelliSense Then
            If intelliSenseTableList IsNot Nothing Then
                Form_IntelliSense.DataGridView1.DataSource = intelliSenseTableList
                With Form_IntelliSense
                    .SuspendLayout()
                    Dim padding As Integer = 4
                    Dim wid As Integer = 0
                    ' The column is first sized to its content. More than 10 rows add 20 pixels of
                    ' padding for the scroll bar, and a result under 150 pixels falls back to a
                    ' fixed column of 126.
                    .DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                    If .DataGridView1.Rows.Count > 10 Then
                        padding += 20
                    End If
                    wid = .DataGridView1.Columns(0).Width + padding
                    If wid < 150 Then
                        .DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                        .DataGridView1.Columns(0).Width = 126
                    End If
                    .Width = .DataGridView1.Columns(0).Width + padding

                    .ResumeLayout()
                End With
                ' The popup is placed 15 pixels below the character before the caret, or below the
                ' first character when the caret is at 0.
                If TargetTextBox.Text = "" OrElse TargetTextBox.SelectionStart = 0 Then
                    selectionStart = 0
                Else
                    selectionStart = TargetTextBox.SelectionStart - 1
                End If
                Dim pt = TargetTextBox.GetPositionFromCharIndex(selectionStart)
                Dim pt2 = New Point(pt.X, pt.Y + 15)
                Form_IntelliSense.Location = TargetTextBox.PointToScreen(pt2)
                Dim row As Integer = Form_IntelliSense.DataGridView1.Rows.Count
                If row > 10 Then
                    row = 10
                End If
                ' 21 pixels per row for at most 10 rows plus 3: 4 rows give 87 pixels, and 25 rows
                ' give 213.
                Form_IntelliSense.Height = (row * 21) + 3
                Form_IntelliSense.TargetTextBox = TargetTextBox
                Form_IntelliSense.Mode = Form_IntelliSense.ShowMode.Append
                ' Owning the popup keeps it above the target form.
                TargetForm.AddOwnedForm(Form_IntelliSense)
                Form_IntelliSense.DataGridView1.Columns(0).Frozen = True
                Form_IntelliSense.Text = "TableChain"
                Form_IntelliSense.Opacity = 1
                TargetForm.Refresh()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same placement and sizing as ShowTableIntelliSense, but for the field list, marked
    ''' "FieldChain". Unlike the table popup it does not check that the list is loaded.
    ''' </summary>
    Public Sub ShowFieldIntelliSense(ByVal TargetTextBox As TextBox, ByVal TargetForm As Form)
        Dim selectionStart As Integer
        If UseIntelliSense Then
            Form_IntelliSense.DataGridView1.DataSource = intelliSenseFieldList
            With Form_IntelliSense
                .SuspendLayout()
                Dim padding As Integer = 4
                Dim wid As Integer = 0
                .DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                If .DataGridView1.Rows.Count > 10 Then
                    padding += 20
                End If
                wid = .DataGridView1.Columns(0).Width + padding
                If wid < 150 Then
                    .DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                    .DataGridView1.Columns(0).Width = 126
                End If
                .Width = .DataGridView1.Columns(0).Width + padding

                .ResumeLayout()
            End With
            If TargetTextBox.Text = "" OrElse TargetTextBox.SelectionStart = 0 Then
                selectionStart = 0
            Else
                selectionStart = TargetTextBox.SelectionStart - 1
            End If
            Dim pt = TargetTextBox.GetPositionFromCharIndex(selectionStart)
            Dim pt2 = New Point(pt.X, pt.Y + 15)
            Form_IntelliSense.Location = TargetTextBox.PointToScreen(pt2)
            Dim row As Integer = Form_IntelliSense.DataGridView1.Rows.Count
            If row > 10 Then
                row = 10
            End If
            Form_IntelliSense.Height = (row * 21) + 3
            Form_IntelliSense.TargetTextBox = TargetTextBox
            Form_IntelliSense.Mode = Form_IntelliSense.ShowMode.Append
            Form_IntelliSense.Text = "FieldChain"
            TargetForm.AddOwnedForm(Form_IntelliSense)
            Form_IntelliSense.DataGridView1.Columns(0).Frozen = True
            Form_IntelliSense.Opacity = 1
            TargetForm.Refresh()

        End If
    End Sub

    ''' <summary>
    ''' DBType names the database whose words are listed; IntelliSense.db holds only SQLite's.
    ''' </summary>
    Public Sub ShowIntelliSense(ByVal TargetTextBox As TextBoxBase, ByVal KeyCode As Integer, ByVal TargetForm As Form, Optional ByVal DBType As String = "SQLite")
        ' Updates the popup after each key in an SQL box and hides it when there is nothing to
        ' offer. A space filters by the preceding word's Chain entry. Any other key narrows by the
        ' word being typed, with the rule chosen by the popup's current mode in
        ' Form_IntelliSense.Text.
        Dim selectionStart As Integer
        If UseIntelliSense Then
            Select Case KeyCode
                ' Escape, "*", ";" and the caller's -999 hide the popup without filtering.
                Case Keys.Escape, Keys.Multiply, Keys.OemSemicolon, -999
                    If Form_IntelliSense.Owner IsNot Nothing Then
                        Form_IntelliSense.Owner.RemoveOwnedForm(Form_IntelliSense)
                    End If
                    Form_IntelliSense.Opacity = 0
                    Exit Sub
            End Select
            Dim val As String = TargetTextBox.Text
            Dim l As Integer = TargetTextBox.SelectionStart
            Dim ind As Integer
            Dim oldIndex As Integer = 0
            While True
                ind = val.IndexOf(vbLf, oldIndex)
                If ind < 0 Or ind >= l Then
                    Exit While
                Else
                    oldIndex = ind + 1
                End If
            End While
            Dim col As Integer = l - oldIndex

            ' Counted from the line feeds, as in InsertIntelliSense.
            Dim row As Integer = Split(val.Substring(0, l), vbLf).Length - 1

            ' Filtering happens only when the caret's row is within the text's lines and the caret
            ' is past the line's first column; otherwise the popup is hidden.
            If Not (row > TargetTextBox.Lines.Length OrElse row < 0) And col > 0 Then
                Dim str As String
                If col > TargetTextBox.Lines(row).Length Then
                    col = TargetTextBox.Lines(row).Length
                End If
                str = TargetTextBox.Lines(row).Substring(0, col)
                ' For a space, str ends with the typed space, so the second-to-last part is the
                ' word before it. "SELECT * FROM " gives ",FROM,". A line with no space before the
                ' caret removes the popup's owner and stops.
                If KeyCode = Keys.Space Then
                    If InStr(str, " ") <> 0 Then
                        intelliSenseString = "," & str.Split(" ")(str.Split(" ").Length - 2) & ","
                    Else
                        If Form_IntelliSense.Owner IsNot Nothing Then
                            Form_IntelliSense.Owner.RemoveOwnedForm(Form_IntelliSense)
                        End If
                        Exit Sub
                    End If
                Else
                    ' FieldChain takes the text from the last "." ("SELECT t.na" gives ".na").
                    ' TableChain takes the last word after its last comma ("FROM a,b" gives "b").
                    ' Otherwise the last space-separated word is used.
                    If str.Length > 2 AndAlso Form_IntelliSense.Text = "FieldChain" AndAlso InStr(str, ".") > 0 Then
                        intelliSenseString = str.Substring(InStrRev(str, ".") - 1)
                    ElseIf str.Length > 2 AndAlso Form_IntelliSense.Text = "TableChain" Then
                        intelliSenseString = str.Split(" ")(str.Split(" ").Length - 1)
                        If InStr(intelliSenseString, ",") <> 0 Then
                            intelliSenseString = intelliSenseString.Substring(InStrRev(intelliSenseString, ","))
                        End If
                    Else
                        intelliSenseString = str.Split(" ")(str.Split(" ").Length - 1)
                    End If
                End If
                Try
                    ' An empty word becomes "1", which matches hardly anything.
                    If intelliSenseString = "" Then
                        intelliSenseString = "1"
                    End If
                    If KeyCode = Keys.Space Then
                        Form_IntelliSense.DataGridView1.DataSource = IntelliSenseDt
                        Form_IntelliSense.DataGridView1.Columns(1).Visible = False
                        IntelliSenseView = IntelliSenseDt.DefaultView
                        ' Chain holds comma-wrapped words a keyword may follow, so "%,FROM,%"
                        ' finds what may come after FROM.
                        IntelliSenseView.RowFilter = "Chain LIKE '%" & intelliSenseString & "%'"
                        ' A "[TableName]" placeholder among the matches is replaced by a new list:
                        ' the real table names (each given the Chain ",FROM,") followed by the
                        ' other matches.
                        If Form_IntelliSense.DataGridView1.Rows(0).Cells(0).Value = "[TableName]" Then
                            Dim dt2 As DataTable
                            dt2 = New System.Data.DataTable("TableList")
                            dt2.TableName = "TableList"
                            Dim c As DataColumn = New DataColumn("Keyword")
                            dt2.Columns.Add(c)
                            c = New DataColumn("Chain")
                            dt2.Columns.Add(c)
                            Dim rows As DataRow() = IntelliSenseDt.Select("Chain LIKE '%" & intelliSenseString & "%'")
                            If intelliSenseTableList IsNot Nothing AndAlso intelliSenseTableList.Rows.Count > 0 Then
                                For Each ro As DataRow In intelliSenseTableList.Rows
                                    Dim r As DataRow = dt2.NewRow
                                    r(0) = ro(0).ToString
                                    r(1) = ",FROM,"
                                    dt2.Rows.Add(r)
                                Next
                            End If
                            For Each r As DataRow In rows
                                If r(0).ToString <> "[TableName]" Then
                                    Dim rr As DataRow = dt2.NewRow
                                    rr(0) = r(0).ToString
                                    dt2.Rows.Add(rr)
                                End If
                            Next
                            Form_IntelliSense.DataGridView1.DataSource = dt2
                            IntelliSenseView = dt2.DefaultView

                        ElseIf Form_IntelliSense.DataGridView1.Rows(0).Cells(0).Value = "[FieldName]" Then
                            Dim dt2 As DataTable
                            dt2 = New System.Data.DataTable("FieldList")
                            dt2.TableName = "FieldList"
                            Dim c As DataColumn = New DataColumn("Keyword")
                            dt2.Columns.Add(c)
                            c = New DataColumn("Chain")
                            dt2.Columns.Add(c)
                            Dim rows As DataRow() = IntelliSenseDt.Select("Chain LIKE '%" & intelliSenseString & "%'")
                            If intelliSenseFieldList IsNot Nothing AndAlso intelliSenseFieldList.Rows.Count > 0 Then
                                Dim Addedrows1 As DataRow = dt2.NewRow
                                Addedrows1(0) = "*"
                                Addedrows1(1) = ",SELECT"
                                dt2.Rows.Add(Addedrows1)
                                For Each ro As DataRow In intelliSenseFieldList.Rows
                                    Dim Addedrows As DataRow = dt2.NewRow
                                    Addedrows(0) = ro(0).ToString
                                    Addedrows(1) = ",SELECT,WHERE,"
                                    dt2.Rows.Add(Addedrows)
                                Next
                            End If
                            For Each r As DataRow In rows
                                If r(0).ToString <> "[FieldName]" Then
                                    Dim rr As DataRow = dt2.NewRow
                                    rr(0) = r(0).ToString
                                    dt2.Rows.Add(rr)
                                End If
                            Next
                            Form_IntelliSense.DataGridView1.DataSource = dt2
                            IntelliSenseView = dt2.DefaultView
                        End If
                        Form_IntelliSense.Text = "Chain"

                    Else
                        ' In Chain mode the earlier "Chain LIKE '%…%'" part is kept up to its
                        ' closing "%'" and combined with a Keyword prefix. Typing "or" gives
                        ' "Chain LIKE '%,FROM,%' AND Keyword LIKE 'or%'".
                        If Form_IntelliSense.Text = "Chain" And Form_IntelliSense.Opacity = 1 Then
                            If IntelliSenseView.RowFilter <> "" Then
                                Dim f As String = IntelliSenseView.RowFilter.Substring(0, InStr(IntelliSenseView.RowFilter, "%'") + 1)
                                IntelliSenseView.RowFilter = f & " AND Keyword LIKE '" + IntelliSenseString + "%'"
                            Else
                                Dim dt2 As DataTable = Form_IntelliSense.DataGridView1.DataSource
                                IntelliSenseView = dt2.DefaultView
                                IntelliSenseView.RowFilter = "Keyword LIKE '" + IntelliSenseString + "%'"
                            End If
                        ElseIf Form_IntelliSense.Text = "FieldChain" And Form_IntelliSense.Opacity = 1 Then
                            ' The leading "." is dropped, so ".na" filters field names starting
                            ' with "na".
                            Dim val2 As String = intelliSenseString.Substring(1)
                            Dim dt2 As DataTable = Form_IntelliSense.DataGridView1.DataSource
                            IntelliSenseView = dt2.DefaultView
                            IntelliSenseView.RowFilter = "FieldList LIKE '" & val2 & "%'"
                            Form_RunSQL.Button1.Text = IntelliSenseView.Table.Columns(0).Caption
                        ElseIf Form_IntelliSense.Text = "TableChain" And Form_IntelliSense.Opacity = 1 Then
                            Dim dt2 As DataTable = Form_IntelliSense.DataGridView1.DataSource
                            IntelliSenseView = dt2.DefaultView
                            IntelliSenseView.RowFilter = "TableList LIKE '" & intelliSenseString & "%'"
                        Else
                            Form_IntelliSense.DataGridView1.DataSource = IntelliSenseDt
                            Form_IntelliSense.DataGridView1.Columns(1).Visible = False
                            IntelliSenseView = IntelliSenseDt.DefaultView
                            IntelliSenseView.RowFilter = "Keyword LIKE '" + intelliSenseString + "%'"

                            Form_IntelliSense.Text = "Keyword"
                        End If
                        Form_IntelliSense.DataGridView1.Sort(Form_IntelliSense.DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                    End If

                    With Form_IntelliSense
                        .SuspendLayout()
                        Dim padding As Integer = 4
                        Dim wd As Integer = 0
                        .DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                        If .DataGridView1.Rows.Count > 10 Then
                            padding += 20
                        End If
                        ' Same width rule as the table and field popups.
                        wd = .DataGridView1.Columns(0).Width + padding
                        If wd < 150 Then
                            .DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                            .DataGridView1.Columns(0).Width = 126
                        End If
                        .Width = .DataGridView1.Columns(0).Width + padding

                        .ResumeLayout()
                    End With

                Catch ex As Exception
                    ' If any step above throws, the list is filtered to rows whose first column is
                    ' "1".
                    IntelliSenseView.RowFilter = Form_IntelliSense.DataGridView1.Columns(0).HeaderText & " = '1'"
                End Try
            Else
                Form_IntelliSense.Opacity = 0
            End If

            ' The popup is hidden when the box is empty, nothing matches, no cell is current, or
            ' the typed word already equals the current suggestion.
            If TargetTextBox.Text = "" OrElse (Form_IntelliSense.DataGridView1.Rows.Count = 0) Or Form_IntelliSense.DataGridView1.CurrentCell Is Nothing OrElse intelliSenseString = Form_IntelliSense.DataGridView1.CurrentCell.Value Then
                If Form_IntelliSense.Owner IsNot Nothing Then
                    Form_IntelliSense.RemoveOwnedForm(Form_IntelliSense)
                End If
                Form_IntelliSense.Opacity = 0
            Else
                If TargetTextBox.SelectionStart = 0 Then
                    selectionStart = 0
                Else
                    selectionStart = TargetTextBox.SelectionStart - 1
                End If
                Dim pt = TargetTextBox.GetPositionFromCharIndex(selectionStart)
                Dim pt2 = New Point(pt.X, pt.Y + 15)
                Form_IntelliSense.Location = TargetTextBox.PointToScreen(pt2)
                row = Form_IntelliSense.DataGridView1.Rows.Count
                If row > 10 Then
                    row = 10
                End If

                ' Height uses the real row height for at most 10 rows plus 6.
                Form_IntelliSense.Height = (row * Form_IntelliSense.DataGridView1.Rows(0).Height) + 6
                Form_IntelliSense.TargetTextBox = TargetTextBox
                ' Replace mode tells InsertIntelliSense to replace the typed word rather than
                ' insert beside it.
                Form_IntelliSense.Mode = Form_IntelliSense.ShowMode.Replace
                TargetForm.AddOwnedForm(Form_IntelliSense)
                Form_IntelliSense.DataGridView1.Columns(0).Frozen = True

                Form_IntelliSense.Opacity = 1
            End If
            TargetForm.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' The user's Recent folder. Where the system has none (Mono off Windows), a "Recent" folder
    ''' in the user's application data folder stands in.
    ''' </summary>
    Public Function RecentFolder() As String
        Dim sPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Recent)
        If sPath = "" Then sPath = Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Recent")).FullName
        Return sPath
    End Function

    ''' <summary>
    ''' Gives the box the words of the named database to colour: keywords in WordColor1 and
    ''' functions in WordColor2. Only "SQLite" has a list. A word is coloured only between
    ''' non-word characters.
    ''' </summary>
    Public Sub SetKeywords(ByVal TargetBox As RichTextBoxEx, ByVal DBType As String)
        If DBType <> "SQLite" Then Exit Sub
        ' Split with no delimiter splits on spaces, giving one keyword per array item.
        TargetBox.keywords1 = Split("SELECT INSERT UPDATE DELETE REPLACE FROM WHERE AND OR NOT NULL IS IN LIKE GLOB BETWEEN ORDER GROUP BY HAVING LIMIT OFFSET AS ON JOIN LEFT INNER OUTER CROSS UNION ALL DISTINCT INTO VALUES SET CREATE DROP ALTER TABLE VIEW INDEX TRIGGER PRIMARY KEY UNIQUE DEFAULT CHECK REFERENCES ASC DESC CASE WHEN THEN ELSE END EXISTS COLLATE ESCAPE")
        TargetBox.keywords2 = Split("COUNT SUM TOTAL AVG MIN MAX ABS LENGTH LOWER UPPER SUBSTR TRIM LTRIM RTRIM ROUND IFNULL COALESCE NULLIF TYPEOF DATE TIME DATETIME JULIANDAY STRFTIME")
        TargetBox.BeforeRegExString = "(?=[^A-Za-z0-9_])"
        TargetBox.AfterRegExString = " |,|;|=|\(|\)"
    End Sub

    ''' <summary>
    ''' Saves settings to SystemFile. It creates the system folder, file and "settings" table if
    ''' missing and clears existing rows. It then inserts one batch of key/value rows and the
    ''' UserVacume list, and finally adds the text editor settings with parameters. LoadSettings
    ''' reads the same keys back.
    ''' </summary>
    Public Sub SetSettings()
        Dim sysPath As String = Application.StartupPath & "\system"
        Dim systemFl As String = SystemFile
        ' The folder is created before CreateDB, which needs it to exist.
        If Not Directory.Exists(sysPath) Then
            MkDir(sysPath)
        End If
        Dim SQ As New SQLiteOperation("", Foreign)
        If Not File.Exists(systemFl) Then

            'システムファイルがない時

            SQ.CreateDB(systemFl)

        End If
        Dim DikStr As String
        Dim Tables As List(Of String) = SQ.GetTables(systemFl, False, "")
        Dim flg As Boolean = False
        Dim flg2 As Boolean = False
        If Tables IsNot Nothing Then
            If Tables.Count > 0 Then
                For Each table As String In Tables
                    If table = "settings" Then
                        flg = True
                    ElseIf table = "UserVacume" Then
                        flg2 = True
                    End If
                Next
            End If
        End If

        ' A new table needs no clearing. An existing one is emptied in the same batch, so each key
        ' appears once after saving.
        If Not flg Then
            'settingsテーブルがない時

            'テーブル作成
            SQ.CreateTable(systemFl, "settings", "Attribute TEXT,Value TEXT")
            DikStr = ""
        Else
            DikStr = "DELETE FROM settings;"
        End If
        Dim tb As TabPageEX
        AutoOpenFiles = ""
        ' m_Form_Tables tests the default instance without creating it, so a never-opened
        ' Form_Tables is not built just to be read.
        If AutoOpenFlg AndAlso My.Forms.m_Form_Tables IsNot Nothing Then
            If Form_Tables.TabControl1.TabCount > 0 Then
                tb = Form_Tables.TabControl1.TabPages(0)
                ' Each tab contributes path/\/password/\/open tables, and tabs are joined by ",".
                ' Two tabs give "a.db/\/pw/\/T1,b.db/\/…".
                AutoOpenFiles = tb.SQLiteFileName & "/\/" & tb.Password & "/\/" & Trim(tb.OpenTableList)
                For i As Integer = 1 To Form_Tables.TabControl1.TabCount - 1
                    tb = Form_Tables.TabControl1.TabPages(i)
                    AutoOpenFiles &= "," & tb.SQLiteFileName & "/\/" & tb.Password & "/\/" & Trim(tb.OpenTableList)
                Next
            End If
        End If


        ' These are the restored bounds even while maximized; the current bounds if
        ' GetWindowPlacement failed.
        Dim rect As Rectangle = GetTrueBounds()
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('ExcelFieldStr','" & Replace(ExcelFieldStr, "'", "''") & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('ExcelCommentStr','" & Replace(ExcelCommentStr, "'", "''") & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('アンケート','" & CStr(ancate) & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('WindowSize','" & (rect.Width) & "," & (rect.Height) & "');" 'ウィンドウサイズ
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('WindowLocation','" & rect.X & "," & rect.Y & "');" 'ウィンドウ位置
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('Extension','" & Replace(OtherExp, "'", "''") & "');" 'その他を含むすべてのファイル用
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('FitFlg','" & CStr(FitFlg) & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('VerUpFlg','" & CStr(VerUpFlg) & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('RunSQLChecked','" & Join(RunSQLChecked, ",") & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('Docking','" & CStr(Docking) & "');"
        ' This value goes through SQLiteOperation.SetQuort instead of the manual quote doubling
        ' used for the other text values.
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('AutoOpenFiles'," & SQLiteOperation.SetQuort(AutoOpenFiles) & ");"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('ImportType','" & CStr(ImportType) & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('ImportHost','" & Replace(ImportHost, "'", "''") & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('ImportUser','" & Replace(ImportUser, "'", "''") & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('ImportDBname','" & Replace(ImportDBname, "'", "''") & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('WindowState','" & CStr(Form_Main.WindowState) & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('BigIcon','" & CStr(Form_Main.ToolStripMenuItem12.Checked) & "');"
        DikStr &= "INSERT INTO settings (Attribute,Value) VALUES ('Language','" & Replace(Language, "'", "''") & "');"

        ' Rewrites the vacuum list from UserVacumeFiles. The UserVacume table is created by
        ' LoadSettings.
        DikStr &= "DELETE FROM UserVacume;"

        For Each f As String In Form_Main.UserVacumeFiles
            DikStr &= "INSERT INTO UserVacume (FileName) VALUES ('" & Replace(f, "'", "''") & "');"
        Next
        ' All statements run in one RunQuery call.
        SQ.RunQuery(systemFl, DikStr, False)
        ' テキストエディタの設定はパラメータで追加
        Using cn As New Global.System.Data.SQLite.SQLiteConnection("Data Source=" & systemFl), cmd As New Global.System.Data.SQLite.SQLiteCommand("INSERT INTO settings (Attribute,Value) VALUES (@a,@v)", cn)
            cn.Open()
            ' Location (10, 20) is stored as "10,20" and the window state as its number, matching
            ' how LoadSettings parses them.
            For Each kv In New Dictionary(Of String, String) From {{"TextEditorFontFamily", TextEditorFontFamily}, {"TextEditorFontSize", CStr(TextEditorFontSize)}, {"TextEditorLocation", TextEditorLocation.X & "," & TextEditorLocation.Y}, {"TextEditorSize", TextEditorSize.Width & "," & TextEditorSize.Height}, {"TextEditorWinState", CStr(CInt(TextEditorWinState))}, {"TextEditorWrap", CStr(TextEditorWrap)}, {"TextEditorEncoding", CStr(TextEditorEncoding)}}
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@a", kv.Key)
                cmd.Parameters.AddWithValue("@v", kv.Value)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Records a file as recently used: it writes a shortcut in RecentFolder and adds a Recent-menu
    ''' entry if none has this exact path.
    ''' </summary>
    Public Sub SetUsedRecently(ByVal FileName As String)
        Dim sPath As String = RecentFolder()
        Dim fn As String = Path.GetFileName(FileName)
        Dim sh As IWshRuntimeLibrary.WshShell = New IWshRuntimeLibrary.WshShellClass
        Dim sc As IWshRuntimeLibrary.WshShortcut
        ' Existing names are not overwritten. If a.db.lnk exists the next free of a.db(2).lnk,
        ' a.db(3).lnk and so on is used.
        If Not File.Exists(sPath & "\" & fn & ".lnk") Then
            sc = sh.CreateShortcut(sPath & "\" & fn & ".lnk")
        Else
            Dim cnt As Integer = 2
            While True
                If Not File.Exists(sPath & "\" & fn & "(" & cnt & ").lnk") Then
                    Exit While
                Else
                    cnt += 1
                End If
            End While
            sc = sh.CreateShortcut(sPath & "\" & fn & "(" & cnt & ").lnk")
        End If
        sc.TargetPath = FileName
        sc.Save()
        If File.Exists(FileName) Then
            Dim flg As Boolean = False
            Dim m As ToolStripMenuItem
            For Each m In Form_Main.Menu_UsedRecently.DropDownItems
                If m.Text = FileName Then
                    flg = True
                    Exit For
                End If
            Next
            ' The menu entry's text is the full path, which Tm_Click opens; its Tag is set to "".
            If Not flg Then
                Dim mi As ToolStripMenuItem = Form_Main.Menu_UsedRecently.DropDownItems.Add(FileName)
                mi.Tag = ""
                AddHandler mi.Click, AddressOf Tm_Click
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a Recent-menu entry unless it is already in OpenDBList, in which case nothing happens.
    ''' Without Shift the main password is used when UsePassword is on; with Shift a password is
    ''' asked for.
    ''' </summary>
    Public Sub Tm_Click(ByVal sender As Object, ByVal e As EventArgs)
        If File.Exists(CType(sender, ToolStripMenuItem).Text) Then
            Dim fl As String = CType(sender, ToolStripMenuItem).Text
            Dim flg As Boolean = False
            For Each dService In Form_Main.OpenDBList
                If dService = fl Then
                    flg = True
                    Exit For
                End If
            Next
            If Not flg Then
                Dim pass As String = ""
                If UsePassword And Not ((Control.ModifierKeys And Keys.Shift) = Keys.Shift) Then
                    pass = MainPassword
                ElseIf ((Control.ModifierKeys And Keys.Shift) = Keys.Shift) Then
                    Dim pswd As New InputPassword(False)
                    pswd.ShowDialog()
                    pass = pswd.TextBox1.Text
                    pswd.Dispose()
                End If
                Dim sen As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
                OpenDB(sen.Text, pass, True, "")
            End If
        Else
            ' For a missing file the menu item is disposed and a shortcut named after its Tag is
            ' deleted if present.
            CType(sender, ToolStripMenuItem).Dispose()
            Dim sPath As String = RecentFolder() & "\"
            Dim fn As String = System.IO.Path.GetFileName(CType(sender, ToolStripMenuItem).Tag) & ".lnk"
            If File.Exists(sPath & fn) Then
                Kill(sPath & fn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' True while GetUsedRecentlyFiles is rebuilding SaikinFiles.
    ''' </summary>
    Public RunSaikin As Boolean
    Public SaikinFiles As List(Of String)
    ''' <summary>
    ''' Rebuilds SaikinFiles from the shortcuts in RecentFolder. Targets are kept only if they
    ''' exist, are not already listed, and have an OtherExp extension, .db, .db3, or one like
    ''' ".db(2)". Failures on one shortcut are skipped.
    ''' </summary>
    Public Sub GetUsedRecentlyFiles()
        RunSaikin = True
        SaikinFiles = New List(Of String)
        Dim sPath As String = RecentFolder()
        Dim fs As String() = Directory.GetFiles(sPath, "*.lnk")
        Dim fll As String
        For Each fl As String In fs
            fll = GetRealPath(fl)
            If fll <> "" Then
                Try
                    Dim ExtArray As String() = Split(OtherExp, ";")
                    Dim Flg As Boolean = False
                    If OtherExp <> "" Then
                        For Each s As String In ExtArray
                            ' OtherExp entries look like "*.ext", so the first character is
                            ' dropped before comparing with ".ext".
                            If Path.GetExtension(fll).ToLower = s.Substring(1) Then
                                Flg = True
                                Exit For
                            End If
                        Next
                    End If
                    ' The empty branches accept the file; only the final Else skips it.
                    If Flg Then
                    ElseIf Path.GetExtension(fll).ToLower = ".db" Then
                    ElseIf Path.GetExtension(fll).ToLower = ".db3" Then
                    ElseIf Path.GetExtension(fll).ToLower.EndsWith(")") And Path.GetExtension(fll).StartsWith(".db") Then
                    Else
                        Continue For
                    End If
                    Dim flg2 As Boolean = False
                    For Each fl2 As String In SaikinFiles
                        If fl2 = fll Then
                            flg2 = True
                            Exit For
                        End If
                    Next

                    If Not flg2 Then
                        If File.Exists(fll) = True Then
                            SaikinFiles.Add(fll)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
        RunSaikin = False
    End Sub

    ''' <summary>
    ''' Resolves a shortcut's target through the Windows Script Host shell object and returns "" if
    ''' that fails. The caller skips "".
    ''' </summary>
    Public Function GetRealPath(ByVal LinkFilePath As String) As String
        Try
            Dim Shell As IWshRuntimeLibrary.WshShell = New IWshRuntimeLibrary.WshShellClass
            Dim Shortcut As IWshRuntimeLibrary.WshShortcut
            Shortcut = Shell.CreateShortcut(LinkFilePath)
            Return Shortcut.TargetPath
        Catch ex As Exception

            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Hides the control box of every MDI child except Form_Tables and shows ToolStripButton12 and
    ''' 13 on grid, query and other windows, the last being cast as Form_TableMatch.
    ''' </summary>
    Public Sub AllWinMax()
        For Each frm As Form In Form_Main.MdiChildren
            Dim v As Form_Tables = TryCast(frm, Form_Tables)
            If v Is Nothing Then
                frm.ControlBox = False
                If TypeOf (frm) Is Form_DataGridView Then
                    Dim fr As Form_DataGridView = frm
                    fr.ToolStripButton12.Visible = True
                    fr.ToolStripButton13.Visible = True
                ElseIf TypeOf (frm) Is Form_MyQuery Then
                    Dim fr As Form_MyQuery = frm
                    fr.ToolStripButton12.Visible = True
                    fr.ToolStripButton13.Visible = True
                Else
                    Dim fr As Form_TableMatch = frm
                    fr.ToolStripButton12.Visible = True
                    fr.ToolStripButton13.Visible = True
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Arranges the MDI children by the given layout, restores every child's control box, and hides
    ''' the same two buttons that AllWinMax shows. Grid and query windows are told apart by Name
    ''' prefix and the match window by type.
    ''' </summary>
    Public Sub AllWinChangeState(ByVal ly As MdiLayout)
        Form_Main.LayoutMdi(ly)
        For Each frm As Form In Form_Main.MdiChildren
            frm.ControlBox = True
            If frm.Name.StartsWith("Form_DataGridView") Then
                Dim fr As Form_DataGridView = frm
                fr.ToolStripButton12.Visible = False
                fr.ToolStripButton13.Visible = False
            ElseIf frm.Name.StartsWith("Form_MyQuery") Then
                Dim fr As Form_MyQuery = frm
                fr.ToolStripButton12.Visible = False
                fr.ToolStripButton13.Visible = False
            ElseIf TypeOf (frm) Is Form_TableMatch Then
                Dim fr As Form_TableMatch = frm
                fr.ToolStripButton12.Visible = False
                fr.ToolStripButton13.Visible = False
            End If
        Next
    End Sub

End Module
