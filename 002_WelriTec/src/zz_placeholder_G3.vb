' TEMPORARY placeholder (helper G3 replaces these with real classes, then deletes this file)
Public Class Dialog_Import : Inherits Form : End Class
Public Class Dialog_MySQL : Inherits Form : End Class
Public Class Form_CSVplustoTable : Inherits Form : End Class
Public Class Form_ReadExcel : Inherits Form : End Class
Public Class Dialog_SelectMDBTable : Inherits Form : End Class
Public Class Dialog_ImportMDF : Inherits Form : End Class
Public Class Dialog_Export : Inherits Form : End Class
