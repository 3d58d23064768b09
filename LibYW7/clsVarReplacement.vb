''' <summary>
''' Pairs a tag string with a variable name as two plain read-write properties, with no checking or
''' behaviour of its own.
''' </summary>
Public Class clsVarReplacement

    Private _Tag As String
    Private _VarName As String

    Public Property Tag() As String
        Get
            Return _Tag
        End Get
        Set(value As String)
            _Tag = value
        End Set
    End Property

    Public Property VarName() As String
        Get
            Return _VarName
        End Get
        Set(value As String)
            _VarName = value
        End Set
    End Property

End Class
