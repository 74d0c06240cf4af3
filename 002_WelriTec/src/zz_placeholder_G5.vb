' TEMPORARY placeholder (helper G5 replaces these with real classes, then deletes this file)
Public Class Class_Keyword : End Class
Partial Public Class RichTextBoxEx
 Public Event OnImeComposition()
 Public Event OnImeEndComposition()
End Class
