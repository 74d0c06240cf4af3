Imports System.Diagnostics
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' コマンドライン：最初の起動（Form_Main_Load）と2回目の起動（StartupNextInstance）。
''' </summary>
Public Class CommandLineTests
    ''' <summary>
    ''' Covers two ways WelriTec gets a command line: OneShotFirstStartEndsProcess launches the
    ''' built exe as its own mono process with a script and a database path, and
    ''' SecondStartOpensPathAndCompares runs the application in this process and hands it arguments
    ''' as a later launch would. MakeDB builds small SQLite files in Folder, a temp folder per test
    ''' instance.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Private Function MakeDB(ByVal name As String) As String
        Dim f As String = Path.Combine(Folder, name)
        ' RunQuery reports success as the text True; the table gets two rows.
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(f, "CREATE TABLE t(id INTEGER PRIMARY KEY, name TEXT); INSERT INTO t VALUES(1,'a'),(2,'b');", True))
        Return f
    End Function

    Private Shared Function Count(ByVal db As String, ByVal where As String) As Integer
        Return New SQLiteOperation("", False).OpenTable(db, "t", "0", False, where).Tables(0).Rows.Count
    End Function

    '最初の起動（system.dbが無く、スタート画面あり）で一度だけの処理（空のスクリプト）をして窓を閉じると、プロセスも終わる
    <Fact>
    Public Sub OneShotFirstStartEndsProcess()
        Dim sql As String = Path.Combine(Folder, "e.sql")
        File.WriteAllText(sql, "")
        Dim exe As String = New Uri(GetType(Form_Main).Assembly.CodeBase).LocalPath
        File.Delete(Path.Combine(Path.GetDirectoryName(exe), "system", "system.db"))
        ' Each path is quoted so spaces survive; the script comes before the database.
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ """ & sql & """ """ & MakeDB("e.db") & """") With {.UseShellExecute = False}
        ' MONO_IOMAP=all makes Mono ignore case and backslash differences in file paths.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Dim ended As Boolean = p.WaitForExit(30000)
            ' Killed before asserting so a hung program does not outlive the test.
            If Not ended Then p.Kill()
            Assert.True(ended)
        End Using
    End Sub

    '2回目の起動：最初のプログラムへ引数が届いた時と同じく、StartupNextInstanceを起こす
    Private Shared Sub StartNextInstance(ByVal ParamArray args() As String)
        ' The second argument is bringToForeground, left False.
        Dim e As New StartupNextInstanceEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(args), False)
        ' OnStartupNextInstance is protected, so it is reached by reflection on the running
        ' application object, which raises its StartupNextInstance handlers.
        GetType(WindowsFormsApplicationBase).GetMethod("OnStartupNextInstance", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Global.WelriTec.My.MyProject.Application, {e})
    End Sub

    <Fact>
    Public Sub SecondStartOpensPathAndCompares()
        Dim a As String = MakeDB("a.db"), b As String = MakeDB("b.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim Main As Form_Main = Global.WelriTec.My.MyProject.Forms.Form_Main
                   'Unixのパスも「/」で始まる
                   StartNextInstance(a)
                   Assert.Contains(a, Main.OpenDBList)
                   Dim before As Integer = Main.MdiChildren.OfType(Of Form_TableMatch).Count
                   UI.AnswerNextModal(DialogResult.OK)
                   StartNextInstance("/diff", a, "t", b, "t")
                   Assert.Equal(before + 1, Main.MdiChildren.OfType(Of Form_TableMatch).Count)
               End Sub)
    End Sub
End Class
