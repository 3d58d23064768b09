' Exposes one shared, initially unset resource manager field to CustomControls.
Namespace CustomControls
Module modLocal
    Public IconResource As Resources.ResourceManager
End Module
End Namespace
