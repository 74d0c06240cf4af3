Imports System.Net
Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>
''' ヘルプ・バージョン情報・最新版の確認。更新サイトは127.0.0.1で一時フォルダのファイルを返す代わりのもの
''' （設定NewVerFolderとUpdaterFolderをそこへ向ける）。
''' </summary>
Public Class HelpAndVersionTests
    Implements IDisposable

    ''' <summary>
    ''' Temporary folder that acts as the site's root; a request path such as
    ''' /versioncheck/welritec2.txt is served from the file at that same path under it.
    ''' </summary>
    Private ReadOnly SiteDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly Site As New HttpListener
    ''' <summary>
    ''' The serving thread queues every requested path, so tests can check afterwards which files
    ''' the program asked for.
    ''' </summary>
    Private ReadOnly Requests As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly SiteUrl As String
    ''' <summary>
    ''' Help, release notes and the downloaded updater are placed beside the program, and Dispose
    ''' removes them from here.
    ''' </summary>
    Private ReadOnly Beside As String = Application.StartupPath

    Public Sub New()
        ' Binding to port 0 lets the system choose a free loopback port; the listener is stopped
        ' right away so that HttpListener can take the same port.
        Dim port As New Sockets.TcpListener(IPAddress.Loopback, 0)
        port.Start()
        SiteUrl = "http://127.0.0.1:" & CType(port.LocalEndpoint, IPEndPoint).Port & "/"
        port.Stop()
        Site.Prefixes.Add(SiteUrl)
        Site.Start()
        Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
        ' Both settings point at the same versioncheck folder, so version files and the updater
        ' folder are both looked up under one place on the local site.
        Global.WelriTec.My.MySettings.Default("NewVerFolder") = SiteUrl & "versioncheck/"
        Global.WelriTec.My.MySettings.Default("UpdaterFolder") = SiteUrl & "versioncheck/"
        ' The updater test saves its generated program into this folder, and the site then serves
        ' it from there.
        Directory.CreateDirectory(SiteDir & "/versioncheck/PupAutomaticUpdate")
    End Sub

    Private Sub Serve()
        Try
            Do
                ' GetContext blocks until a request comes; once Dispose closes the listener it
                ' throws, and the empty Catch ends the loop and the thread quietly.
                Dim ctx As HttpListenerContext = Site.GetContext()
                Requests.Enqueue(ctx.Request.Url.AbsolutePath)
                ' The URL path is appended to the folder as it is, so a file that is not there
                ' gives a 404 rather than an exception.
                Dim f As String = SiteDir & ctx.Request.Url.AbsolutePath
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

    '版ファイル（1行目が版、2行目がアドレス。PupAutomaticUpdateと同じくCR LF区切り）を置く
    Private Sub PutVersion(ByVal name As String, ByVal ver As String)
        ' The second line always points at WelriTec.zip on this site, and the edition check
        ' reports that line as the download address.
        File.WriteAllText(SiteDir & "/versioncheck/" & name & ".txt", ver & vbCrLf & SiteUrl & "versioncheck/WelriTec.zip" & vbCrLf)
    End Sub

    'プログラムの版（.vbprojのVersion）の、i番目の番号を1つ上げた版
    Private Shared Function NewerVersion(Optional ByVal i As Integer = 0) As String
        Dim parts() As String = Split(FileVersionInfo.GetVersionInfo(GetType(Form_Main).Assembly.Location).FileVersion, ".")
        parts(i) = CStr(CInt(parts(i)) + 1)
        Return Join(parts, ".")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the listener stops the serving thread; the update flag is reset because the
        ' program and later tests share it.
        Site.Close()
        VerUpFlg = False
        If Directory.Exists(Beside & "/help") Then Directory.Delete(Beside & "/help", True)
        ' File.Delete does nothing when the file is absent, so tests that never created these
        ' files also pass through here.
        For Each f As String In {"/release.html", "/PupAutomaticUpdate.exe"}
            File.Delete(Beside & f)
        Next
    End Sub

    <Fact>
    Public Sub HelpReleaseNotesAndHomePageAreHandedToTheSystem()
        UI.Run(Sub()
                   UI.StartProgram()
                   'ビルドがプログラムの横に置くヘルプと更新履歴
                   Directory.CreateDirectory(Beside & "/help")
                   ' The copies come from the test output folder and overwrite any left by an
                   ' earlier test.
                   File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "help/index.html"), Beside & "/help/index.html", True)
                   File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "release.html"), Beside & "/release.html", True)
                   Dim Main As Form_Main = Global.WelriTec.My.MyProject.Forms.Form_Main
                   For Each m As ToolStripMenuItem In {Main.Menu_HTMLHelp, Main.Menu_History, Main.Menu_GoHP}
                       'ここのMonoには.htmlやURLを開くプログラムがなく、Process.Startが例外を返す（ファイルが無ければメッセージになる）
                       Assert.IsType(Of ComponentModel.Win32Exception)(Record.Exception(AddressOf m.PerformClick))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutBoxShowsVersionAndSQLiteVersion()
        UI.Run(Sub()
                   UI.StartProgram()
                   ' Stays Nothing if the About box never appears, so the asserts below would
                   ' throw on it.
                   Dim shown() As String = Nothing
                   ' The About box blocks PerformClick while it is open, so a UI timer polls for
                   ' it, reads both labels and closes it to let the click return.
                   Dim tm As New Timer With {.Interval = 100}
                   AddHandler tm.Tick, Sub()
                                           Dim ab As AboutBox = Application.OpenForms.OfType(Of AboutBox)().FirstOrDefault()
                                           If ab Is Nothing OrElse Not ab.Visible Then Exit Sub
                                           tm.Stop()
                                           shown = {ab.LabelVersion.Text, ab.Label8.Text}
                                           ab.Close()
                                       End Sub
                   tm.Start()
                   Global.WelriTec.My.MyProject.Forms.Form_Main.Menu_Version.PerformClick()
                   Assert.Equal(Global.WelriTec.My.MyProject.Application.Info.Version.ToString, shown(0))
                   ' The second label must look like a three-part version that begins with 3, as
                   ' in 3.45.1.
                   Assert.Matches("^3\.\d+\.\d+$", shown(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckEditionFindsTheNewerVersionOnTheSite()
        ' welritec2.txt announces a version one above the program's first number, so the check
        ' must see it as newer.
        PutVersion("welritec2", NewerVersion())
        UI.Run(Sub()
                   UI.StartProgram()
                   ' The next modal that the check opens is answered No; the asserts below run
                   ' after UI.Run returns.
                   UI.AnswerNextModal(DialogResult.No)
                   Global.WelriTec.My.MyProject.Forms.Form_Main.Menu_CheckEdition.PerformClick()
               End Sub)
        Assert.Contains("/versioncheck/welritec2.txt", Requests)
        ' The address is the second line of the version file written by PutVersion.
        Assert.Equal(SiteUrl & "versioncheck/WelriTec.zip", NewApplicationURL)
    End Sub

    <Fact>
    Public Sub CheckNewSeesANewerLastPart()
        '最後の番号だけが新しい版も新しい（ProductVersionに「+コミット」が付くと4つ目の番号が比べられない）
        PutVersion("welritec2", NewerVersion(3))
        Assert.True(CheckNew("welritec2", ""))
    End Sub

    <Fact>
    Public Sub Timer2DownloadsAndStartsTheUpdater()
        PutVersion("welritec2", NewerVersion())
        ' The updater is given a low version, 1.0.0.0.
        PutVersion("update", "1.0.0.0")
        '代わりの更新プログラム：起動されると印のファイルを書く
        Dim mark As String = SiteDir & "/started"
        ' The folder argument is the site's PupAutomaticUpdate folder, so the Save below writes
        ' the exe where the site serves it.
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("PupAutomaticUpdate"), AssemblyBuilderAccess.Save, SiteDir & "/versioncheck/PupAutomaticUpdate")
        Dim tb = ab.DefineDynamicModule("PupAutomaticUpdate.exe", "PupAutomaticUpdate.exe").DefineType("P")
        Dim mb = tb.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static)
        Dim il = mb.GetILGenerator()
        ' The emitted Main takes no arguments and amounts to File.WriteAllText(mark, "").
        il.Emit(OpCodes.Ldstr, mark)
        il.Emit(OpCodes.Ldstr, "")
        il.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        tb.CreateType()
        ' Setting the entry point makes the saved module a runnable exe.
        ab.SetEntryPoint(mb)
        ab.Save("PupAutomaticUpdate.exe")
        UI.Run(Sub()
                   UI.StartProgram()
                   Dim Main As Form_Main = Global.WelriTec.My.MyProject.Forms.Form_Main
                   VerUpFlg = True
                   Main.Timer2.Enabled = True
                   ' Timer2 turns itself off after its run; the loop gives it up to 50 pumps of 10
                   ' ms.
                   For i As Integer = 1 To 50
                       If Not Main.Timer2.Enabled Then Exit For
                       UI.Pump(10)
                   Next
                   Assert.Equal("最新版 version:" & NewerVersion() & " が公開されています。", Main.ToolBtn_GetEdition.Text)
               End Sub)
        ' The copy beside the program must match the served exe byte for byte.
        Assert.Equal(File.ReadAllBytes(SiteDir & "/versioncheck/PupAutomaticUpdate/PupAutomaticUpdate.exe"), File.ReadAllBytes(Beside & "/PupAutomaticUpdate.exe"))
        ' The mark may appear only after this point, so it is polled every 100 ms for up to 10
        ' seconds.
        For i As Integer = 1 To 100
            If File.Exists(mark) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(File.Exists(mark))
    End Sub
End Class
