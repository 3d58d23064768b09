Imports System.IO
Imports LibLorbetoWin
Imports Xunit

Public Class ThemeTests
    ' The colours dialog saves the theme file and start-up loads it back into the program's theme.
    <Fact>
    Public Sub SaveTheme_ThenLoadTheme_RestoresEveryColour()
        Dim ThemeFile As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".SJTheme")
        Dim Saved As New clsThemeNew
        Saved.Add("Scenes", "Scene list text", Color.Blue, True)
        Saved.Colour("Scenes") = Color.Red
        Saved.Colour(ColourNamesBase.FormBG) = Color.FromArgb(10, 20, 30)
        Assert.True(Saved.SaveTheme(ThemeFile))

        Dim Loaded As New clsThemeNew
        Loaded.Add("Scenes", "Scene list text", Color.Blue, True)
        Assert.True(Loaded.LoadTheme(ThemeFile))
        Assert.Equal(Color.Red.ToArgb, Loaded.Colour("Scenes").ToArgb)
        Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb, Loaded.Colour(ColourNamesBase.FormBG).ToArgb)
        ' The file holds colours only: "Reset" still returns to the program's defaults.
        Loaded.SetToDefault()
        Assert.Equal(Color.Blue.ToArgb, Loaded.Colour("Scenes").ToArgb)
    End Sub

    ' Every themed window: fields, buttons and text get the theme, the document keeps its own colours.
    <Fact>
    Public Sub SetTheme_ColoursControlsButLeavesTheDocument()
        Dim Theme As New clsThemeNew
        Theme.Colour(ColourNamesBase.FieldBG) = Color.FromArgb(1, 2, 3)
        Theme.Colour(ColourNamesBase.TextFG) = Color.FromArgb(4, 5, 6)
        Using F As New Form, Box As New Panel, Field As New TextBox, Caption As New Label, Doc As New RichTextBox
            Box.Controls.Add(Caption)
            F.Controls.AddRange({Box, Field, Doc})
            Dim DocBG As Color = Doc.BackColor
            Theme.SetTheme(F)
            Assert.Equal(Color.FromArgb(1, 2, 3).ToArgb, Field.BackColor.ToArgb)
            Assert.Equal(Color.FromArgb(4, 5, 6).ToArgb, Caption.ForeColor.ToArgb)
            Assert.Equal(DocBG.ToArgb, Doc.BackColor.ToArgb)
        End Using
    End Sub
End Class
