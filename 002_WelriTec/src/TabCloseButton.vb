''' <summary>
''' The close button laid over the right end of tab Index of a TabuControl. It sits in the
''' TabuControl's ParentControl and follows the tab as the control lays out and is redrawn (Mono
''' works out the tab bounds only after a removed page's layout). Selected shows
''' whether its tab is the selected one (CloseButtonImage_EnableTrue) or not (EnableFalse).
''' </summary>
Public Class TabCloseButton
    Inherits Control

    Public Event TabCloseClick(ByVal sender As Object)

    Private _Tabu As TabuControl
    Private _Index As Integer
    Private _Selected As Boolean = False

    Public Sub New(ByVal Tabu As TabuControl, ByVal Index As Integer)
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or _
                    ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.BackColor = Color.Transparent
        Me.Size = New Size(14, 14)
        Me.Cursor = Cursors.Hand
        _Tabu = Tabu
        _Index = Index
        AddHandler _Tabu.SelectedIndexChanged, AddressOf Tabu_Changed
        AddHandler _Tabu.Layout, AddressOf Tabu_Layout
        AddHandler _Tabu.LocationChanged, AddressOf Tabu_Changed
        AddHandler _Tabu.Invalidated, AddressOf Tabu_Changed
    End Sub

    Public ReadOnly Property Index As Integer
        Get
            Return _Index
        End Get
    End Property

    Public Property Selected As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
            Me.Invalidate()
        End Set
    End Property

    Private Sub Tabu_Changed(ByVal sender As Object, ByVal e As EventArgs)
        If _Index < _Tabu.TabCount Then
            Me.Selected = (_Tabu.SelectedIndex = _Index)
            SetLocation()
        End If
    End Sub

    Private Sub Tabu_Layout(ByVal sender As Object, ByVal e As LayoutEventArgs)
        Tabu_Changed(sender, e)
    End Sub

    ''' <summary>
    ''' Right end of the tab, centred in its height; a selected tab with Normal appearance stands
    ''' two pixels higher. The parent must hold the TabuControl.
    ''' </summary>
    Private Sub SetLocation()
        If Me.Parent Is Nothing OrElse _Index >= _Tabu.TabCount Then Exit Sub
        Dim r As Rectangle = _Tabu.GetTabRect(_Index)
        Dim p As New Point(r.Right - Me.Width - 3, r.Top + (r.Height - Me.Height) \ 2)
        ' From the TabuControl's client area up to the parent's.
        Dim c As Control = _Tabu
        While c IsNot Nothing AndAlso c IsNot Me.Parent
            p.Offset(c.Left, c.Top)
            c = c.Parent
        End While
        If c Is Nothing Then Exit Sub
        If _Selected AndAlso _Tabu.Appearance = TabAppearance.Normal Then p.Y -= 2
        Me.Location = p
    End Sub

    Private Sub TabCloseButton_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        SetLocation()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim img As Image = If(_Selected, My.Resources.CloseButtonImage_EnableTrue, My.Resources.CloseButtonImage_EnableFalse)
        e.Graphics.DrawImage(img, New Rectangle(0, 0, Me.Width, Me.Height))
    End Sub

    ''' <summary>
    ''' The TabuControl handles TabCloseClick of the button in its CloseButton property, so the
    ''' clicked button puts itself there before raising the event.
    ''' </summary>
    Private Sub TabCloseButton_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
        If e.Button = MouseButtons.Left Then
            _Tabu.CloseButton = Me
            RaiseEvent TabCloseClick(Me)
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            RemoveHandler _Tabu.SelectedIndexChanged, AddressOf Tabu_Changed
            RemoveHandler _Tabu.Layout, AddressOf Tabu_Layout
            RemoveHandler _Tabu.LocationChanged, AddressOf Tabu_Changed
            RemoveHandler _Tabu.Invalidated, AddressOf Tabu_Changed
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
