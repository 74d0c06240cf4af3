''' <summary>
''' Holds the name and SQL text copied from an Access DAO query definition when it is constructed;
''' either value can later be replaced through its property.
''' </summary>
Public Class AccessQuery
    Private _Name As String
    Private _SQL As String

    Sub New(ByVal q As Microsoft.Office.Interop.Access.Dao.QueryDef)
        Me.Name = q.Name
        Me.SQL = q.SQL
    End Sub

    Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Property SQL As String
        Get
            Return _SQL
        End Get
        Set(value As String)
            _SQL = value
        End Set
    End Property

End Class
