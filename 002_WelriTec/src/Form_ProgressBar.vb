''' <summary>
''' Progress of a long run. Callers set Text, ProgressBar1.Value (0 to 100) and Label1, and call
''' Application.DoEvents so it repaints.
''' </summary>
Public Class Form_ProgressBar

End Class
