' Holds shared paths and the one site list used application-wide.
Namespace FTPUpload
Public Module modGlobals
    Public SETTINGS_FILE As String
    Public DATAPATH As String
    Public SITESFILE As String
    Public cSites As New clsSites
End Module
End Namespace
