' Declares part of the main form: its Dispose override, toolbar and menu items wired with
' WithEvents, and fields that track open and selected databases, selected child forms, settings
' and clipboard viewing. None of the fields is assigned here, so each starts as Nothing, False or
' zero.
Imports System.Data.SQLite
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Data.Sql
Imports System.Data
Imports System.IO.Compression
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' When disposing is False, as when called from a finalizer, managed components are not
            ' touched; the Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to each item automatically whenever a
    ''' new instance is assigned to its field.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Star As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem

    Private _SelectedForm_MyQuery As Form_MyQuery '選択されているFromがフォームならその値を格納

    Private TableTabHover As Boolean
    Private _IsView As Boolean 'ビュー表示か？

    Private viewer As MyClipboardViewer   'ClipboardViewerオブジェクト
    Public GetClipFlg As Boolean
    Private _UserVacumeFiles As List(Of String)  'バキュームを行うファイルリスト

    Private _OpenDBList As List(Of String) '現在開いているDBのPATHリスト

    Private _SelectedDB As String '現在選択されているDB
    ''' <summary>
    ''' Public, so code outside the form can read or replace this settings table; it is Nothing
    ''' until something assigns it.
    ''' </summary>
    Public FilesSetting As DataTable 'ファイルのセッティング

    Private _SelectedFrom_DataGridView As Form_DataGridView '選択されているFrom_DataGridView

    Private x As Integer
    Private w As Integer
    Private _DelFlg As Boolean

    Public OldImportFile As String

End Class
