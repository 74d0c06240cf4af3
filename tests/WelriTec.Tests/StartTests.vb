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
                   Assert.Single(dt.Select("Attribute = 'WindowState'"))
                   ' A zero size would give the next start a window it can't draw.
                   Assert.NotEqual("0,0", dt.Select("Attribute = 'WindowSize'")(0)(1).ToString)
               End Sub)
    End Sub
End Class
