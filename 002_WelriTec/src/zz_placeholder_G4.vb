' TEMPORARY placeholder (helper G4 replaces these with real classes, then deletes this file)
Public Class Form_Option : Inherits Form : End Class
