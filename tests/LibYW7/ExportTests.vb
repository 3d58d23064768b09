Imports LibYW7
Imports Xunit

''' <summary>One export of each kind, and one HTML report, of the small test project.</summary>
Public Class ExportTests
    Implements IDisposable

    Private ReadOnly OldPath As String
    Private ReadOnly P As clsProject

    Public Sub New()
        ' Exports open their result with xdg-open; a no-op one stands in for the desktop's.
        OldPath = ProjectTests.StandInOpener("exit 0")
        P = ProjectTests.SmallProject(ProjectTests.NewFolder())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        P.Clear()
        Environment.SetEnvironmentVariable("PATH", OldPath)
    End Sub

    Private Function AllChapters() As clsPickOpts
        Dim o As New clsPickOpts
        For Each C As clsChapter In P.Chapters
            o.colPickedChIDs.Add(C.ID, CStr(C.ID))
        Next
        Return o
    End Function

    Private Function ZipText(Zip As String, EntryEnd As String) As String
        Dim sb As New Text.StringBuilder
        Using Z = IO.Compression.ZipFile.OpenRead(Zip)
            For Each E In Z.Entries
                If E.FullName.EndsWith(EntryEnd) Then
                    Using R As New IO.StreamReader(E.Open)
                        sb.Append(R.ReadToEnd)
                    End Using
                End If
            Next
        End Using
        Return sb.ToString
    End Function

    <Fact>
    Public Sub ExportsToRtf()
        Dim o As clsPickOpts = AllChapters()
        o.OutputFilename = IO.Path.Combine(P.ExportFolder, "Novel.rtf")
        Call (New clsExportToRTFNew).ExportToRTF(P, o)
        Dim Rtf As String = IO.File.ReadAllText(o.OutputFilename)
        Assert.StartsWith("{\rtf", Rtf)
        Assert.Contains("Edmund came to the town on a wet night.", Rtf)
        Assert.Contains("In the morning the rain had stopped.", Rtf)
    End Sub

    <Fact>
    Public Sub ExportsToHtml()
        Dim o As clsPickOpts = AllChapters()
        o.OutputFilename = IO.Path.Combine(P.ExportFolder, "Novel.html")
        Call (New clsExportToHTML).ExportToHTML(P, o)
        Dim Html As String = IO.File.ReadAllText(o.OutputFilename)
        Assert.Contains("p.chapter", Html)
        Assert.Contains("Chapter 2", Html)
        Assert.Contains("<b>noise</b>", Html.ToLower)
        Assert.Contains("Edmund came to the town on a wet night.", Html)
    End Sub

    <Fact>
    Public Sub ExportsToPlainText()
        Dim o As clsPickOpts = AllChapters()
        o.OutputFilename = IO.Path.Combine(P.ExportFolder, "Novel.txt")
        Call (New clsExportToText).ExportToText(P, o)
        Dim Txt As String = IO.File.ReadAllText(o.OutputFilename)
        Assert.Contains("Edmund came to the town on a wet night.", Txt)
        Assert.DoesNotContain("[b]", Txt)
    End Sub

    <Fact>
    Public Sub ExportsToDocX()
        Dim o As clsPickOpts = AllChapters()
        o.OutputFilename = IO.Path.Combine(P.ExportFolder, "Novel.docx")
        Call (New clsExportToDocX).ExportToDocX(P, o)
        Dim Xml As String = ZipText(o.OutputFilename, "word/document.xml")
        Assert.Contains("Edmund came to the town on a wet night.", Xml)
        Assert.Contains("In the morning the rain had stopped.", Xml)
        ' Chapter headings come as a styled paragraph, not as the [style] markup around them.
        Assert.DoesNotContain("[style", Xml)
        Assert.Contains("<w:pStyle w:val=""chh"" />", Xml)
        Assert.Contains("w:styleId=""chh""", ZipText(o.OutputFilename, "word/styles.xml"))
    End Sub

    <Fact>
    Public Sub ExportsToEpub()
        ' A scene that uses exporter tags is left out by an exporter without tags.
        Dim Inn As clsScene = P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 2)
        Inn.UseExporterTags = True
        Inn.AddToActiveExporterTags("print")
        Dim o As clsPickOpts = AllChapters()
        o.PickedFilename = "Book"
        Assert.True((New clsExportToEPUBIntegrated).ExportToEpub(P, New clsEbookExportSettings, o, ""))
        Dim Epub As String = IO.Path.Combine(P.ExportFolder, "Epub", "Book.epub")
        Dim Xhtml As String = ZipText(Epub, "html")
        Assert.Contains("Edmund came to the town on a wet night.", Xhtml)
        Assert.Contains("Chapter 2", Xhtml)
        Assert.DoesNotContain("The inn was full", Xhtml)
        Assert.Contains("The Test Novel", ZipText(Epub, ".opf"))
        ' The book's first entry is its mimetype, stored (compression method 0).
        Dim Head As Byte() = IO.File.ReadAllBytes(Epub)
        Assert.Equal("mimetype", Text.Encoding.ASCII.GetString(Head, 30, 8))
        Assert.Equal(0S, BitConverter.ToInt16(Head, 8))
    End Sub

    ' An exporter made in the program is its .ybebk file in the project's YWebk folder; the
    ' conversion script built from it gives ebook-convert no cover when the exporter sets none.
    <Fact>
    Public Sub ExportsToEbookThroughAnExporterFile()
        Dim Exporter As New LibLorbeto.clsSettings
        Exporter.sSet("Title", "Salt")
        Exporter.sSet("ExportToEpub", True)
        Exporter.SaveSettings(clsEpub.CreateFilenameFromExportName(P.EBKFolder, "Kindle"))
        ' A stand-in for Calibre's converter: the script is read, not run.
        Dim Calibre As String = ProjectTests.NewFolder()
        IO.File.WriteAllText(IO.Path.Combine(Calibre, "ebook-convert"), "")
        LibLorbeto.Globals.modGlobals.cSettings.sSet("CalibrePath", Calibre)
        Dim Script As String = ""
        Dim E As New clsExportToEbook
        AddHandler E.RunBat, Sub(F) Script &= IO.File.ReadAllText(F)
        Dim o As clsPickOpts = AllChapters()
        o.RunCalibre = True
        Assert.True(E.ExportToEbook(P, New clsEbookExportSettings, o, "Kindle", ""))
        Assert.Contains("--title=""Salt""", Script)
        Assert.DoesNotContain("--cover=", Script)
    End Sub

    <Fact>
    Public Sub ExportsToLatex()
        ' A LaTeX profile names the header file the export starts with.
        IO.File.WriteAllText(IO.Path.Combine(P.ProjectPath, "Header.tex"), "\documentclass{memoir}" & vbCrLf)
        Dim R As New clsLatexRecipe
        R.LatexRecipeTitle = "Test profile"
        R.LatexHeaderFile_Legacy = "Header.tex"
        R.TagsDelimited_Legacy = "print;pdf;"
        SaveLatexRecipe(P, R)
        ' Scenes using exporter tags go in only with one of the profile's tags.
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        P.SceneByChIDAndIndex(Ch1, 1).UseExporterTags = True
        P.SceneByChIDAndIndex(Ch1, 1).AddToActiveExporterTags("pdf")
        P.SceneByChIDAndIndex(Ch1, 2).UseExporterTags = True
        P.SceneByChIDAndIndex(Ch1, 2).AddToActiveExporterTags("epub")
        Dim o As clsPickOpts = AllChapters()
        o.SelectedLatexProfile = "Test profile"
        Dim TexFile As String = (New clsExportToLaTeX).Export(P, o)
        Dim Tex As String = IO.File.ReadAllText(TexFile)
        Assert.Contains("\documentclass", Tex)
        Assert.Contains("\begin{document}", Tex)
        Assert.Contains("Edmund came to the town on a wet night.", Tex)
        Assert.DoesNotContain("The inn was full", Tex)
        Assert.Contains("\end{document}", Tex)
    End Sub

    <Fact>
    Public Sub PrintsAnHtmlReport()
        Dim o As clsPickOpts = AllChapters()
        o.ReportFile = IO.Path.Combine(P.ExportFolder, "Synopsis.html")
        Call (New clsPrintSceneList(P)).Print(o)
        Dim Html As String = IO.File.ReadAllText(o.ReportFile)
        Assert.Contains("<table", Html.ToLower)
        Assert.Contains("Arrival", Html)
        Assert.Contains("Morning", Html)
    End Sub
    ' Reports > Work Schedule > Complete (status 0): the work left through every status to the last.
    <Fact>
    Public Sub CompleteWorkScheduleListsEveryStatusBelowTheLast()
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        P.SceneByChIDAndIndex(Ch1, 1).Status = 1
        P.SceneByChIDAndIndex(Ch1, 2).Status = 4
        P.SceneByID(P.Chapters.ChapterByIndex(2).SceneIDByIndex(1)).Status = 5
        Dim o As New clsPickOpts With {.OnlyThisStatus = 0, .ReportFile = IO.Path.Combine(P.ExportFolder, "Schedule.html")}
        Call (New clsPrintWorkSchedule(P)).Print(o)
        Dim Html As String = IO.File.ReadAllText(o.ReportFile)
        Assert.Contains("Arrival", Html)
        Assert.Contains("The inn", Html)
        Assert.DoesNotContain("Morning", Html)
    End Sub

    ' Daily writing target from a start date to an end date 9 days later: 10 dated rows, the last on the end date.
    <Fact>
    Public Sub DailyWritingTargetHasOneRowADay()
        P.WordTargetStartDate = Today.AddDays(1)
        P.WordTargetEndDate = Today.AddDays(10)
        P.WordTarget = 1000
        Dim o As New clsPickOpts With {.ReportFile = IO.Path.Combine(P.ExportFolder, "Target.html")}
        Call (New clsPrintDailyWritingTarget(P)).Print(o)
        Dim Html As String = IO.File.ReadAllText(o.ReportFile)
        Assert.Equal(11, Html.Split({"<tr>"}, StringSplitOptions.None).Length - 1)
        Assert.Contains(CStr(Today.AddDays(10)), Html)
    End Sub

    ' The synopsis numbers each scene by its chapter and its place in it.
    <Fact>
    Public Sub SynopsisNumbersScenesByChapter()
        P.SceneByID(P.Chapters.ChapterByIndex(2).SceneIDByIndex(1)).DescText = "Rain stops."
        Dim Text As String = IO.File.ReadAllText(SaveSynopsis(P, AllChapters()))
        Assert.Contains("  2.1 Rain stops.", Text)
    End Sub

    ' An unused scene exported with the others gets the divider before it, like any other.
    <Fact>
    Public Sub ExportedUnusedSceneGetsADividerBeforeIt()
        P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 2).Unused = True
        Dim o As clsPickOpts = AllChapters()
        o.WithUnused = True
        o.OutputFilename = IO.Path.Combine(P.ExportFolder, "Novel.rtf")
        Call (New clsExportToRTFNew).ExportToRTF(P, o)
        Assert.Equal(2, Split(IO.File.ReadAllText(o.OutputFilename), "* * *").Length)
        o.OutputFilename = IO.Path.Combine(P.ExportFolder, "Novel.docx")
        Call (New clsExportToDocX).ExportToDocX(P, o)
        Assert.Equal(2, Split(ZipText(o.OutputFilename, "word/document.xml"), "* * *").Length)
        Assert.Equal(2, Split(ProjectAsText(P, False, True, False), "* * *").Length)
    End Sub

    ' With summaries, each scene's description is written once.
    <Fact>
    Public Sub DocXSummaryHoldsTheDescriptionOnce()
        P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1).DescText = "A wet arrival."
        Dim o As clsPickOpts = AllChapters()
        o.SaveSummaries = True
        o.OutputFilename = IO.Path.Combine(P.ExportFolder, "Novel.docx")
        Call (New clsExportToDocX).ExportToDocX(P, o)
        Assert.Equal(2, Split(ZipText(o.OutputFilename, "word/document.xml"), "A wet arrival.").Length)
    End Sub

    Private Function LatexOfAllChapters() As String
        IO.File.WriteAllText(IO.Path.Combine(P.ProjectPath, "Header.tex"), "\documentclass{memoir}" & vbCrLf)
        SaveLatexRecipe(P, New clsLatexRecipe With {.LatexRecipeTitle = "Test profile", .LatexHeaderFile_Legacy = "Header.tex"})
        Dim o As clsPickOpts = AllChapters()
        o.SelectedLatexProfile = "Test profile"
        Return IO.File.ReadAllText((New clsExportToLaTeX).Export(P, o))
    End Function

    ' With no front matter, \mainmatter comes once, and a scene appended to the one before gets
    ' no scene divider.
    <Fact>
    Public Sub LatexStartsTheMainMatterOnceAndKeepsAppendedScenesJoined()
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        Dim Sc As Integer = P.AddNewScene(Ch1)
        P.SceneByID(Sc).Markup = "Later that night."
        P.SceneByID(Sc).AppendToPrevious = True
        Dim Tex As String = LatexOfAllChapters()
        Assert.Equal(2, Split(Tex, "\mainmatter").Length)
        Assert.Equal(2, Split(Tex, "\subsection*{}").Length)
    End Sub

    ' Inline LaTeX in either of its forms reaches the output without its markers.
    <Fact>
    Public Sub LatexKeepsInlineTexBare()
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        P.SceneByChIDAndIndex(Ch1, 1).Markup = "Edmund came <TEX \hfill /TEX> to the town."
        P.SceneByChIDAndIndex(Ch1, 2).Markup = "The inn <tex version=""3"">\vfill</tex> was full."
        Dim Tex As String = LatexOfAllChapters()
        Assert.Contains("Edmund came \hfill to the town.", Tex)
        Assert.Contains("The inn \vfill was full.", Tex)
    End Sub

    ' Two chapters with one title each get their title on their own first row.
    <Fact>
    Public Sub SynopsesTitleEachChapterEvenWhenTitlesRepeat()
        For Each C As clsChapter In P.Chapters
            C.Title = "Saltmarsh"
        Next
        Dim o As clsPickOpts = AllChapters()
        o.ReportFile = IO.Path.Combine(P.ExportFolder, "Brief.html")
        Call (New clsPrintBriefSynopsis(P)).Print(o)
        Assert.Equal(3, Split(IO.File.ReadAllText(o.ReportFile), "Saltmarsh").Length)
        o.ReportFile = IO.Path.Combine(P.ExportFolder, "Full.html")
        Call (New clsPrintFullSynopsis(P)).Print(o)
        Assert.Equal(3, Split(IO.File.ReadAllText(o.ReportFile), "Saltmarsh").Length)
    End Sub

    ' Each index card is headed by its own scene's title.
    <Fact>
    Public Sub IndexCardsShowTheSceneTitles()
        Dim o As clsPickOpts = AllChapters()
        o.ReportFile = IO.Path.Combine(P.ExportFolder, "Cards.html")
        Call (New clsPrintSceneIndexCards(P)).Print(o)
        Dim Html As String = IO.File.ReadAllText(o.ReportFile)
        Assert.Contains("Arrival", Html)
        Assert.Contains("Morning", Html)
    End Sub

    ' A time after noon keeps its hour when metadata is read and written back.
    <Fact>
    Public Sub MetadataKeepsAnAfternoonTime()
        Assert.Contains("DT=20240105.1430", (New clsMetadata("DT=20240105.1430")).ToBlock(False))
    End Sub

    ' A character's name is tagged where it stands alone, not inside a longer word.
    <Fact>
    Public Sub MetadataRepairTagsWholeNamesOnly()
        Dim S As clsScene = P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1)
        S.Metadata = "E=Edmund rides to Edmundsbury"
        RepairSceneMetadata(P, S, True)
        Assert.Contains($"C{S.ViewPointID} rides to Edmundsbury", S.Metadata)
    End Sub

    ' A scene that opens two parts of its own keeps the text that comes before the first.
    <Fact>
    Public Sub EpubKeepsTheTextBeforeTheFirstPartOfAScene()
        P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1).Markup = "Edmund came to the town on a wet night." & vbCrLf & "<HTM <p class='chapter'>Part A</p> /HTM>" & vbCrLf & "In part A." & vbCrLf & "<HTM <p class='chapter'>Part B</p> /HTM>" & vbCrLf & "In part B."
        Dim o As clsPickOpts = AllChapters()
        o.PickedFilename = "Book"
        Assert.True((New clsExportToEPUBIntegrated).ExportToEpub(P, New clsEbookExportSettings, o, ""))
        Dim Xhtml As String = ZipText(IO.Path.Combine(P.ExportFolder, "Epub", "Book.epub"), "html")
        Assert.Contains("In part B.", Xhtml)
        Assert.Contains("Edmund came to the town on a wet night.", Xhtml)
    End Sub

    ' The same through a preset's HTML, which is also written whole, from its head on.
    <Fact>
    Public Sub HtmlOfAPresetKeepsTheTextBeforeTheFirstPartOfAScene()
        P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1).Markup = "Edmund came to the town on a wet night." & vbCrLf & "<HTM <p class='chapter'>Part A</p> /HTM>" & vbCrLf & "In part A." & vbCrLf & "<HTM <p class='chapter'>Part B</p> /HTM>" & vbCrLf & "In part B."
        P.cEbookRecipes.Add(New clsEbookRecipe_Obsolete With {.Title = "Salt"}, "Salt")
        Dim Preset As New clsPreset With {.Name = "Book", .RecipeFilename = "Book", .EbookRecipeKey = "Salt", .LEGACY_ChIDsSemiColonSeparated = P.Chapters.ChapterByIndex(1).ID & ";" & P.Chapters.ChapterByIndex(2).ID & ";"}
        Assert.True((New clsExportToEPUBIntegrated(True)).ExportPreset(P, False, Preset, P.ExportFolder))
        Dim Html As String = IO.File.ReadAllText(IO.Path.Combine(P.ExportFolder, "Book.html"))
        Assert.StartsWith("<HTML>", Html)
        Assert.Contains("In part B.", Html)
        Assert.Contains("Edmund came to the town on a wet night.", Html)
    End Sub

    ' Exporting all presets makes the EPUB each preset asks for, whatever its exporter says.
    <Fact>
    Public Sub EbookExportOfAllPresetsKeepsThePresetsEpubChoice()
        Dim Exporter As New LibLorbeto.clsSettings
        Exporter.sSet("Title", "Salt")
        Exporter.SaveSettings(clsEpub.CreateFilenameFromExportName(P.EBKFolder, "Kindle"))
        Dim Calibre As String = ProjectTests.NewFolder()
        IO.File.WriteAllText(IO.Path.Combine(Calibre, "ebook-convert"), "")
        LibLorbeto.Globals.modGlobals.cSettings.sSet("CalibrePath", Calibre)
        P.cPresets.Add(New clsPreset With {.Name = "Shop", .EbookRecipeKey = "Kindle", .ExportEpubOverride = True, .LEGACY_ChIDsSemiColonSeparated = P.Chapters.ChapterByIndex(1).ID & ";"}, "Shop")
        Dim Scripts As String = ""
        Dim E As New clsExportToEbook
        AddHandler E.RunBat, Sub(F) Scripts &= F
        Assert.True(E.ExportToEbook(P, New clsEbookExportSettings, New clsPickOpts With {.UseAllPresets = True}, "", ""))
        Assert.Contains("ConvertToEpub", Scripts)
    End Sub

End Class
