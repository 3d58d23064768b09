' Holds one assembly-wide ResourceManager field for the CustomControls namespace.
Namespace CustomControls
Friend Module modLocal
    Public IconResource As Resources.ResourceManager
End Module
End Namespace
