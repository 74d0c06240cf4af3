''' <summary>
''' Shows the error text that Form_Main.ShowErrorMessage puts in TextBox1; OK closes it.
''' </summary>
Public Class Dialog_Error

End Class
