''' <summary>
''' Plain data holder for four string properties, all freely readable and settable.
''' </summary>
Public Class Class_CheckConstraint
    Public Property Text As String
    Public Property TableName As String
    Public Property ColumnName As String
    Public Property Name As String

End Class
