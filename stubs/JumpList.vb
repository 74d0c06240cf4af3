' Stand-in for the Windows taskbar jump list (WPF's System.Windows.Shell in PresentationFramework),
' which is not under Mono. It keeps the tasks it is given; Apply has no taskbar to push them to.
Namespace System.Windows.Shell

    Public MustInherit Class JumpItem
    End Class

    Public Class JumpTask
        Inherits JumpItem
        Public Property Title As String
        Public Property Arguments As String
        Public Property ApplicationPath As String
        Public Property IconResourcePath As String
        Public Property IconResourceIndex As Integer
    End Class

    Public Class JumpList
        Public ReadOnly Property JumpItems As New List(Of JumpItem)
        Public Property ShowFrequentCategory As Boolean
        Public Property ShowRecentCategory As Boolean

        Public Sub New(ByVal items As IEnumerable(Of JumpItem), ByVal showFrequent As Boolean, ByVal showRecent As Boolean)
            JumpItems.AddRange(items)
            ShowFrequentCategory = showFrequent
            ShowRecentCategory = showRecent
        End Sub

        Public Sub Apply()
        End Sub
    End Class

End Namespace
