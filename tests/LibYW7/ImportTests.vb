Imports LibYW7
Imports Xunit

''' <summary>Import of an older-format (yWriter2) project into the current project.</summary>
Public Class ImportTests
    ''' <summary>
    ''' Builds a yWriter2 project in a temporary folder: the project file, one chapter file, two
    ''' scene text files and a Characters folder. YW2ToCurrent turns it into XML, which is then
    ''' loaded against that same folder.
    ''' </summary>
    <Fact>
    Public Sub YW2ProjectBecomesChaptersScenesAndCharacters()
        Dim Folder As String = ProjectTests.NewFolder()
        ' Project file: title line, then label and value lines in pairs; other labels are chapters.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Old.yw2"), String.Join(vbCrLf,
            "Old Novel", "AUTHOR", "Ann Author", "WORDTARGET", "50000", """Part One""", "part1.txt", ""))
        ' Each scene starts with SCENE and its text file name, followed by label and value pairs.
        ' The second scene has no LONGDESC or STATUS.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "part1.txt"), String.Join(vbCrLf,
            "SCENE", "sc1.txt", "ACTOR", "Edmund", "DESC", "Arrival", "LONGDESC", "He arrives.", "STATUS", "2",
            "SCENE", "sc2.txt", "ACTOR", "Mary", "DESC", "Meeting", ""))
        IO.File.WriteAllText(IO.Path.Combine(Folder, "sc1.txt"), "Edmund came to the town.")
        IO.File.WriteAllText(IO.Path.Combine(Folder, "sc2.txt"), "Mary met him at the inn.")
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "Characters"))
        ' The file name matches the ACTOR value Edmund, and its "label:value" lines supply the
        ' full name checked below.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Characters", "Edmund.txt"), "FULLNAME:Edmund the First" & vbCrLf & "ALTERNATENAMES:Ed")

        Dim Xml As String = (New clsImportYW2).YW2ToCurrent(IO.Path.Combine(Folder, "Old.yw2"))
        Dim P As New clsProject
        Assert.True(P.LoadProjectFromXML(Folder, Xml))

        Assert.Equal("Old Novel", P.Title)
        Assert.Equal("Ann Author", P.AuthorName)
        Assert.Equal(50000, P.WordTarget)
        Assert.Equal(1, P.ChapterCount)
        Dim Ch As clsChapter = P.Chapters.ChapterByIndex(1)
        ' The quotes around the chapter label in the project file are expected to be dropped.
        Assert.Equal("Part One", Ch.Title)
        Assert.Equal(2, Ch.SceneCount)
        Dim S1 As clsScene = P.SceneByChIDAndIndex(Ch.ID, 1)
        Assert.Equal("Arrival", S1.Title)
        Assert.Equal("He arrives.", S1.DescText)
        ' The STATUS text "2" is expected to become the numeric status 2.
        Assert.Equal(2, S1.Status)
        Assert.Equal("Edmund came to the town.", S1.Markup)
        Dim Vp As clsCharacter = P.CharByID(S1.ViewPointID)
        Assert.Equal("Edmund", Vp.Title)
        Assert.Equal("Edmund the First", Vp.FullName)
        ' Mary has no file in the Characters folder, yet her ACTOR line is still expected to give
        ' a viewpoint character titled Mary.
        Assert.Equal("Mary", P.CharByID(P.SceneByChIDAndIndex(Ch.ID, 2).ViewPointID).Title)
    End Sub

    ''' <summary>
    ''' The IDs in this yWriter4 XML are chapter 2, scene 5, character 7 and location 3. The asserts
    ''' look records up by these same numbers, so the conversion must keep them rather than
    ''' renumber.
    ''' </summary>
    <Fact>
    Public Sub YW4ProjectKeepsItsIDsAndLinks()
        Dim File As String = IO.Path.Combine(ProjectTests.NewFolder(), "Old.yw4")
        IO.File.WriteAllText(File,
            "<YWRITER4><PROJECT><Title>Four</Title><AuthorName>Ann</AuthorName><FieldTitle1>Tension</FieldTitle1></PROJECT>" &
            "<CHARACTERS><CHARACTER><ID>7</ID><Title>Edmund</Title><Major>True</Major></CHARACTER></CHARACTERS>" &
            "<LOCATIONS><LOCATION><ID>3</ID><Title>Inn</Title></LOCATION></LOCATIONS>" &
            "<CHAPTERS><CHAPTER><ID>2</ID><Title>One</Title><Scenes><ScID>5</ScID></Scenes></CHAPTER></CHAPTERS>" &
            "<SCENES><SCENE><ID>5</ID><Title>Arrival</Title><BelongsToChID>2</BelongsToChID><Field1>4</Field1>" &
            "<TextRTF>{\rtf1 Edmund came to the inn.}</TextRTF><Characters><CharID>7</CharID></Characters>" &
            "<Locations><LocID>3</LocID></Locations></SCENE></SCENES>" &
            "<PROJECTNOTES><PROJECTNOTE><ID>1</ID><Title>Idea</Title></PROJECTNOTE></PROJECTNOTES></YWRITER4>")

        Dim P As New clsProject
        ' The converted XML is loaded against the folder of the old file.
        Assert.True(P.LoadProjectFromXML(IO.Path.GetDirectoryName(File), (New clsImportYW4).YW4toCurrent(File)))
        Assert.Equal("Four", P.Title)
        Assert.Equal("Tension", P.FieldTitle(1))
        Assert.Equal(1, P.ChapterCount)
        Dim S As clsScene = P.SceneByChIDAndIndex(2, 1)
        Assert.Equal(5, S.ID)
        ' Field1 and FieldTitle1 are expected to land in Field(1) and FieldTitle(1).
        Assert.Equal(4, S.Field(1))
        ' Trim lets the test pass if the RTF to markup conversion leaves surrounding whitespace.
        Assert.Equal("Edmund came to the inn.", S.Markup.Trim)
        ' The scene's only CharID, 7, is expected to become its viewpoint.
        Assert.Equal(7, S.ViewPointID)
        Assert.True(P.CharByID(7).Major)
        Assert.Equal("Inn", P.LocationByID(S.LocationIDByIndex(1)).Title)
        Assert.Equal("Idea", P.NoteByID(1).Title)
    End Sub

    ''' <summary>
    ''' The chapter word "Chapter" and the scene separator "* * *" are passed in, and the headings
    ''' are wrapped in bold inside h1. The last chapter's one line follows an empty line. The test
    ''' expects that line to become the whole markup of chapter 2's first scene.
    ''' </summary>
    <Fact>
    Public Sub WorkInProgressWithABoldHeadingBeforeAShortLastScene()
        Dim P As New clsProject
        Dim Text As String = "[h1][b]Chapter 1[/b][/h1]" & vbCrLf & "It began." & vbCrLf &
            "[h1][b]Chapter 2[/b][/h1]" & vbCrLf & vbCrLf & "The End."
        Assert.True((New clsImportWorkInProgress).ExtractWorkInProgressFromText(P, Text, "Chapter", "* * *"))
        Assert.Equal(2, P.ChapterCount)
        Assert.Equal("The End.", P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(2).ID, 1).Markup)
    End Sub

    ''' <summary>
    ''' Four non-empty paragraphs, three scenes to a chapter, give chapters of 3 and 1 scenes. The
    ''' leading empty line must not count as a scene.
    ''' </summary>
    <Fact>
    Public Sub OutlineParagraphsBecomeScenesThreeToAChapter()
        Dim P As New clsProject
        Assert.True(P.CreateEmptyProject(IO.Path.Combine(ProjectTests.NewFolder(), "Outline.yw7")))
        ' The file opens with a blank line, and the second paragraph ends with "!" and has no ".".
        Dim Text As String = String.Join(vbCrLf, "", "The ship comes in.", "Run, Ilse, run!", "She hides.", "Night falls.")
        Assert.True(ImportOutlineToScenes(P, Text, True))
        Assert.Equal({3, 1}, P.ChaptersAsList.Select(Function(C) C.SceneCount).ToArray)
        ' The second paragraph has a comma and ends with "!", and it is expected whole as the
        ' second scene's title.
        Assert.Equal("Run, Ilse, run!", P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 2).Title)
        P.Clear()
    End Sub
End Class
