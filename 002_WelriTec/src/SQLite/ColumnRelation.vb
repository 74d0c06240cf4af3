Namespace SQLite
''' <summary>
''' Plain holder of six string settings; nothing here checks or uses them, so Nothing or empty
''' values are kept as given.
''' </summary>
Public Class ColumnRelation
    Public Property TableName As String
    Public Property FileName As String
    Public Property DisplayColumnName As String
    Public Property ValueColumnName As String
    Public Property RelationFilter As String
    Public Property DBPassword As String
    ''' <summary>
    ''' Argument order is file, password, table, display column, value column, filter, which differs
    ''' from the property order above, so callers must match it.
    ''' </summary>
    Public Sub New(ByVal fn As String, ByVal pass As String, _
                   ByVal tbl As String, ByVal displayclm As String, _
                   ByVal valueclm As String, ByVal filter As String)
        Me.FileName = fn
        Me.TableName = tbl
        Me.DisplayColumnName = displayclm
        Me.ValueColumnName = valueclm
        Me.RelationFilter = filter
        Me.DBPassword = pass
    End Sub
    ''' <summary>
    ''' Leaves every property Nothing; the Columns constructors then set only FileName and
    ''' DBPassword.
    ''' </summary>
    Public Sub New()

    End Sub

End Class
End Namespace
