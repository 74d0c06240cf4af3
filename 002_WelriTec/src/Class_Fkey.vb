''' <summary>
''' Holds one foreign-key description as five free-text properties: the table and field names, the
''' match type, and the on-delete and on-update actions. It only stores the values and does no
''' checking or translation.
''' </summary>
Public Class Class_Fkey
    Private _TableName As String = ""
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal Value As String)
            _TableName = Value
        End Set
    End Property
    Private _FieldName As String = ""
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal Value As String)
            _FieldName = Value
        End Set
    End Property
    ''' <summary>
    ''' Match starts as "NONE" rather than empty. Like every setter here, it accepts any text,
    ''' including empty or Nothing.
    ''' </summary>
    Private _Match As String = "NONE"
    Public Property Match() As String
        Get
            Return _Match
        End Get
        Set(ByVal Value As String)
            _Match = Value
        End Set
    End Property
    ''' <summary>
    ''' Both actions default to "NO ACTION", the SQL keyword for no referential action, until a
    ''' caller assigns another value.
    ''' </summary>
    Private _OnDelete As String = "NO ACTION"
    Public Property OnDelete() As String
        Get
            Return _OnDelete
        End Get
        Set(ByVal Value As String)
            _OnDelete = Value
        End Set
    End Property
    Private _OnUpdate As String = "NO ACTION"
    Public Property OnUpdate() As String
        Get
            Return _OnUpdate
        End Get
        Set(ByVal Value As String)
            _OnUpdate = Value
        End Set
    End Property
End Class
