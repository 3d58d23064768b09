Imports System.Drawing

''' <summary>
''' The ink colours used to tell series apart in charts and on the storyboard.
''' </summary>
Public Module modColours
    Public ReadOnly BlueInk As Color = Color.Blue
    Public ReadOnly DarkGreenInk As Color = Color.DarkGreen
    Public ReadOnly RedInk As Color = Color.Red
    Public ReadOnly GreyInk As Color = Color.Gray
    Public ReadOnly DarkRedInk As Color = Color.DarkRed
    Public ReadOnly PurpleInk As Color = Color.Purple
    Public ReadOnly OrangeInk As Color = Color.DarkOrange
    Public ReadOnly PinkInk As Color = Color.HotPink
    Public ReadOnly GreenInk As Color = Color.Green
    Public ReadOnly BrownInk As Color = Color.SaddleBrown
    Public ReadOnly YellowInk As Color = Color.Gold
    Public ReadOnly LightBlueInk As Color = Color.DeepSkyBlue
End Module
