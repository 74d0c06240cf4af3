''' <summary>
''' Counts pages by running each page through PrintPageCount under an empty clip, so its drawing
''' stays invisible, then restoring graphics before the normal PrintPage event raised by the base
''' class.
''' </summary>
Public Class PageCountPrintDocument
    Inherits System.Drawing.Printing.PrintDocument


    Public Event PrintPageCount As System.Drawing.Printing.PrintPageEventHandler


    Private _TotalPageCount As Integer
    Public ReadOnly Property TotalPageCount() As Integer
        Get
            Return _TotalPageCount
        End Get
    End Property

    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' Reset for each print job, so the total covers only the current run.
        _TotalPageCount = 0
        MyBase.OnBeginPrint(e)

    End Sub


    Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim GrState As Drawing2D.GraphicsState = e.Graphics.Save()
        e.Graphics.SetClip(Rectangle.Empty)
        Me.OnPrintPageCount(e)
        _TotalPageCount += 1
        ' Overrides whatever a PrintPageCount handler set, so only PrintPage handlers decide
        ' whether more pages follow.
        e.HasMorePages = False
        e.Graphics.Restore(GrState)
        MyBase.OnPrintPage(e)

    End Sub

    Protected Overridable Sub OnPrintPageCount(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        RaiseEvent PrintPageCount(Me, e)
    End Sub

End Class
