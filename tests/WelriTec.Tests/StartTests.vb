''' <summary>
''' Tests the program's start on the shared UI thread; UI.StartProgram starts it only once, so both
''' tests share one Form_Main and one system file. One checks that the main window shows and that
''' SetSettings stores a single WindowState row; the other opens both import menus before any
''' database and expects only the first radio button to be usable.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsMainWindowAndClosingSavesSettings()
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim Main As Form_Main = Global.WelriTec.My.MyProject.Forms.Form_Main
                   Assert.True(Main.Visible)
                   Assert.True(File.Exists(Module_Common.SystemFile))
                   SetSettings()
                   Dim dt As DataTable = New SQLiteOperation("", False).OpenTable(Module_Common.SystemFile, "settings", "0", False).Tables(0)
                   ' Assert.Single fails on zero rows as well as on duplicates.
                   Assert.Single(dt.Select("Attribute = 'WindowState'"))
                   ' A zero size would give the next start a window it can't draw.
                   Assert.NotEqual("0,0", dt.Select("Attribute = 'WindowSize'")(0)(1).ToString)
               End Sub)
    End Sub

    'データベースを開く前の ファイル → インポート（ファイルから、サーバーから）：エラーなしに開き、新しいデータベースだけを選べる
    <Fact>
    Public Sub ImportBeforeAnyDatabaseOffersNewDatabaseOnly()
        UI.Run(Sub()
                   UI.StartProgram()
                   For Each m As ToolStripMenuItem In {Main.ToolStripMenuItem3, Main.ToolStripMenuItem4}
                       Answer(Sub() m.PerformClick(), Sub(f)
                                                          Dim r() As RadioButton = {1, 2, 3}.Select(Function(n) CType(f.Controls.Find("RadioButton" & n, True)(0), RadioButton)).ToArray
                                                          Assert.Equal({True, False, False}, {r(0).Checked, r(1).Enabled, r(2).Enabled})
                                                          ' Cancel closes each dialog so the loop can open the
                                                          ' next one.
                                                          f.DialogResult = DialogResult.Cancel
                                                      End Sub)
                   Next
               End Sub)
    End Sub
End Class
