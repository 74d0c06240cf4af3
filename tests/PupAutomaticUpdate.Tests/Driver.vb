Imports System.Reflection

''' <summary>
''' テストが子プロセスとしてプログラムのフォルダで起動する（Application.StartupPathがそのフォルダになる）。
''' プログラム本体を同じ引数で動かし、その間Timerで、開いたForm2を利用者のように操作して結果を標準出力に書く。
''' </summary>
Module Driver
    '次に開くファイルダイアログで選ぶファイル
    Private Answer As String

    ''' <summary>
    ''' Runs the program's own entry point with the same arguments on this thread, while two Windows
    ''' Forms timers act as the user; they tick only while that entry point pumps messages. The 300
    ''' ms timer finds any modal form, types Answer into its active control and presses its accept
    ''' button, so a dialog opened by a click is answered with the path set just before that click.
    ''' The 500 ms timer waits for Form2 and runs UseForm2 once, which feeds Form2 input and prints
    ''' the grid's rows after each step.
    ''' </summary>
    Sub Main(ByVal args() As String)
        Dim dialogs As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler dialogs.Tick, Sub()
                                     Dim dlg As Form = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                     If dlg Is Nothing Then Exit Sub
                                     dlg.ActiveControl.Text = Answer
                                     dlg.AcceptButton.PerformClick()
                                 End Sub
        Dim started As Boolean = False
        Dim user As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler user.Tick, Sub()
                                  Dim f2 As Form2 = Application.OpenForms.OfType(Of Form2)().FirstOrDefault()
                                  If started OrElse f2 Is Nothing Then Exit Sub
                                  ' The flag is set before UseForm2 because the clicks inside it
                                  ' run nested modal loops in which this timer keeps ticking;
                                  ' without it UseForm2 would start again.
                                  started = True
                                  UseForm2(f2)
                              End Sub
        ' The array is wrapped so that all of args arrives as the entry point's single parameter
        ' instead of being spread over several.
        GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, New Object() {args})
    End Sub

    Private Sub UseForm2(ByVal f2 As Form2)
        Dim dir As String = Application.StartupPath
        Dim grid As DataGridView = f2.Controls("DataGridView1")
        Raise(f2, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {dir & "/a.txt", dir & "/lib"}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Answer = dir & "/list.xml"
        Click(f2, "Button1")
        grid.CurrentCell = grid.Rows(0).Cells("md5")
        Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Console.WriteLine(Rows(grid))
        Click(f2, "Button3")
        Console.WriteLine(Rows(grid))
        '中身が同じファイルを足し、後の行のmd5でDeleteを押す
        Raise(f2, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {dir & "/c.txt"}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        grid.CurrentCell = grid.Rows(2).Cells("md5")
        Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Console.WriteLine(Rows(grid))
        f2.Close()
    End Sub

    Private Sub Click(ByVal f As Form, ByVal name As String)
        Dim b As Button = f.Controls(name)
        b.PerformClick()
    End Sub

    '利用者の操作と同じく、コントロールのOn…メソッドからイベントを起こす
    Private Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        ' GetMethod matches the exact runtime type of e, so e must be the very type that the On
        ' method declares.
        c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    Private Function Rows(ByVal grid As DataGridView) As String
        Return String.Join(" ", From r As DataGridViewRow In grid.Rows Select r.Cells("FileName").Value & "=" & r.Cells("md5").Value.ToString())
    End Function
End Module
