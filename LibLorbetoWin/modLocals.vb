' Upper-case text of False and True, from Convert.ToString.
Imports LibLorbeto.clsMath

Public Module modLocals
    Public FalseStr As String = Convert.ToString(False).ToUpper
    Public TrueStr As String = Convert.ToString(True).ToUpper
End Module
