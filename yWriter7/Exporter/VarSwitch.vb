' Holds two public strings together as one value type.
Namespace Exporter
Public Structure VarSwitch
    ''' <summary>
    ''' Both fields are Nothing in a default instance.
    ''' </summary>
    Public OldVar, NewVar As String
End Structure
End Namespace
