Imports System.Threading

''' <summary>
''' Runs every test body on one UI thread, as the program runs its forms on one thread (the
''' default form instances live per thread).
''' </summary>
Public Module UI
    Private ReadOnly Queue As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each a As Action In Queue.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>Runs body on the UI thread and rethrows what it throws.</summary>
    Public Sub Run(ByVal body As Action)
        Dim err As Exception = Nothing
        Using done As New ManualResetEventSlim
            Queue.Add(Sub()
                          Try
                              body()
                          Catch ex As Exception
                              err = ex
                          Finally
                              done.Set()
                          End Try
                      End Sub)
            done.Wait()
        End Using
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    Private Started As Boolean

    ''' <summary>
    ''' Starts the program once, as its start does (Form_StartUP, which shows Form_Main), with a new
    ''' system\system.db. Call it inside Run.
    ''' </summary>
    Public Sub StartProgram()
        If Started Then Exit Sub
        Started = True
        If File.Exists(Module_Common.SystemFile) Then File.Delete(Module_Common.SystemFile)
        ' The test host's own arguments reach Form_Main_Load as file names: their
        ' "not found" messages are closed.
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                    If f.Modal Then f.DialogResult = DialogResult.OK
                                Next
                            End Sub
        tm.Start()
        Global.WelriTec.My.MyProject.Forms.Form_StartUP.Show()
        Pump()
        tm.Stop()
    End Sub

    ''' <summary>Lets the forms handle their pending messages.</summary>
    Public Sub Pump(Optional ByVal times As Integer = 20)
        For i As Integer = 1 To times
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>Closes the next message box (or other modal form) that opens, so a test is not held.</summary>
    Public Sub AnswerNextModal(ByVal result As DialogResult)
        OnModal(Function(f) True, Sub(f) f.DialogResult = result)
    End Sub

    ''' <summary>Does act on the next modal form that opens and that pick chooses.</summary>
    Public Sub OnModal(ByVal pick As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.Modal AndAlso f.Visible AndAlso pick(f) Then
                                        tm.Stop()
                                        act(f)
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub
End Module
