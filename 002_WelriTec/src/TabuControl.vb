' Tab control whose pages each get a TabCloseButton placed on ParentControl as they are added at
' run time. Pages can be reordered by dragging one tab onto another, cycled with the wheel while
' the right button is held, and locked by their text to hide their close button. CloseButtonList
' gets one button per page added and loses one per page closed through RemoveAt. Reordering sets
' _DoDrag so that re-adding pages creates no new buttons. ParentControl must be set before pages
' are added, and TabClosing handlers can veto a close by setting Cancel.
Option Explicit On
Imports System.Drawing
Imports System.Windows.Forms
Imports WelriTec.TabCloseButton
Imports System.Collections.Generic

Public Class TabuControl
    Inherits TabControl

    Public Event TabEmpty(ByVal sender As Object)
    Public Event DragOut(ByVal sender As Object)
    Public Event TabClosing(ByVal sender As Object)
    Public Event LockChanged(ByVal sender As Integer)
    Public Event TabTextChanged(ByVal sender As Object)


    Private WithEvents _CloseButton As TabCloseButton
    Private _Cancel As Boolean
    Private CloseButtonList As List(Of TabCloseButton)
    Private _DoDrag As Boolean = False
    Private _ParentControl As Control = Nothing

    Private _Scrollable As Boolean
    Private _Alignment As TabAlignment
    Private _LockTabName As List(Of String)
    Private _TabLockMenu As ToolStripMenuItem
    Private mouseDownPoint As Point = Point.Empty
    ''' <summary>
    ''' The menu item's Tag holds the tab index. Locks are keyed by the page text, including its
    ''' padding spaces, so two pages with the same text share one lock.
    ''' </summary>
    Private Sub ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim I As Integer = CInt(sender.tag)
        If Not LockTabName.Contains(Me.TabPages(I).Text) Then
            LockTabName.Add(Me.TabPages(I).Text)
            Me.CloseButtonList(I).Visible = False
        Else
            LockTabName.Remove(Me.TabPages(I).Text)
            Me.CloseButtonList(I).Visible = True
        End If
        RaiseEvent LockChanged(I)
    End Sub

    Public ReadOnly Property DoDrag As Boolean
        Get
            DoDrag = _DoDrag
        End Get
    End Property

    Public Property ParentControl As Control
        Get
            ParentControl = Me._ParentControl
        End Get
        Set(value As Control)
            _ParentControl = value
            ' Setting a parent also switches the control to multiline tabs.
            Me.Multiline = True
        End Set
    End Property

    Public Property Scrollable As Boolean
        Get
            Scrollable = _Scrollable
        End Get
        Set(ByVal Value As Boolean)
            _Scrollable = Value
        End Set
    End Property

    <System.ComponentModel.Description(""), System.ComponentModel.Browsable(False)> _
    Public Overloads Property Alignment() As TabAlignment
        Get
            Alignment = _Alignment
        End Get
        Set(ByVal Value As TabAlignment)
            ' The setter ignores its value and always stores Top.
            _Alignment = TabAlignment.Top
        End Set
    End Property

    Public Property LockTabName As List(Of String)
        Get
            LockTabName = _LockTabName
        End Get
        Set(value As List(Of String))
            _LockTabName = value
        End Set
    End Property

    Public Property TabLockMenu As ToolStripMenuItem
        Get
            TabLockMenu = _TabLockMenu
        End Get
        Set(value As ToolStripMenuItem)
            _TabLockMenu = value
        End Set
    End Property

    Public Sub New()
        Me.CloseButtonList = New List(Of TabCloseButton)
        _LockTabName = New List(Of String)
    End Sub

    Private _MyContextMenu As ContextMenuStrip
    Public Property MyContextMenu As ContextMenuStrip
        Get
            MyContextMenu = _MyContextMenu
        End Get
        Set(ByVal Value As ContextMenuStrip)
            _MyContextMenu = Value
        End Set
    End Property

    Public Property CloseButton() As TabCloseButton
        Get
            CloseButton = Me._CloseButton
        End Get
        Set(ByVal Value As TabCloseButton)
            _CloseButton = Value
        End Set
    End Property

    ''' <summary>
    ''' TabClosing handlers set this to True to stop a close; RemoveAt resets it to False
    ''' afterwards.
    ''' </summary>
    Public Property Cancel() As Boolean
        Get
            Cancel = Me._Cancel
        End Get
        Set(ByVal value As Boolean)
            Me._Cancel = value
        End Set
    End Property

    Private Sub TabuControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

        ' In design mode the page collection is cleared instead, unless a reorder is running.
        If (Not Me.DesignMode) And Not DoDrag Then
            Dim TP As TabPage = TryCast(e.Control, TabPage)
            If TP IsNot Nothing Then
                ' Four trailing spaces leave room on the tab for the close button; the check keeps
                ' repeated adds from padding twice.
                If Not TP.Text.EndsWith("    ") Then
                    TP.Text = RTrim(TP.Text) & "    "
                End If
                ' The button gets the new page's position, on the assumption that the page was
                ' appended last.
                Dim CB As TabCloseButton = New TabCloseButton(Me, Me.TabPages.Count - 1)

                With CB
                    CloseButtonList.Add(CB)
                    If ParentControl Is Nothing Then
                        MsgBox("NG")
                    End If
                    ParentControl.Controls.Add(CB)
                    .BringToFront()
                    ' The first page's button starts selected and, with the Normal appearance, is
                    ' raised two pixels.
                    If Me.TabCount = 1 Then
                        .Selected = True
                        If Me.Appearance = TabAppearance.Normal Then
                            .Location = New Point(.Location.X, .Location.Y - 2)
                        End If
                    End If
                End With
            End If
        ElseIf Not DoDrag Then
            Me.TabPages.Clear()
        End If
    End Sub

    Private Sub _CloseButton_TabCloseClick(ByVal sender As Object) Handles _CloseButton.TabCloseClick
        Me.RemoveAt(CInt(sender.Index))
    End Sub

    Public Sub RemoveAt(ByVal Index As Integer)
        RaiseEvent TabClosing(Me.TabPages(Index))
        If Not Me.Cancel Then
            Dim NewSelected As Integer = Index
            ' The last button is dropped rather than the one at Index, so the list shrinks by one
            ' and stays as long as the page list.
            Dim CB As TabCloseButton = Me.CloseButtonList.Item(Me.CloseButtonList.Count - 1)
            Me.CloseButtonList.Remove(CB)
            CB.Dispose()
            ' The page at Index is selected before it is disposed.
            Me.SelectedIndex = NewSelected
            Me.TabPages(NewSelected).Dispose()
            ' Mono keeps the index of a closed page that was not the last: the page now there is
            ' shown and SelectedIndexChanged raised, as .NET does.
            If OnMono AndAlso NewSelected < Me.TabCount Then Me.SelectedTab.Show() : Me.OnSelectedIndexChanged(EventArgs.Empty)
            If Me.TabCount = 0 Then
                RaiseEvent TabEmpty(Me)
            End If
        Else
            Me.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the last tab whose rectangle contains p, or -1 if none does. When tbs is given,
    ''' every page is appended to it in current order.
    ''' </summary>
    Private Function PointToIndex(ByVal p As Point, Optional ByRef tbs As List(Of TabPage) = Nothing) As Integer
        Dim InsertionPoint As Integer = -1
        For iCount As Integer = 0 To Me.TabCount - 1
            If Not tbs Is Nothing Then tbs.Add(Me.TabPages(iCount))
            Dim r As Rectangle = Me.GetTabRect(iCount)
            If r.Contains(p) Then
                InsertionPoint = iCount
            End If
        Next
        Return InsertionPoint
    End Function

    Private Sub TabuControl_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        'If原始Tab不是Nothing 亦即原始是Tabu
        If e.Data.GetDataPresent(GetType(TabPage)) Then
            ' The origin is the selected tab of the TabuControl that owns the dragged page,
            ' because MouseMove always drags the selected tab.
            Dim OriginIndex As Integer = DirectCast(DirectCast(e.Data.GetData(GetType(TabPage)), TabPage).Parent, TabuControl).SelectedIndex

            Dim DestinationIndex As Integer = -1
            If OriginIndex > -1 Then
                Dim tbs As List(Of TabPage) = New List(Of TabPage)
                Dim p As Point = Me.PointToClient(Cursor.Position)
                DestinationIndex = PointToIndex(p, tbs)
                If (DestinationIndex > -1) AndAlso (DestinationIndex <> OriginIndex) Then
                    ' _DoDrag stops ControlAdded from padding text or creating buttons while the
                    ' pages are removed and re-added.
                    _DoDrag = True
                    For iCount As Integer = Me.TabCount - 1 To 0 Step -1
                        Me.TabPages.RemoveAt(iCount)
                    Next
                    Me.SuspendLayout()
                    ' The origin page is re-added just before the destination slot when moving
                    ' left and just after it when moving right. For example, with four tabs,
                    ' origin 0 and destination 2 give the order 1, 2, 0, 3. Origin 3 and
                    ' destination 1 give 0, 3, 1, 2. Either way the moved page ends up at
                    ' DestinationIndex.
                    For j As Integer = 0 To tbs.Count - 1
                        If (OriginIndex > DestinationIndex) AndAlso (j = DestinationIndex) Then
                            Me.TabPages.Add(tbs(OriginIndex))
                        End If
                        If j <> OriginIndex Then
                            Me.TabPages.Add(tbs(j))
                        End If
                        If (OriginIndex < DestinationIndex) AndAlso (j = DestinationIndex) Then
                            Me.TabPages.Add(tbs.Item(OriginIndex))
                        End If
                    Next j
                    Me.SelectedIndex = DestinationIndex
                    Me.CloseButtonList(DestinationIndex).Selected = True
                    Me.ResumeLayout()
                    _DoDrag = False
                Else
                    ' Dropping outside every tab, or back onto the same tab, is reported as a drag
                    ' out.
                    RaiseEvent DragOut(Me)
                End If
            End If
        End If
    End Sub

    Private Sub TabuControl_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(GetType(TabPage)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub TabuControl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        If Not (Me.mouseDownPoint.IsEmpty) Then
            ' A drag starts only after the pointer leaves a DragSize rectangle centred on the
            ' mouse-down point. With a 4 by 4 size and a press at (10,10), the rectangle spans x 8
            ' to 11, so moving to x 12 starts it.
            Dim dragRegion As New Rectangle( _
                    CInt(mouseDownPoint.X - (SystemInformation.DragSize.Width / 2)), _
                    CInt(mouseDownPoint.Y - (SystemInformation.DragSize.Height / 2)), _
                    SystemInformation.DragSize.Width, _
                    SystemInformation.DragSize.Height)
            If (Not (dragRegion.Contains(e.X, e.Y))) Then
                If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
                    Dim index As Integer = Me.SelectedIndex
                    ' Clearing the point means one press starts at most one DoDragDrop.
                    Me.mouseDownPoint = Point.Empty
                    Dim effect As DragDropEffects = Me.DoDragDrop(Me.SelectedTab, DragDropEffects.All)
                End If
            End If
        End If
    End Sub


    Private Sub TabuControl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        Me.mouseDownPoint = Point.Empty
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            ' The menu is attached only for this click. blWhl skips showing it once after the
            ' wheel was used with the right button held.
            Me.ContextMenuStrip = MyContextMenu
            If (Me.ContextMenuStrip IsNot Nothing And Not blWhl) Then
                Me.ContextMenuStrip.Show(System.Windows.Forms.Cursor.Position)
            Else
                blWhl = False
            End If
            ' Mono hands a right click in a tab page's grid on to this control's menu as well.
            If OnMono Then Me.ContextMenuStrip = Nothing
        End If
    End Sub
    Dim blWhl As Boolean = False

    Private Sub TabuControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Me.mouseDownPoint = e.Location
    End Sub

    Private Sub TabuControl1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' While the right button is held, the wheel cycles through tabs instead of opening the
        ' menu on release.
        If ((Control.MouseButtons And System.Windows.Forms.MouseButtons.Right) = System.Windows.Forms.MouseButtons.Right) Then
            Me.ContextMenuStrip = Nothing
            blWhl = True
            ' Negative delta moves forward and wraps from the last tab to the first. With three
            ' tabs at index 2, scrolling down selects 0.
            If e.Delta < 0 Then
                'Down
                Dim IDX As Integer = Me.SelectedIndex
                If Me.SelectedIndex = Me.TabCount - 1 Then
                    IDX = 0
                Else
                    IDX = IDX + 1
                End If
                Me.SelectedIndex = IDX
            Else
                'Up
                Dim IDX As Integer = Me.SelectedIndex
                ' Scrolling up from the first tab wraps to the last.
                If Me.SelectedIndex = 0 Then
                    IDX = Me.TabCount - 1
                Else
                    IDX = IDX - 1
                End If
                Me.SelectedIndex = IDX
            End If

        End If
    End Sub

    ''' <summary>
    ''' Lets other code raise TabTextChanged for a page, since the control does not detect text
    ''' changes itself.
    ''' </summary>
    Public Sub OnTabTextChanged(ByVal tab As TabPage)
        RaiseEvent TabTextChanged(tab)
    End Sub


End Class
