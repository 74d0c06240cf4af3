''' <summary>
''' Plain holder for a trigger's table name, name and definition text.
''' </summary>
Public Class Class_Trigger
    Public Property TableName As String
    Public Property Name As String
    Public Property Definition As String

End Class
