''' <summary>
''' Base for every import source; Read returns "&lt;$#?&gt;"-joined records and sets the table name
''' and fields through ByRef.
''' </summary>
Public MustInherit Class ImportReader
    Public Enum ReadType
        '0=新規
        NewDB
        NewTable
        '追加
        AppendTable
    End Enum
    Public MustOverride Function Read(ByVal FileName As String, ByRef TableName As String, ByVal ReadType As ReadType, Optional ByRef Fields As List(Of SQLite.Field) = Nothing) As List(Of String)
End Class
