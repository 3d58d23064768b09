' Defines the contract for a colour theme whose entries are looked up by name, along with the name
' strings for those entries. A theme keeps its ThemeItem entries in colColours and reads and
' writes them by name through Colour. It can be converted to and from XML or a file, and applied
' to or reset on a form. The ColourNames fields hold the key strings for the entries.
Imports LibLorbeto
Imports LibLorbeto.Globals

Public Interface ITheme
    Function DefaultColour(Name As String) As Drawing.Color
    Property ThemeName As String
    Sub Reset(F As Form)
    Sub SetTheme(F As Form)
    Property ThemeFileRoot() As String
    Property CustomColours As Integer()
    Sub Add(ColourName As String, Description As String, DefaultColour As Drawing.Color, IsText As Boolean)
    ReadOnly Property SmallIcon(IconName As String) As Drawing.Bitmap
    Function DataAsXML() As String
    Function CreateFromXML(XML As String) As Boolean
    Sub SetToDefault()
    Property colColours() As clsCollection(Of ThemeItem)
    Property Colour(ColourName As String) As Drawing.Color
    Function SaveTheme(Filename As String) As Boolean
    Function LoadTheme(Filename As String) As Boolean
End Interface
#Region "Colour name constants"
Namespace ColourNamesBase
    ''' <summary>
    ''' These are public module fields, not constants, so any of these values can be reassigned at
    ''' run time.
    ''' </summary>
    Public Module ColourNames
        Public MenuFG As String = "MenuFG"
        Public MenuBG As String = "MenuBG"
        Public TextFG As String = "TextFG"
        Public ControlBG As String = "ControlBG"
        Public ControlFG As String = "ControlFG"
        Public ButtonBG As String = "ButtonBG"
        Public ButtonFG As String = "ButtonFG"
        ''' <summary>
        ''' The stored key is "TabHeaderBG", not the field's own name, so lookups through this field
        ''' use that shorter string.
        ''' </summary>
        Public TabHeaderActiveBG As String = "TabHeaderBG"
        Public TabHeaderInactiveBG As String = "TabHeaderInactiveBG"
        Public TabHeaderFG As String = "TabHeaderFG"
        Public ListHeaderBG As String = "ListHeaderBG"
        Public ListHeaderFG As String = "ListHeaderFG"
        Public FormBG As String = "FormBG"
        Public FieldBG As String = "FieldBG"
        Public SelectedRowBG As String = "SelectedRowBG"
        Public SelectedRowFG As String = "SelectedRowFG"
        Public SelectedRowUnfocusedBG As String = "SelectedRowUnfocusedBG"
        Public SelectedRowUnfocusedFG As String = "SelectedRowUnfocusedFG"
        Public ScrollbarChannelBG As String = "ScrollbarChannelBG"
        Public ScrollBarThumbFG As String = "ScrollbarThumbFG"
    End Module
End Namespace
#End Region
