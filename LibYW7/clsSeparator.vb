' Stores one export separator as a keyed record named "Separator", keeping an export type under
' the field "Type" and the separator text under "Value" in the base field store.
Imports LibLorbeto
Imports LibLorbeto.XMLKey
Imports LibLorbeto.Globals
Imports lIBLorbeto.Compat

Public Class clsSeparator
    Inherits clsBaseKey

    Public Sub New()
        MyBase.New("Separator")
    End Sub

    Public Property Type() As eFinalExportType
        Get
            Return cFields.Int("Type")
        End Get
        Set
            cFields.Int("Type") = value
        End Set
    End Property

    Public Property Separator() As String
        Get
            Return cFields.Str("Value")
        End Get
        Set
            cFields.Str("Value") = value
        End Set
    End Property

End Class
