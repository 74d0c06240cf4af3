Imports System.Net
Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>
''' 各テストはビルド出力を写したプログラムのフォルダ（ファイルバージョン1.2.3.0のWelriTec.exe入り）で
''' PupAutomaticUpdate.exeを利用者と同じく起動する。更新サイトは127.0.0.1で一時フォルダのファイルを返す代わりのもの。
''' </summary>
Public Class PupAutomaticUpdateTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh copy of the build output as its program folder, with a generated
    ''' WelriTec.exe, and a loopback HttpListener that serves a second temp folder and that the
    ''' copied config points at. Serve answers on a background thread and records every requested
    ''' path in Requests, so tests can check which files were fetched and in what order. Dispose
    ''' kills any started process still running, closes the listener, which ends Serve through its
    ''' exception, and deletes both folders.
    ''' </summary>
    Private ReadOnly ProgDir As String = NewDir()
    Private ReadOnly SiteDir As String = NewDir()
    Private ReadOnly Site As New HttpListener
    Private ReadOnly Requests As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly Started As New List(Of Process)
    Private ReadOnly SiteUrl As String

    Public Sub New()
        My.Computer.FileSystem.CopyDirectory(AppDomain.CurrentDomain.BaseDirectory, ProgDir)
        ' The file version attribute is added before Save, so the version resource defined below
        ' and written by Save carries 1.2.3.0.
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("WelriTec"), AssemblyBuilderAccess.Save, ProgDir)
        ab.SetCustomAttribute(New CustomAttributeBuilder(GetType(AssemblyFileVersionAttribute).GetConstructor(New Type() {GetType(String)}), New Object() {"1.2.3.0"}))
        ab.DefineDynamicModule("WelriTec.exe", "WelriTec.exe")
        ab.DefineVersionInfoResource()
        ab.Save("WelriTec.exe")

        Dim port As New Sockets.TcpListener(IPAddress.Loopback, 0)
        port.Start()
        SiteUrl = "http://127.0.0.1:" & CType(port.LocalEndpoint, IPEndPoint).Port & "/"
        port.Stop()
        Site.Prefixes.Add(SiteUrl)
        Site.Start()
        Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
        '設定の更新サイトを代わりのサイトへ向ける
        Dim config As String = ProgDir & "/PupAutomaticUpdate.exe.config"
        ' Only that exact text is replaced, so a config without it is left unchanged; SiteUrl ends
        ' in a slash like the replaced URL, so the paths after it keep their form.
        File.WriteAllText(config, File.ReadAllText(config).Replace("https://www.toolsite.example/", SiteUrl))
    End Sub

    Private Sub Serve()
        Try
            Do
                ' GetContext blocks until a request arrives; once Dispose closes the listener it
                ' throws, and the empty Catch ends the thread.
                Dim ctx As HttpListenerContext = Site.GetContext()
                Requests.Enqueue(ctx.Request.Url.AbsolutePath)
                ' The path is appended as it is, so /debug/WelriTec/a.txt maps to
                ' SiteDir/debug/WelriTec/a.txt; a file that is not there gets 404, which the
                ' missing-file test relies on.
                Dim f As String = SiteDir & Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath)
                If File.Exists(f) Then
                    Dim b() As Byte = File.ReadAllBytes(f)
                    ctx.Response.ContentLength64 = b.Length
                    ctx.Response.OutputStream.Write(b, 0, b.Length)
                Else
                    ctx.Response.StatusCode = 404
                End If
                ctx.Response.Close()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function NewDir() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    Private Shared Function Md5Of(ByVal text As String) As String
        ' Lowercase hex of the UTF-8 bytes, 32 characters; the /c test expects the program's md5
        ' cells in exactly this form.
        Return String.Concat(System.Security.Cryptography.MD5.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(text)).Select(Function(b) b.ToString("x2")))
    End Function

    'サイトのfolderに、版1.2.4.0のwelritec2.txtと、新しいa.txtとlib\b.txt（版10.0.0.0：桁の多い版も数で比べる）・古いc.txtを載せた更新リストを置く
    Private Sub MakeSite(ByVal folder As String)
        Dim dir As String = SiteDir & "/" & folder & "/WelriTec/"
        Directory.CreateDirectory(dir & "lib")
        File.WriteAllText(SiteDir & "/" & folder & "/welritec2.txt", "1.2.4.0" & vbCrLf & SiteUrl & folder & "/WelriTec.zip" & vbCrLf)
        Dim ds As New DataSet("VersionUp")
        Dim dt As DataTable = ds.Tables.Add("FileList")
        For Each c As String In {"Version", "FileName", "md5"}
            dt.Columns.Add(c)
        Next
        ' AssertUpdated expects lib/b.txt to be replaced, and its 10000000 is above 1020300 only
        ' as a number, since as text it sorts below; c.txt at 1020300 is never fetched, as the
        ' request list shows.
        For Each f As String() In {({"1020400", "a.txt", "new a"}), ({"10000000", "lib\b.txt", "new b"}), ({"1020300", "c.txt", "old c"})}
            File.WriteAllText(dir & f(1).Replace("\", "/"), f(2))
            dt.Rows.Add(f(0), f(1), Md5Of(f(2)))
        Next
        ds.WriteXml(dir & "welritecautomaticupdate.xml")
    End Sub

    Private Function Start(ByVal exe As String, ByVal arg As String) As Process
        Dim si As New ProcessStartInfo("mono", ProgDir & "/" & exe & " " & arg) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim p As Process = Process.Start(si)
        Started.Add(p)
        Return p
    End Function

    Private Sub AssertUpdated()
        Assert.Equal("new a", File.ReadAllText(ProgDir & "/a.txt"))
        Assert.Equal("new b", File.ReadAllText(ProgDir & "/lib/b.txt"))
        Assert.False(File.Exists(ProgDir & "/c.txt"))
        Assert.False(Directory.Exists(ProgDir & "/VersionUp"))
    End Sub

    '引数なし: 新しい版のファイルをVersionUp\へ落としてmd5を確かめ、WelriTecが終わるのをTimer2で待ってから写す
    <Fact>
    Public Sub NoArgument_UpdatesOnceWelriTecHasEnded()
        MakeSite("versioncheck")
        Dim welriTec As String = SiteDir & "/WelriTec"
        ' A copy of sleep named WelriTec gives a running process called WelriTec that lasts 300
        ' seconds.
        File.Copy("/bin/sleep", welriTec)
        Dim running As Process = Process.Start(welriTec, "300")
        Started.Add(running)
        Dim pup As Process = Start("PupAutomaticUpdate.exe", "")
        ' Waits up to 300 × 100 ms, 30 seconds, for the last staged file, then 3 seconds more in
        ' which a.txt must not appear in the program folder while WelriTec runs.
        For i As Integer = 1 To 300
            If File.Exists(ProgDir & "/VersionUp/lib/b.txt") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(3000)
        Assert.False(File.Exists(ProgDir & "/a.txt"))
        running.Kill()
        ' Once WelriTec is killed, the program must copy and exit within 60 seconds.
        Assert.True(pup.WaitForExit(60000))
        AssertUpdated()
    End Sub

    '/t: 同じことをサイトのdebugフォルダに対して行う（WelriTecが動いていなければすぐ写す）
    <Fact>
    Public Sub T_UpdatesFromTheDebugFolder()
        MakeSite("debug")
        Assert.True(Start("PupAutomaticUpdate.exe", "/t").WaitForExit(60000))
        AssertUpdated()
        ' Update info first, then the list, then only the two newer files; c.txt and WelriTec.zip
        ' are never requested.
        Assert.Equal({"/debug/welritec2.txt", "/debug/WelriTec/welritecautomaticupdate.xml", "/debug/WelriTec/a.txt", "/debug/WelriTec/lib/b.txt"}, Requests.ToArray())
    End Sub

    '/t: リストにあるファイルがサイトに無ければ（md5の消された行でも）どのファイルも写さずに終わる
    <Fact>
    Public Sub T_CopiesNothingWhenAListedFileIsMissing()
        MakeSite("debug")
        Dim list As String = SiteDir & "/debug/WelriTec/welritecautomaticupdate.xml"
        Dim ds As New DataSet
        ds.ReadXml(list)
        ' Row 1 is lib\b.txt: its md5 is cleared and its file removed, so the site answers 404 for
        ' a listed file.
        ds.Tables(0).Rows(1)("md5") = DBNull.Value
        ds.WriteXml(list)
        File.Delete(SiteDir & "/debug/WelriTec/lib/b.txt")
        Assert.True(Start("PupAutomaticUpdate.exe", "/t").WaitForExit(60000))
        Assert.False(File.Exists(ProgDir & "/a.txt"))
        Assert.False(Directory.Exists(ProgDir & "/VersionUp"))
    End Sub

    '/c: Form2に落としたファイルとフォルダが行になり、保存したリストは引数なしの時に読む形、Deleteでmd5が消え、読込で戻る。中身が同じ行ではDeleteを押した行のmd5が消える
    <Fact>
    Public Sub C_MakesSavesAndLoadsTheFileList()
        File.WriteAllText(ProgDir & "/a.txt", "a")
        Directory.CreateDirectory(ProgDir & "/lib")
        File.WriteAllText(ProgDir & "/lib/b.txt", "b")
        File.WriteAllText(ProgDir & "/c.txt", "a")
        Dim driver As Process = Start("PupAutomaticUpdate.Tests.exe", "/c")
        ' Reading to the end before WaitForExit keeps a full output pipe from stalling the driver.
        Dim shown As String = driver.StandardOutput.ReadToEnd()
        Assert.True(driver.WaitForExit(60000))
        Dim rows As String = "a.txt=" & Md5Of("a") & " lib/b.txt=" & Md5Of("b")
        ' Three lines: after Delete a.txt's md5 is empty, after Button3 both md5s are back, and
        ' after the c.txt drop and Delete on row 2 only c.txt is empty although its content
        ' matches a.txt.
        Assert.Equal("a.txt= lib/b.txt=" & Md5Of("b") & vbLf & rows & vbLf & rows & " c.txt=" & vbLf, shown)
        Dim ds As New DataSet
        ds.ReadXml(ProgDir & "/list.xml")
        ' The list was saved before Delete, so both md5s are present, and every Version is 1020300
        ' while the folder's WelriTec.exe has file version 1.2.3.0.
        Assert.Equal({"1020300 a.txt " & Md5Of("a"), "1020300 lib/b.txt " & Md5Of("b")},
                     From r As DataRow In ds.Tables(0).Rows Select r("Version") & " " & r("FileName") & " " & r("md5"))
        Assert.Empty(Requests)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In Started
            If Not p.HasExited Then p.Kill()
        Next
        Site.Close()
        Directory.Delete(ProgDir, True)
        Directory.Delete(SiteDir, True)
    End Sub
End Class
