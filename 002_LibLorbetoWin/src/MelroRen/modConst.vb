' Defines the default sentence spacing percentage together with its lower and upper limits of -50
' and 250.
Namespace MelroRen
Public Module modConst
    Public Const DefaultSentenceSpacingPercent As Integer = 10
    Public Const MinSentenceSpacingPercent As Integer = -50
    Public Const MaxSentenceSpacingPercent As Integer = 250
End Module
End Namespace
