''' <summary>
''' Start screen shown over the main window while no database is open. Its buttons run the main
''' window's Open and New commands.
''' </summary>
Public Class Form_Start

    Private _IsShown As Boolean = False

    ''' <summary>
    ''' True from Show until the form is closed.
    ''' </summary>
    Public ReadOnly Property IsShown As Boolean
        Get
            Return _IsShown
        End Get
    End Property

    Private Sub Form_Start_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _IsShown = True
    End Sub

    Private Sub Form_Start_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        _IsShown = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form_Main.Menu_OpenFile.PerformClick()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form_Main.Menu_NewDB.PerformClick()
    End Sub
End Class
