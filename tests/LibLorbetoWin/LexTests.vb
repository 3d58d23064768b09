Imports LibLorbetoWin.MelroRen
Imports Xunit

Public Class LexTests
    Private Shared ReadOnly PageSize As New SizeF(600, 800)

    Private Shared Function Lexed(Text As String) As clsLex
        Dim Lex As New clsLex(New Font(FontFamily.GenericSansSerif, 12), PageSize, New clsBorders)
        Assert.True(Lex.TextToLex(Text))
        Return Lex
    End Function

    ' A chapter title on the first line opens the first page; no blank page comes before it.
    <Fact>
    Public Sub Reflow_ChapterTitleFirst_LeavesNoBlankPage()
        Dim Lex As clsLex = Lexed("Chapter 1" & vbLf & "It was a dark night.")
        Assert.True(Lex.Reflow(Lex.PageFont, PageSize, New clsBorders, 0, False))
        Assert.Equal(1, Lex.PageCount)
        Assert.Contains("Chapter 1", Lex.Page(1).Text())
    End Sub

    ' A reflow for a new page size keeps the sentence spacing given to the one before.
    <Fact>
    Public Sub Reflow_NewPageSize_KeepsTheSentenceSpacing()
        Dim Lex As clsLex = Lexed("It was a dark night.")
        Assert.True(Lex.Reflow(Lex.PageFont, PageSize, New clsBorders, 20, False))
        Dim Spaced As Single = Lex.LineHeight
        Assert.True(Lex.Reflow(New SizeF(500, 700), False))
        Assert.Equal(Spaced, Lex.LineHeight)
    End Sub
End Class
