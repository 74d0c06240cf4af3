' Stand-in for Windows Script Host's shortcut objects (COM interop IWshRuntimeLibrary): WshShell
' creates or loads a .lnk file, WshShortcut reads and writes its target path. The file is a Shell
' Link (MS-SHLLINK) holding only a LinkInfo with the local path (Unicode).
Imports System.IO
Imports System.Text

Namespace IWshRuntimeLibrary

    ''' <summary>
    ''' Only the target path is kept here: a shortcut path not ending in .lnk or .url is accepted,
    ''' unlike Windows Script Host, which rejects it, and Save writes a link holding nothing but
    ''' that path, where a real shortcut also stores arguments, working directory, icon and
    ''' description.
    ''' </summary>
    Public Interface WshShell
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface

    Public Class WshShellClass
        Implements WshShell
        Public Function CreateShortcut(ByVal PathLink As String) As Object Implements WshShell.CreateShortcut
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Public Class WshShortcut
        Private Shared ReadOnly LinkCLSID As Byte() = New Guid("00021401-0000-0000-C000-000000000046").ToByteArray()
        Public ReadOnly Property FullName As String
        Public Property TargetPath As String = ""

        Public Sub New(ByVal PathLink As String)
            FullName = PathLink
            If File.Exists(PathLink) Then TargetPath = ReadTarget(File.ReadAllBytes(PathLink))
        End Sub

        Public Sub Save()
            Dim ansi As Byte() = Encoding.Default.GetBytes(TargetPath & vbNullChar)
            Dim uni As Byte() = Encoding.Unicode.GetBytes(TargetPath & vbNullChar)
            Using ms As New MemoryStream, w As New BinaryWriter(ms)
                w.Write(&H4C) : w.Write(LinkCLSID) : w.Write(&H82) ' HasLinkInfo Or IsUnicode
                w.Write(New Byte(&H4C - 24 - 1) {})
                ' LinkInfo: header (0x24 bytes), VolumeID, LocalBasePath, suffix, then the Unicode copies.
                Dim volId As Byte() = {&H11, 0, 0, 0, 3, 0, 0, 0, 0, 0, 0, 0, &H10, 0, 0, 0, 0}
                Dim volOfs = &H24, baseOfs = volOfs + volId.Length, sufOfs = baseOfs + ansi.Length
                Dim baseUOfs = sufOfs + 1, sufUOfs = baseUOfs + uni.Length
                w.Write(sufUOfs + 2) : w.Write(&H24) : w.Write(1) : w.Write(volOfs) : w.Write(baseOfs)
                w.Write(0) : w.Write(sufOfs) : w.Write(baseUOfs) : w.Write(sufUOfs)
                w.Write(volId) : w.Write(ansi) : w.Write(CByte(0)) : w.Write(uni) : w.Write(CShort(0))
                w.Write(0) ' TerminalBlock
                File.WriteAllBytes(FullName, ms.ToArray())
            End Using
        End Sub

        Private Shared Function ReadTarget(ByVal b As Byte()) As String
            Dim flags = BitConverter.ToInt32(b, &H14)
            Dim p As Integer = &H4C
            If (flags And 1) <> 0 Then p += 2 + BitConverter.ToUInt16(b, p)
            If (flags And 2) = 0 Then Return ""
            Dim headerSize = BitConverter.ToInt32(b, p + 4)
            If headerSize >= &H24 AndAlso BitConverter.ToInt32(b, p + 28) <> 0 Then
                Dim s = p + BitConverter.ToInt32(b, p + 28), e = s
                While BitConverter.ToUInt16(b, e) <> 0 : e += 2 : End While
                Return Encoding.Unicode.GetString(b, s, e - s)
            End If
            Dim a = p + BitConverter.ToInt32(b, p + 16)
            Return Encoding.Default.GetString(b, a, Array.IndexOf(b, CByte(0), a) - a)
        End Function
    End Class

End Namespace
