' Stand-in for ADO Extensions' catalog object (COM "ADOX.Catalog"), reached by
' CreateObject("ADOX.Catalog") to create a new Access file. The OLE DB providers it needs (Jet,
' ACE) do not exist here, so Create does what ADOX does on such a machine: it creates no file and
' throws "provider cannot be found" for the provider named in the connection string.
Namespace ADOX

    Public Class Catalog
        Public Sub Create(ByVal ConnectString As String)
            Dim Provider As String = ""
            For Each Part As String In ConnectString.Split(";"c)
                If Part.Trim.StartsWith("Provider=", StringComparison.OrdinalIgnoreCase) Then Provider = Part.Trim.Substring(9)
            Next
            Throw New System.Runtime.InteropServices.COMException("Provider cannot be found. It may not be properly installed. (" & Provider & ")", &H800A0E7AI)
        End Sub
    End Class
End Namespace
