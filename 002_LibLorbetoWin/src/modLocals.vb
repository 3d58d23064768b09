''' <summary>
''' Holds the upper-cased Boolean texts, "FALSE" and "TRUE", built once.
''' </summary>
Public Module modLocals
    Public FalseStr As String = Convert.ToString(False).ToUpper
    Public TrueStr As String = Convert.ToString(True).ToUpper
End Module
