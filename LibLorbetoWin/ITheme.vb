' Contract for a named colour theme that can apply itself to a form, reset a form, and round-trip
' through XML.
Option Explicit On
Option Strict On
Option Infer Off

Public Interface ITheme
    Property ThemeName() As String
    Function DefaultColour(ByVal Name As String) As Color
    Sub Reset(ByVal F As Form)
    Sub SetTheme(ByVal F As Form)
    Function DataAsXML() As String
    Function CreateFromXML(ByVal XML As String) As Boolean
    Sub SetToDefault()
End Interface
