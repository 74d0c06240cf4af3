' Prepares the system folder and settings database, works out the interface language from stored
' settings or the current UI culture, applies it, then shows the main form.
Imports System.Data
Imports System.IO
Imports System.Xml
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Globalization
Public Class Form_StartUP

    Private Sub Form_StartUP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myconn As New SQLiteOperation("", Module_Common.Foreign)
        If Not IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\system") Then
            MkDir(System.Windows.Forms.Application.StartupPath & "\system")
        End If
        ' A missing system file means first run, so ShowStart is set and the database is created
        ' with empty system, FilesSetting and UserVacume tables, and no stored language is read.
        If Not IO.File.Exists(Module_Common.SystemFile) Then
            ShowStart = True
            With myconn
                .CreateDB(Module_Common.SystemFile)
                .CreateTable(Module_Common.SystemFile, "system", "Attribute TEXT,Value TEXT")
                .CreateTable(Module_Common.SystemFile, "FilesSetting", "FileName TEXT,ViewType TEXT,LastUpDate TEXT")
                .CreateTable(Module_Common.SystemFile, "UserVacume", "FileName TEXT")
            End With
        Else
            Dim SysDT As DataTable = myconn.OpenTable(Module_Common.SystemFile, "settings", CStr(0), False, "").Tables(0)
            If Not SysDT Is Nothing Then
                Dim D() As DataRow = SysDT.Select("Attribute = 'Language'")
                ' Item(1) is the Value column, and only the first matching row is used.
                If D.Length > 0 Then Module_Common.Language = D(0).Item(1).ToString

            End If
        End If
        If Language = "" Then
            ' For example, "English (United States)" would then need a file of that name plus
            ' ".xml" in LanguagePath.
            Language = CultureInfo.CurrentUICulture.DisplayName
        End If
        If IO.File.Exists(Module_Common.LanguagePath & Language & ".xml") Then
            Module_Common.LoadLanguage(Module_Common.LanguagePath & Language & ".xml")
        Else
            ' Without a matching file, a default Class_Language is used.
            LanguageClass = New Class_Language
        End If
        Dim lang As String = Language
        ' ChangeLaunguage receives the Japanese name for English, and any other name passes
        ' through unchanged.
        If Language = "English" Then lang = "英語"
        ChangeLaunguage(lang)
        Form_Main.Show()
    End Sub
End Class
