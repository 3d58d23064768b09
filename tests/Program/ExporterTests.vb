Imports Xunit

''' <summary>Pieces of the exporter: include directives and the LaTeX writer.</summary>
Public Class ExporterTests

    ' "[includeif Hero=Hero.txt]" with Hero active takes in Hero.txt: the tag in the file name stays.
    <Fact>
    Public Sub IncludeIfFindsAFileNamedLikeItsTag()
        Dim Folder As String = ProjectTests.NewFolder()
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Hero.txt"), "The hero arrives.")
        Dim Tags As New LibLorbeto.clsCollection(Of String)
        Tags.Add("Hero")
        Dim Text As String = yWriter7.Exporter.cIncludes.ReadIncludeIfs(IO.Path.Combine(Folder, "Novel.yw7"), Tags, "[includeif Hero=Hero.txt]")
        Assert.Equal("The hero arrives.", Text)
    End Sub

    ' A two-line <TEX> block comes out as its lines of LaTeX, with no end-of-line marker left in.
    <Fact>
    Public Sub InlineTexLeavesNoLineMarker()
        Dim Latex As String = New yWriter7.clsCreateLatex().MarkupToLatex("<TEX>\begin{center}" & vbCrLf & "\end{center}</TEX>", False)
        Assert.DoesNotContain("[EOL!$]", Latex)
        Assert.Contains("\end{center}\par", Latex)
    End Sub

End Class
