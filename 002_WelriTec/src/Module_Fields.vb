''' <summary>
''' Turns one row of the field-definition grid into a column definition for CREATE TABLE, delegating
''' the core text to SQLite.Field.GetStatement. Cells are read by position: 0 name, 1 type name
''' (unknown names fall back to TEXT), 2 length, 5 default (DBNull means none). In cells 3 and 4,
''' "NG" means UNIQUE and NOT NULL respectively. When the foreign-key entry at Index has a
''' TableName, a REFERENCES clause follows, omitting empty, NONE and NO ACTION options. A trailing
''' comma and/or "--comment" comes last, so Index must exist in Comments and, when non-empty,
''' ForignKeys.
''' </summary>
Module Module_Fields
    Public Function MakeFieldString(ByVal dvRow As DataGridViewRow, ByVal Index As Integer, ByVal Kanma As Boolean, ByVal pkey As Boolean, _
                                    ByVal IsAutoIncrement As Boolean, ByVal ForignKeys As List(Of Class_Fkey), ByVal Comments As List(Of String)) As String

        Dim [Default] As String
        Dim References As String
        If dvRow.Cells(5).Value Is DBNull.Value Then
            [Default] = Nothing
        Else
            [Default] = CType(dvRow.Cells(5).Value, String)
        End If
        References = ""
        If Not ForignKeys Is Nothing AndAlso ForignKeys.Count > 0 Then
            If ForignKeys(Index).TableName <> "" Then
                References = MakeReference(ForignKeys(Index))
            End If
        End If
        Dim statement As String = SQLite.Field.GetStatement(CType(dvRow.Cells(0).Value, String), _
                                               Str2DataType(CType(dvRow.Cells(1).Value, String)), _
                                               CType(dvRow.Cells(2).Value, Long), _
                                               GetNull(CType(dvRow.Cells(4).Value, String)), _
                                               CType([Default], String), _
                                               MakeUnique(CType(dvRow.Cells(3).Value, String)), _
                                               pkey, _
                                               IsAutoIncrement) _
                                               & References & MakeComments(Comments, Kanma, Index)


        Return statement
    End Function

    Public Function MakeReference(ByVal Fk As Class_Fkey) As String
        Dim ret As String = ""
        If Fk.Match <> "" AndAlso Fk.Match <> "NONE" Then
            ret &= " MATCH " & Fk.Match
        End If
        If Fk.OnDelete <> "" AndAlso Fk.OnDelete <> "NO ACTION" Then
            ret &= " ON DELETE " & Fk.OnDelete
        End If
        If Fk.OnUpdate <> "" AndAlso Fk.OnUpdate <> "NO ACTION" Then
            ret &= " ON UPDATE " & Fk.OnUpdate
        End If

        Return " REFERENCES [" & Fk.TableName & "]([" & Fk.FieldName & "])" & ret
    End Function

    Private Function MakeComments(ByVal Comments As List(Of String), ByVal Kanma As Boolean, ByVal index As Integer) As String
        Dim comment As String
        If Comments(index) <> "" Then
            If Kanma Then
                comment = "," & "--" & Comments(index)
            Else
                comment = "--" & Comments(index)
            End If
        ElseIf Kanma Then
            comment = ","
        Else
            comment = ""
        End If
        Return comment
    End Function
    Private Function MakeUnique(ByVal str As String) As Boolean
        If str = "NG" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function GetNull(ByVal OKNG As String) As Boolean
        If OKNG = "NG" Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function Str2DataType(ByVal Str As String) As WelriTec.SQLite.Data.Type
        Dim s As String
        s = Str
        Select Case s
            Case "TEXT"
                Return WelriTec.SQLite.Data.Type.TEXT
            Case "INTEGER"
                Return WelriTec.SQLite.Data.Type.INTEGER
            Case "REAL"
                Return WelriTec.SQLite.Data.Type.REAL
            Case "BLOB"
                Return WelriTec.SQLite.Data.Type.BLOB
            Case "DATETIME"
                Return WelriTec.SQLite.Data.Type.DATETIME
            Case "BOOLEAN"
                Return WelriTec.SQLite.Data.Type.BOOLEAN
            Case Else
                Return WelriTec.SQLite.Data.Type.TEXT
        End Select
    End Function
End Module
