''' <summary>
''' Checks a remote version text for a newer release and downloads each newer file listed in an XML
''' manifest into a VersionUp staging folder under the startup directory, checking each file against
''' its md5 when one is given. It then copies the staged files over the install. Form1_Load builds
''' the URLs from the chosen base folder before Form1_Shown uses them. If the main process is still
''' running, Timer2 polls GetPupAndVup until it exits. Button1's caption selects what a click does,
''' and FormClosing removes the staging folder.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Twelve frames that Timer1 cycles through to animate the tray icon; cnt indexes into them.
    ''' </summary>
    Dim kurukuruIcons() As Icon = {My.Resources.kurukuru__1_, My.Resources.kurukuru__2_, _
                                  My.Resources.kurukuru__3_, My.Resources.kurukuru__4_, _
                                  My.Resources.kurukuru__5_, My.Resources.kurukuru__6_, _
                                  My.Resources.kurukuru__7_, My.Resources.kurukuru__8_, _
                                  My.Resources.kurukuru__9_, My.Resources.kurukuru__10_, _
                                  My.Resources.kurukuru__11_, My.Resources.kurukuru__12_}
    ''' <summary>
    ''' Current frame index, kept within 0..11 by Timer1_Tick.
    ''' </summary>
    Dim cnt As Integer = 0
    Dim NewVerFolder As String = My.Settings.NewVerFolder
    Dim NewVerUrl As String
    Dim FileListURL As String
    Dim FileURL As String
    ''' <summary>
    ''' Set only by the /c argument; makes Form1_Shown return before any network work.
    ''' </summary>
    Dim MenteFlg As Boolean = False
    Dim StrNewVer As String
    Dim ZipURL As String
    ''' <summary>
    ''' Staging folder for downloaded files; VersionUp copies from it and Form1_FormClosing deletes
    ''' it.
    ''' </summary>
    Dim VupFolder As String = Application.StartupPath & "\VersionUp"
    ''' <summary>
    ''' Counts Timer1 ticks while the close countdown is showing.
    ''' </summary>
    Dim CloseTime As Integer = 0

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        NotifyIcon1.Icon = kurukuruIcons(cnt)
        cnt = cnt + 1
        If Button1.Text.StartsWith("閉じる") Then
            CloseTime += 1
            ' CInt rounds halves to even, so CloseTime 15 gives 1.5, rounds to 2, and shows 4.
            Button1.Text = "閉じる(" & 6 - CInt(CloseTime / 10) & ")"
            ' The form closes on the 61st countdown tick, whatever the Timer1 interval is.
            If CloseTime > 60 Then
                Me.Close()
            End If
        End If
        ' Resetting after the increment keeps cnt at 11 or below, so the next tick's array index
        ' stays in range.
        If cnt > 11 Then
            cnt = 0
        End If

    End Sub

    Private Sub Form1_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any deletion error is swallowed so closing always proceeds.
        If IO.Directory.Exists(VupFolder) Then
            Try
                IO.Directory.Delete(VupFolder, True)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub Form1_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Dim wc As System.Net.WebClient
        Dim doc As String
        If MenteFlg Then
            Exit Sub
        End If

        If My.Computer.Network.IsAvailable Then
            wc = New System.Net.WebClient()
            ' A fixed code page is used to decode the version text.
            wc.Encoding = System.Text.Encoding.GetEncoding(&H3A4)

            doc = ""
            Try
                ' Any download failure becomes an empty string, which closes the form below.
                doc = wc.DownloadString(NewVerUrl)
            Catch ex As Exception
                doc = ""
            End Try
            wc.Dispose()
            If doc = "" Then
                Me.Close()
                Exit Sub
            Else
                ' The first line of the version text is the version and the second is a URL. Fewer
                ' than two lines would throw here.
                StrNewVer = Split(doc, vbCrLf)(0)
                ZipURL = Split(doc, vbCrLf)(1)
            End If

            Dim IntNewVer As Integer = ChangeVer2Int(StrNewVer)
            Dim paseVer As Integer = GetVersion(Application.StartupPath & "\WelriTec.exe")
            ' Only a strictly greater remote version starts a download; equal or lower shows the
            ' up-to-date message and starts the close countdown.
            If IntNewVer > paseVer Then
                Dim XmlFileName As String = Application.StartupPath & "\welritecautomaticupdate.xml"
                NotifyIcon1.Text = "更新ファイルをダウンロードしています..."
                ' A stale manifest is removed first, so the existence check after the download
                ' shows whether this download succeeded.
                If IO.File.Exists(XmlFileName) Then
                    IO.File.Delete(XmlFileName)
                End If
                ' DownLoadFile swallows errors, so success is judged only by the file existing.
                DownLoadFile(FileListURL, XmlFileName)
                If Not IO.File.Exists(XmlFileName) Then
                    SetErrorMsg("ダウンロードが正しく完了しませんでした。")
                    Button1.Text = "ダウンロードサイトを開く"
                    ProgressBar1.Value = 100
                    Exit Sub
                End If

                Dim ds As New DataSet
                ds.ReadXml(XmlFileName)
                If IO.Directory.Exists(VupFolder) = False Then
                    MkDir(VupFolder)
                End If

                Dim i As Integer = 0
                ' Rows are assumed to have FileName and Version columns; md5 is optional per row.
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim file As String = dr("FileName").ToString
                    Dim ver As String = dr("Version").ToString

                    Label1.Text = "ダウンロード中...." & vbCrLf & vbCrLf & file
                    i = i + 1
                    ' Percent of rows processed; for example, row 3 of 4 gives 75.
                    ProgressBar1.Value = i / ds.Tables(0).Rows.Count * 100
                    ' Lets the label and progress bar repaint during this synchronous loop.
                    System.Windows.Forms.Application.DoEvents()

                    ' Only entries newer than the installed executable's version are downloaded;
                    ' the rest are skipped.
                    If paseVer < ver Then
                        Dim DLDir As String = VupFolder & "\" & Replace(dr("FileName"), "/", "\")
                        ' Rejects manifest names that resolve outside the staging folder, such as
                        ' ones containing "..".
                        If Not IsInsideFolder(VupFolder, DLDir) Then
                            SetErrorMsg("ダウンロードが正しく完了しませんでした。")
                            Button1.Text = "ダウンロードサイトを開く"
                            ProgressBar1.Value = 100
                            Exit Sub
                        End If
                        If IO.File.Exists(DLDir) Then
                            IO.File.Delete(DLDir)
                        End If
                        DownLoadFile(FileURL & file, DLDir)
                        ' A missing file after the download means the download failed, and
                        ' processing stops with an error.
                        If Not IO.File.Exists(DLDir) Then
                            SetErrorMsg("ダウンロードが正しく完了しませんでした。")
                            Button1.Text = "ダウンロードサイトを開く"
                            ProgressBar1.Value = 100
                            Exit Sub
                        End If
                        ' The check is skipped when md5 is null or empty. The string comparison is
                        ' exact, so the case of the hex digits must match GetMD5's output.
                        If dr("md5") Is System.DBNull.Value = False AndAlso dr("md5").ToString <> "" Then

                            Dim dlMD5 As String = GetMD5(DLDir)

                            Dim MD5 As String = dr("md5")
                            If dlMD5 <> MD5 Then
                                SetErrorMsg("ダウンロードが正しく完了しませんでした。")
                                Button1.Text = "ダウンロードサイトを開く"
                                ProgressBar1.Value = 100
                                Exit Sub
                            End If
                        End If
                    End If
                Next

                ' Files are applied at once only when the main process is not running; otherwise
                ' applying is deferred to Timer2.
                If GetWelriTec() = False Then
                    Dim err As String = VersionUp()
                    If err = "" Then
                        setOKMsg()
                    Else
                        SetErrorMsg(err)
                    End If
                Else
                    If Me.Opacity = 0 Then
                        NotifyIcon1.BalloonTipIcon = ToolTipIcon.Info
                        NotifyIcon1.BalloonTipTitle = "バージョンアップ"
                        NotifyIcon1.BalloonTipText = "最新版の更新の準備が整いました。" & "WelriTecの終了後バージョンアップを開始します。"
                        NotifyIcon1.ShowBalloonTip(5000)
                    Else
                        Label1.Text = "更新の準備が整いました。" & "WelriTecの終了後バージョンアップを開始します。"

                    End If

                    ' Stops the icon animation and starts polling for the main process to exit.
                    Me.Timer1.Enabled = False
                    Me.Timer2.Enabled = True
                End If

            Else
                Label1.Text = "お使いのWelriTecは最新です。"
                Button1.Text = "閉じる"
            End If
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Called on each Timer2 tick. Polling stops only when the process is gone, and Timer2 is
    ''' disabled before copying, so the copy runs once.
    ''' </summary>
    Private Sub GetPupAndVup()
        If GetWelriTec() = False Then
            Label1.Text = "バージョンアップをしています。。。。"
            Me.Timer2.Enabled = False
            Dim err As String = VersionUp()
            If err = "" Then
                setOKMsg()
            Else
                SetErrorMsg(err)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Button1's new caption makes the next click launch the updated program. The balloon title set
    ''' here makes BalloonTipClosed close the form.
    ''' </summary>
    Private Sub setOKMsg()
        Timer1.Enabled = False
        Timer2.Enabled = False

        Me.PictureBox1.Image = My.Resources.kurukuru48

        Label1.Text = "バージョンアップが完了しました。" & vbCrLf & "最新版のWelriTecが利用可能です。"
        Button1.Text = "WelriTecを起動"
        If Me.Opacity = 0 Then
            NotifyIcon1.BalloonTipIcon = ToolTipIcon.Info
            NotifyIcon1.BalloonTipTitle = "バージョンアップ完了"
            NotifyIcon1.BalloonTipText = "バージョンアップが完了しました。" & vbCrLf & "最新版のWelriTecが利用可能です。"
            NotifyIcon1.ShowBalloonTip(4000)
        End If
    End Sub

    ''' <summary>
    ''' The error balloon icon set here makes NotifyIcon1_BalloonTipClosed close the form when the
    ''' balloon closes.
    ''' </summary>
    Private Sub SetErrorMsg(ByVal msg As String)
        Me.PictureBox1.Image = My.Resources.kurubatu48

        Label1.Text = msg & vbCrLf & "サイトから最新版をダウンロードしてください。"
        If Me.Opacity = 0 Then
            NotifyIcon1.BalloonTipIcon = ToolTipIcon.Error
            NotifyIcon1.BalloonTipTitle = "バージョンアップ失敗"
            NotifyIcon1.BalloonTipText = msg & vbCrLf & "サイトより最新版のWelriTecがダウンロードしてください。"
            NotifyIcon1.ShowBalloonTip(8000)
        End If
    End Sub


    Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'コマンドライン引数を配列に格納する
        Dim cmds As String() = System.Environment.GetCommandLineArgs()

        ' Only the first argument is examined. No argument hides the form so the update runs
        ' silently with tray feedback only.
        If cmds.Length > 1 Then

            ' /c hides this form, shows Form2 and sets MenteFlg so that no update check runs.
            If cmds(1) = "/c" Then
                Timer1.Enabled = False
                MenteFlg = True
                Me.Opacity = 0
                Form2.Show()
            ElseIf cmds(1) = "/v" Then
                Me.Opacity = 1
            ElseIf cmds(1) = "/t" Then
                NewVerFolder = My.Settings.DebugVerFolder
            End If
        Else
            Me.Opacity = 0
        End If

        ' NewVerFolder must end with a URL separator, because the names are appended directly.
        NewVerUrl = NewVerFolder & "welritec2.txt"
        FileListURL = NewVerFolder & "WelriTec/welritecautomaticupdate.xml"
        FileURL = NewVerFolder & "WelriTec/"

        ' Places the window in the bottom-right corner of the primary screen's working area.
        Me.Location = New System.Drawing.Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)

    End Sub

    ''' <summary>
    ''' Creates the target folder first, then downloads. Errors are discarded, and callers detect
    ''' failure by checking whether the file exists.
    ''' </summary>
    Public Sub DownLoadFile(ByVal DownLoadFileName As String, ByVal saveFile As String)
        ' Manifest names may use either separator, so the URL is normalised to forward slashes.
        DownLoadFileName = Replace(DownLoadFileName, "\", "/")
        Try
            '保存先のフォルダがなければ作成する
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(saveFile)))
            ' No progress UI, 60-second timeout, and any existing file is overwritten.
            My.Computer.Network.DownloadFile(DownLoadFileName, saveFile, "", "", False, 60000, True)
        Catch ex As Exception
        End Try
    End Sub

    Private Function IsInsideFolder(ByVal baseFolder As String, ByVal path As String) As Boolean
        Try
            ' A trailing separator is forced so that a sibling such as "VersionUp2" does not match
            ' "VersionUp" as a prefix.
            Dim basePath As String = IO.Path.GetFullPath(baseFolder).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            Dim fullPath As String = IO.Path.GetFullPath(path)
            ' For example, "VersionUp\..\x.dll" resolves to the parent folder and returns False.
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when any process named "WelriTec" exists.
    ''' </summary>
    Public Function GetWelriTec() As Boolean
        Dim ps() As Process = Process.GetProcessesByName("WelriTec")
        If ps.Length > 0 Then

            Return True
        End If
        Return False
    End Function

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start("https://www.toolsite.example/release.html")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Copies subfolders first and then top-level files, overwriting existing ones. The first
    ''' failure returns that exception's message and leaves earlier copies in place. An empty string
    ''' means success.
    ''' </summary>
    Private Function VersionUp() As String
        If IO.Directory.Exists(VupFolder) Then
            Dim dname As String
            For Each dname In IO.Directory.GetDirectories(VupFolder)
                ' Each staged subfolder is merged into the same-named folder under the startup
                ' directory.
                Dim curDir As String = Application.StartupPath & "\" & System.IO.Path.GetFileName(dname)
                Try
                    My.Computer.FileSystem.CopyDirectory(dname, curDir, True)
                Catch ex As Exception
                    VersionUp = ex.Message
                    Exit Function
                End Try
            Next
            For Each fname As String In System.IO.Directory.GetFiles(VupFolder, "*.*", System.IO.SearchOption.TopDirectoryOnly)

                Dim curFile As String = Application.StartupPath & "\" & System.IO.Path.GetFileName(fname)
                Try
                    My.Computer.FileSystem.CopyFile(fname, curFile, True)
                Catch ex As Exception
                    VersionUp = ex.Message
                    Exit Function
                End Try
            Next
        Else
            ' A missing staging folder is reported as a download failure.
            Return "ダウンロードに失敗しました。"
        End If
        Return ""
    End Function

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        GetPupAndVup()
    End Sub

    ''' <summary>
    ''' Button1's caption set elsewhere decides the action, so those caption strings must match
    ''' exactly.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If Button1.Text = "非表示" Then
            Me.Opacity = 0
        ElseIf Button1.Text = "WelriTecを起動" Then
            ' Monoは「\」入りのパスで起動したexeの.config（DLLの割り当て）を読まないため、区切りは環境のものにする
            Process.Start(IO.Path.Combine(Application.StartupPath, "WelriTec.exe"))
            Me.Close()
        ElseIf Button1.Text.StartsWith("閉じる") Then
            Me.Close()

        ElseIf Button1.Text = "ダウンロードサイトを開く" Then
            Try
                Process.Start("https://www.toolsite.example/software.html")
                Me.Close()

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        Else
            MsgBox("未知の処理です。", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Closes only after an error balloon or the completion balloon; the "ready" balloon leaves the
    ''' form running for Timer2.
    ''' </summary>
    Private Sub NotifyIcon1_BalloonTipClosed(sender As System.Object, e As System.EventArgs) Handles NotifyIcon1.BalloonTipClosed
        If NotifyIcon1.BalloonTipIcon = ToolTipIcon.Error OrElse NotifyIcon1.BalloonTipTitle = "バージョンアップ完了" Then
            Me.Close()
        End If
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' Double-clicking the tray icon reveals a form hidden by Opacity 0.
        Me.Opacity = 1
    End Sub
End Class
