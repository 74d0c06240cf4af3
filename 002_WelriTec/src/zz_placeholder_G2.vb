' TEMPORARY placeholder (helper G2 replaces these with real classes, then deletes this file)
Public Class Form_Search : Inherits Form : End Class
Public Class Dialog_ColumnProperty : Inherits Form : End Class
Public Class Dialog_SQLFilter : Inherits Form : End Class
Public Class Dialog_FilterEdit : Inherits Form : End Class
