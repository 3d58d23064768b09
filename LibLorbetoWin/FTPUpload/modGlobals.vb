' Holds the data folder, sites file path and site list that clsMain's constructor fills.
Option Strict On
Option Explicit On

Namespace FTPUpload
Public Module modGlobals
    Public SETTINGS_FILE As String
    Public DATAPATH As String
    Public SITESFILE As String
    Public cSites As New clsSites


End Module
End Namespace
