''' <summary>
''' Holds clsVar records in the base keyed collection under the PROJECTVARS tag and finds them by
''' name. Lookups walk colVars, which is colData itself, and return at the first exact Name match.
''' </summary>
Public Class clsVars
    Inherits LibLorbeto.XMLKey.clsBaseKeyDB(Of clsVar)

    Public Sub New()
        MyBase.New("PROJECTVARS")
    End Sub

    'returns whether a Variable is present
    Public Function VarPresent(ByVal VarName As String) As Boolean
        For Each v As clsVar In Me.colVars
            If v.Name = VarName Then Return True
        Next v
        Return False
    End Function


    'returns the variable value by name from the collection
    'Otherwise returns the empty string.
    Public Function ValueByName(ByVal VarName As String) As String
        For Each v As clsVar In Me.colVars
            If v.Name = VarName Then Return v.Value
        Next v
        ' An absent name and an empty value both give the empty string.
        Return ""
    End Function

    Public Sub RemoveByName(ByVal VarName As String)
        ' Walks down from Count so each removal leaves unchecked indexes in place; every entry
        ' with that name is removed.
        For lp As Integer = Me.colData.Count To 1 Step -1
            If Me.colData.Item(lp).Name = VarName Then
                Me.colData.Remove(lp)
            End If
        Next lp
    End Sub

    Public Sub Clear()
        Me.colData.Clear()
    End Sub

    Public ReadOnly Property colVars As LibLorbeto.clsCollection(Of clsVar)
        Get
            colVars = Me.colData
        End Get

    End Property

End Class
