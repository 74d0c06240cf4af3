' TEMPORARY placeholder (helper G1 replaces these with real classes, then deletes this file)
Public Class Form_Start : Inherits Form : End Class
Public Class Dialog_Error : Inherits Form : End Class
Public Class MyClipboardViewer : End Class
Public Class TabCloseButton : Inherits Control
 Public Event TabCloseClick(sender As Object)
End Class
Public Class SeachBox : Inherits Control : End Class
Public Class InputPassword : Inherits Form : End Class
Public Class Form_ProgressBar : Inherits Form : End Class
Public Class Form_SQLViewer : Inherits Form : End Class
Public Class Form_CreateView : Inherits Form : End Class
Public Class Dialog_MakeTrigger : Inherits Form : End Class
Public Class Dialog_SelectedTableAndColumn : Inherits Form : End Class
Public Class Dialog_TableMacth : Inherits Form : End Class
Public Class Dialog_SaveSwitch : Inherits Form : End Class
Public Class Dialog_VacumeFileList : Inherits Form : End Class
Public Class Dialog_AddFavorites : Inherits Form : End Class
Public Class Dialog_Favorites : Inherits Form : End Class
