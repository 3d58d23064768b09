' Shared constants in one module: a Boolean set to True and three integers.
Namespace YW4Const
Public Module modConst
    Public Const NOT_FOUND As Boolean = True
    Public Const MAX_FIELD_SCORE As Integer = 10
    Public Const MAX_FIELD_COUNT As Integer = 4
    Public Const MAXSTATUSNAMES As Integer = 5
End Module
End Namespace
