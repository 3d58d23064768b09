''' <summary>
''' Two identical contracts, each exposing an integer ID, a title and Clear.
''' </summary>
Public Interface clsGenericYW3Iface
    Property ID As Integer
    Property Title As String
    Sub Clear()
End Interface

Public Interface clsGenericYW4Iface
    Property ID As Integer
    Property Title As String
    Sub Clear()
End Interface
