''' <summary>
''' One word that RichTextBoxEx colours, with the colour to use.
''' </summary>
Public Class Class_Keyword
    Public KeyWordList As String
    Public WordColor As Color
End Class
