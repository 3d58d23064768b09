Imports System.Drawing.SystemColors

''' <summary>These are transferred into myTheme during initialisation.
''' They can also be used throughout the code instead of hardcoding theme colours, 
''' to allow for users and administrators to set global changes in functionality.</summary>
Public Module modThemeConst
    ''' <summary>
    ''' These are public fields rather than constants, so code can overwrite them before they are
    ''' transferred into myTheme.
    ''' </summary>
    Public DefaultMenuFG As Drawing.Color = MenuText
    Public DefaultMenuBG As Drawing.Color = Menu
    Public DefaultTextFG As Drawing.Color = WindowText
    Public DefaultFormBG As Drawing.Color = Control
    Public DefaultFieldBG As Drawing.Color = Window
    Public DefaultControlBG As Drawing.Color = ButtonFace
    Public DefaultControlFG As Drawing.Color = ControlText
    ''' <summary>
    ''' Buttons use the same system colours as other controls but through separate fields, so
    ''' changing one default leaves the other as it is.
    ''' </summary>
    Public DefaultButtonFG As Drawing.Color = ControlText
    Public DefaultButtonBG As Drawing.Color = ButtonFace
    Public DefaultScrollbarBG As Drawing.Color = ControlLight
    Public DefaultScrollbarFG As Drawing.Color = ControlDark
    Public DefaultTabActiveBG As Drawing.Color = ControlLightLight
    Public DefaultTabInactiveBG As Drawing.Color = ButtonFace
    Public DefaultTabFG As Drawing.Color = ControlText
    Public DefaultListHeaderBG As Drawing.Color = ButtonFace
    Public DefaultListHeaderFG As Drawing.Color = ControlText
    Public DefaultSelectedRowBG As Drawing.Color = Highlight
    Public DefaultSelectedRowFG As Drawing.Color = HighlightText
    ''' <summary>
    ''' Unfocused selections use the inactive caption colours, not Highlight, so they look different
    ''' from the focused selection.
    ''' </summary>
    Public DefaultSelectedRowUnfocusedBG As Drawing.Color = InactiveCaption
    Public DefaultSelectedRowUnfocusedFG As Drawing.Color = InactiveCaptionText
End Module
