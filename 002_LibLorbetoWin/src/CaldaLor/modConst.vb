' Holds shared double constants for a default cache size and a maximum file size, both in
' megabytes.
Namespace CaldaLor   
Public module modConst
    Public Const DEFAULT_CACHE_SIZE_MB As Double = 256
    Public Const DEFAULT_MAX_FILE_SIZE_MB As Double = 0.5
End module
End Namespace
