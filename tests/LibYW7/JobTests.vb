Imports LibLorbeto
Imports LibYW7
Imports Xunit

''' <summary>Backup, copy and paste, and the proofing round trip on the small test project.</summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each Fact. So each test gets its own freshly saved small
    ''' project in its own folder, and Dispose clears it afterwards.
    ''' </summary>
    Private ReadOnly P As clsProject

    Public Sub New()
        P = ProjectTests.SmallProject(ProjectTests.NewFolder())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        P.Clear()
    End Sub

    ''' <summary>
    ''' The settings file passed in is zipped alongside the project file. The zip's name must equal
    ''' both TodaysBackupFilename and the LastFullBackupFilename the project records, and it must
    ''' lie under AutobackupsFolder.
    ''' </summary>
    <Fact>
    Public Sub BackupZipsTheProjectIntoTodaysFolder()
        Dim B As New clsBackupProject
        Dim Settings As String = IO.Path.Combine(P.ProjectPath, "test.ini")
        IO.File.WriteAllText(Settings, "[x]")
        Assert.True(B.BackupProject(P, Settings))
        Dim Zip As String = B.TodaysBackupFilename(P.FileWithPath, True)
        Assert.Equal(Zip, P.LastFullBackupFilename)
        Assert.StartsWith(B.AutobackupsFolder(P.ProjectPath), Zip)
        Using Z = IO.Compression.ZipFile.OpenRead(Zip)
            ' Entry Name is the file name without any folder part, so the check holds wherever the
            ' files sit inside the zip.
            Dim Names = Z.Entries.Select(Function(E) E.Name).ToList
            Assert.Contains("Novel.yw7", Names)
            Assert.Contains("test.ini", Names)
        End Using
        ' The alternative folder must exist.
        Assert.Throws(Of Exception)(Function() B.BackupProjectToAltfolder(P, Settings, True, IO.Path.Combine(P.ProjectPath, "nowhere")))
    End Sub

    ''' <summary>
    ''' Copy packs the chosen character IDs into a string whose kind GetPasteType reads back as
    ''' "character". Pasting it as Item is refused, while pasting it as Character adds a second
    ''' character with a new ID and the same title.
    ''' </summary>
    <Fact>
    Public Sub CopiedCharactersPasteAsNewOnesAndOnlyIntoTheirKind()
        Dim Hero As clsCharacter = P.Chars.ByIndex(1)
        Dim Ids As New clsCollection(Of Integer)
        ' The collection is keyed by the ID as text.
        Ids.Add(Hero.ID, CStr(Hero.ID))
        Dim Package As String = modPackage.Copy(P, eRecord.Character, Ids)

        Assert.Equal("character", modPaste.GetPasteType(P, Package))
        Assert.False(modPaste.Paste(P, eRecord.Item, Package))
        Assert.True(modPaste.Paste(P, eRecord.Character, Package))
        Assert.Equal(2, P.Chars.Count)
        Dim Copy As clsCharacter = P.Chars.ByIndex(2)
        Assert.NotEqual(Hero.ID, Copy.ID)
        Assert.Equal("Edmund", Copy.Title)
    End Sub

    ''' <summary>
    ''' The proof of chapter 1 is one markup string that spans both of its scenes, with the bold
    ''' tags kept.
    ''' </summary>
    <Fact>
    Public Sub ProofedChapterTextGoesBackIntoItsScenes()
        Dim Ch1 As clsChapter = P.Chapters.ChapterByIndex(1)
        Dim Proof As String = modProofing.ChapterProofAsMarkup(P, Ch1.ID, False)
        Assert.Contains("The inn was full of [b]noise[/b].", Proof)

        Dim Corrected As String = Proof.Replace("wet night", "dark night")
        ' With one chapter of two scenes proofed, the extract call is expected to return 2. The
        ' edit must land only in the first scene, and the second scene's text must stay unchanged.
        Assert.Equal(2, modProofing.ExtractProofedChaptersFromMarkup(P, Corrected))
        Assert.Equal("Edmund came to the town on a dark night.", P.SceneByChIDAndIndex(Ch1.ID, 1).Markup)
        Assert.Equal("The inn was full of [b]noise[/b].", P.SceneByChIDAndIndex(Ch1.ID, 2).Markup)

        ' Through RTF, as the proofed file comes back.
        Dim Rtf As String = Globals.cRTF.MarkupToRTF(Proof.Replace("noise", "song"))
        ' The same round trip through RTF, as the proofed file comes back; the bold markup must
        ' survive MarkupToRTF and the extraction.
        Assert.Equal(2, modProofing.ExtractProofedChapters(P, Rtf))
        Assert.Equal("The inn was full of [b]song[/b].", P.SceneByChIDAndIndex(Ch1.ID, 2).Markup)
    End Sub

    ''' <summary>
    ''' The FILENAME line gives the source project's path ahead of the packaged chapter. Q already
    ''' has a chapter with one scene and a character of its own. The pasted chapter must follow as
    ''' chapter 2, and the viewpoint Edmund must be added as Q's second character. Q's own chapter
    ''' must keep its single scene.
    ''' </summary>
    <Fact>
    Public Sub ChaptersCopiedFromAnotherProjectPasteWithTheirScenesAndViewpoints()
        Dim Ch1 As clsChapter = P.Chapters.ChapterByIndex(1)
        Dim Ids As New clsCollection(Of Integer)
        Ids.Add(Ch1.ID, CStr(Ch1.ID))
        Dim Data As String = "<FILENAME>" & P.FileWithPath & "</FILENAME>" & vbCrLf & modPackage.PackageChapters(P, Ids)

        Dim Q As New clsProject
        Assert.True(Q.CreateEmptyProject(IO.Path.Combine(ProjectTests.NewFolder(), "Other.yw7")))
        Dim Own As Integer = Q.AddNewChapter
        Q.AddNewScene(Own)
        Q.AddNewChar()
        modPaste.PasteChapters(Q, Data, False)

        Assert.Equal(2, Q.ChapterCount)
        Dim Pasted As clsChapter = Q.Chapters.ChapterByIndex(2)
        Assert.Equal("Chapter 1", Pasted.Title)
        Assert.Equal(2, Pasted.SceneCount)
        Dim S As clsScene = Q.SceneByChIDAndIndex(Pasted.ID, 1)
        Assert.Equal("Edmund came to the town on a wet night.", S.Markup)
        Assert.Equal("Edmund", Q.CharByID(S.ViewPointID).Title)
        Assert.Equal(2, Q.Chars.Count)
        Assert.Equal(1, Q.ChapterByID(Own).SceneCount)
        Q.Clear()
    End Sub

    ''' <summary>The editor's backup timer keeps offering the last edit; a later call writes it.</summary>
    <Fact>
    Public Sub TheLastEditIsBackedUpWhileItStaysUnchanged()
        Dim Sc As clsScene = P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1)
        Dim Written As Integer = 0
        ' Each Progress message that starts with "Last Autosave" is counted as one backup written.
        AddHandler P.Progress, Sub(S) If S.StartsWith("Last Autosave") Then Written += 1
        ' After this call the module's first-backup write is used up.
        EditorBackups.AutoBackup(P, "{\rtf1 Edmund came to the town.}", Sc.Title, Sc.ID, False)
        EditorBackups.ResetBackupTimer(P)
        ' Counts from the first call and the reset are discarded before the checked calls.
        Written = 0
        ' Five calls offer the same changed text, and exactly one write is expected among them.
        For I As Integer = 1 To 5
            EditorBackups.AutoBackup(P, "{\rtf1 Edmund came to the town at night.}", Sc.Title, Sc.ID, False)
        Next
        Assert.Equal(1, Written)
    End Sub
End Class
