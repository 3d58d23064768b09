' Default grid colours shared by the custom controls, and the CellAlignment enum. HorizontalLeft
' and HorizontalCenter are aliases holding the same values as Left and Center.
Namespace CustomControls
Public Module modGridGlobals

    Public clr_GridBG As Color = Color.Black
    Public clr_GridFG As Color = Color.White

    Public clr_DefaultHeaderFG As Color = Color.LightSlateGray
    Public clr_DefaultHeaderBG As Color = Color.FromArgb(30, 30, 30)

    Public clr_GridHightlightBG As Color = Color.FromArgb(64, 64, 64)


    Public Enum CellAlignment
        None = 0
        Left = 1
        Right = 2
        Center = 3
        HorizontalLeft = Left
        HorizontalCenter = Center
    End Enum

End Module
End Namespace
