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
               End Sub)
    End Sub
End Class
