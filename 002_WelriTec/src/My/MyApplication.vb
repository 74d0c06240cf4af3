' Handles a later launch of the single-instance application by reading that launch's command line
' and acting inside the instance that is already running. The first argument selects the action: a
' file path opens a database, "/mdb" converts files, and "/diff" shows a comparison. Other
' switches either click Form_Main menu items or vacuum a chosen SQLite file. Helpers such as
' AutoMDB2SQLite and ShowMatchTable receive a copy of the arguments shifted up one slot.
Imports System
Imports System.IO
Imports Microsoft.Win32
Imports System.Windows.Forms

Namespace My
    Partial Friend Class MyApplication
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            If e.CommandLine.Count > 0 Then
                ' C has Count+1 elements, and slot 0 stays empty so the forwarded arguments sit at
                ' 1..Count. For example, ("/diff","a","b") becomes ("", "/diff", "a", "b").
                Dim C(e.CommandLine.Count) As String
                C(0) = ""
                For i As Integer = 0 To e.CommandLine.Count - 1
                    C(i + 1) = e.CommandLine(i)
                Next
                ' Any first argument without a leading "/", or naming an existing file (a Unix path
                ' also starts with "/"), is treated as a file path.
                If e.CommandLine(0).StartsWith("/") = False OrElse IO.File.Exists(e.CommandLine(0)) Then
                    Dim FileName = e.CommandLine(0)
                    ' A .lnk shortcut is replaced by the path GetRealPath returns, and that path
                    ' is used both for the open check and for opening.
                    If FileName.ToLower.EndsWith(".lnk") Then FileName = GetRealPath(FileName)
                    ' CheckOpened is first called with False only to test; on Yes it is called
                    ' again with True before OpenDB reopens the file.
                    If CheckOpened(FileName, False) Then
                        If MsgBox(FileName & "はすでに開かれています。" & vbCrLf & "再読み込みをしますか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            CheckOpened(FileName, True)
                            OpenDB(FileName, "", True, "")
                        End If
                    Else
                        OpenDB(FileName, "", True, "")
                    End If
                ElseIf e.CommandLine(0).StartsWith("/mdb") Then
                    ' "/mdb" alone lets the user pick one file for ConversionFile; with more
                    ' arguments the whole shifted array goes to AutoMDB2SQLite.
                    If e.CommandLine.Count = 1 Then
                        Dim ofd As New OpenFileDialog()
                        ofd.Filter = "変換可能ファイル(*.accdb;*.mdb;*.xls;*.xlsx;*.xml;*.mdf;*.fdb)|*.accdb;*.mdb;*.xls;*.xlsx;*.xml;*.mdf;*.fdb|すべてのファイル(*.*)|*.*"
                        If ofd.ShowDialog() <> DialogResult.Cancel Then
                            ConversionFile(ofd.FileName)
                        End If
                    Else
                        AutoMDB2SQLite(C, True)
                        ' InStr returns 0 when "-o" is absent from the first argument; otherwise
                        ' C(3), the third forwarded argument, is opened after the conversion.
                        If InStr(C(1), "-o") <> 0 Then
                            OpenDB(C(3), "", True, "")
                        End If
                    End If

                ElseIf e.CommandLine(0).StartsWith("/diff") Then
                    ShowMatchTable(C)

                ElseIf C(1).StartsWith("/openfile") Then
                    Form_Main.Menu_OpenFile.PerformClick()
                ElseIf C(1).StartsWith("/copyopen") Then
                    Form_Main.ToolStripMenuItem9.PerformClick()
                ElseIf C(1).StartsWith("/vacuum") Then
                    Dim FileOpen As New OpenFileDialog
                    FileOpen.Filter = OpenSQLiteExp
                    If FileOpen.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                        Dim SQLOpe As New SQLiteOperation("", Foreign)
                        Dim Before = New System.IO.FileInfo(FileOpen.FileName)
                        ' Sizes count 1000 bytes per KB and 1000 KB per MB, so 2,500,000 bytes
                        ' gives 2500 KB, which exceeds 1000 and displays as "2.50MB".
                        Dim fBefore = Math.Round(Before.Length / 1000, 2)
                        Dim fBeforeB As String = ""
                        If fBefore > 1000 Then
                            fBeforeB = Format((fBefore / 1000), "#0.00") & "MB"
                        Else
                            fBeforeB = Format(fBefore, "#0.00") & "KB"
                        End If

                        ' The file is measured before and after Vacuum on the same path so the
                        ' message can show both sizes.
                        If SQLOpe.Vacuum(FileOpen.FileName) Then
                            Dim FileInf = New System.IO.FileInfo(FileOpen.FileName)
                            Dim fLength = Math.Round(FileInf.Length / 1000, 2)
                            Dim fLengthB As String = ""
                            If fBefore > 1000 Then
                                fLengthB = Format((fLength / 1000), "#0.00") & "MB"
                            Else
                                fLengthB = Format(fLength, "#0.00") & "KB"
                            End If
                            MsgBox(FileOpen.FileName & "を最適化しました。" & vbCrLf & "最適化前：" & fBeforeB & vbCrLf & "最適化後：" & fLengthB, MsgBoxStyle.Information)
                        Else
                            MsgBox("最適化できませんでした。", MsgBoxStyle.Information)
                        End If

                    End If
                ElseIf C(1).StartsWith("/runsql") Then
                    Form_Main.ToolStripMenuItem14.PerformClick()
                End If
            End If
        End Sub

    End Class

End Namespace
