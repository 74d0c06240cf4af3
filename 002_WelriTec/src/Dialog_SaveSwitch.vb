''' <summary>
''' Chooses which side of a table comparison gets its pending SQL written: RadioButton1 saves to
''' database 1 (TextBox1), RadioButton4 to database 2 (TextBox2). The caller reads them on OK.
''' </summary>
Public Class Dialog_SaveSwitch

End Class
