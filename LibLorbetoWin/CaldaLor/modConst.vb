' Holds shared numeric defaults: a cache size and largest file size in megabytes, and the default
' and allowed range of sentence spacing percentages.
Option Explicit On
Option Strict On
Option Infer Off

Namespace CaldaLor
Public Module modConst
    Public Const DEFAULT_CACHE_SIZE_MB As Double = 256
    Public Const DEFAULT_MAX_FILE_SIZE_MB As Double = 0.5
End Module
End Namespace

Namespace MelroRen
Public Module modConst
    Public Const DefaultSentenceSpacingPercent As Integer = 10
    Public Const MinSentenceSpacingPercent As Integer = -50
    Public Const MaxSentenceSpacingPercent As Integer = 250
End Module
End Namespace
