Imports LibYW7
Imports Xunit

''' <summary>A small project built through clsProject's own calls, saved, loaded and edited.</summary>
Public Class ProjectTests
    Friend Shared Function NewFolder() As String
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath, "yw7test_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>Two chapters with two scenes and one with one, a character as viewpoint, saved to Folder\Novel.yw7.</summary>
    Friend Shared Function SmallProject(Folder As String) As clsProject
        Dim P As New clsProject
        Assert.True(P.CreateEmptyProject(IO.Path.Combine(Folder, "Novel.yw7")))
        P.Title = "The Test Novel"
        P.AuthorName = "Ann Author"
        Dim Ch1 As Integer = P.AddNewChapter
        Dim Ch2 As Integer = P.AddNewChapter
        P.ChapterByID(Ch1).Title = "Chapter 1"
        P.ChapterByID(Ch2).Title = "Chapter 2"
        Dim Hero As Integer = P.AddNewChar
        P.CharByID(Hero).Title = "Edmund"
        Dim Sc As Integer = P.AddNewScene(Ch1)
        P.SceneByID(Sc).Title = "Arrival"
        P.SceneByID(Sc).Markup = "Edmund came to the town on a wet night."
        P.SceneByID(Sc).SetViewpointByID(Hero)
        Sc = P.AddNewScene(Ch1)
        P.SceneByID(Sc).Title = "The inn"
        P.SceneByID(Sc).Markup = "The inn was full of [b]noise[/b]."
        Sc = P.AddNewScene(Ch2)
        P.SceneByID(Sc).Title = "Morning"
        P.SceneByID(Sc).Markup = "In the morning the rain had stopped."
        Assert.True(P.CriticalSave)
        Return P
    End Function

    <Fact>
    Public Sub SavedProjectLoadsBackWithItsChaptersScenesAndText()
        Dim Folder As String = NewFolder()
        Dim P As clsProject = SmallProject(Folder)
        Dim File As String = P.FileWithPath
        P.Clear()

        Dim Q As New clsProject
        Assert.True(Q.LoadProjV7(File))
        Assert.Equal("The Test Novel", Q.Title)
        Assert.Equal("Ann Author", Q.AuthorName)
        Assert.Equal(2, Q.ChapterCount)
        Dim Ch1 As clsChapter = Q.Chapters.ChapterByIndex(1)
        Assert.Equal("Chapter 1", Ch1.Title)
        Assert.Equal(2, Ch1.SceneCount)
        Dim S As clsScene = Q.SceneByChIDAndIndex(Ch1.ID, 1)
        Assert.Equal("Arrival", S.Title)
        Assert.Equal("Edmund came to the town on a wet night.", S.Markup)
        Assert.Equal("Edmund", Q.CharByID(S.ViewPointID).Title)
        Assert.Equal("The inn was full of [b]noise[/b].", Q.SceneByChIDAndIndex(Ch1.ID, 2).Markup)
        Q.Clear()
    End Sub
End Class
