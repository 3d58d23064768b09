Imports LibYW7
Imports Xunit

''' <summary>A small project built through clsProject's own calls, saved, loaded and edited.</summary>
Public Class ProjectTests
    Friend Shared Function NewFolder() As String
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath, "yw7test_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>Puts an xdg-open that runs Script first on PATH, for the desktop's opener; returns the PATH before.</summary>
    Friend Shared Function StandInOpener(Script As String) As String
        Dim Opener As String = IO.Path.Combine(NewFolder(), "xdg-open")
        IO.File.WriteAllText(Opener, "#!/bin/sh" & vbLf & Script & vbLf)
        Process.Start("chmod", "+x """ & Opener & """").WaitForExit()
        Dim OldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", IO.Path.GetDirectoryName(Opener) & ":" & OldPath)
        Return OldPath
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
        Dim P As clsProject = SmallProject(NewFolder())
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

    <Fact>
    Public Sub ChaptersAndScenesAreAddedAndDeletedInPlace()
        Dim P As clsProject = SmallProject(NewFolder())
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        Dim Ch2 As Integer = P.Chapters.ChapterByIndex(2).ID

        ' A chapter inserted after the first goes between the two, and the order is renumbered.
        Dim ChNew As Integer = P.InsertChapterAfter(Ch1)
        Assert.True(ChNew > 0)
        Assert.Equal({Ch1, ChNew, Ch2}, P.ChaptersAsList.Select(Function(C) C.ID).ToArray)
        Assert.Equal({1, 2, 3}, P.ChaptersAsList.Select(Function(C) C.SortOrder).ToArray)

        ' A scene added before index 1 becomes the chapter's first scene.
        Dim ScFirst As Integer = P.AddNewScene(Ch1, 1)
        Assert.Equal(3, P.ChapterByID(Ch1).SceneCount)
        Assert.Equal(ScFirst, P.ChapterByID(Ch1).SceneIDByIndex(1))

        ' Deleting a scene takes it out of its chapter.
        Dim Inn As Integer = P.SceneByChIDAndIndex(Ch1, 3).ID
        P.DeleteSceneByID(Inn)
        Assert.Equal(2, P.ChapterByID(Ch1).SceneCount)
        Assert.False(P.ChapterByID(Ch1).ContainsSceneID(Inn))

        ' Deleting a chapter deletes it with its scenes.
        Dim Morning As Integer = P.SceneByChIDAndIndex(Ch2, 1).ID
        P.DeleteChapterANDScenesByID(Ch2)
        Assert.False(P.Chapters.Contains(Ch2))
        Assert.False(P.ChaptersAsList.Any(Function(C) C.ContainsSceneID(Morning) AndAlso C.RegularChapter))

        ' What was done survives a save and a load.
        Assert.True(P.CriticalSave)
        Dim File As String = P.FileWithPath
        P.Clear()
        Dim Q As New clsProject
        Assert.True(Q.LoadProjV7(File))
        Assert.Equal(2, Q.ChapterByID(Ch1).SceneCount)
        Assert.Equal(ScFirst, Q.ChapterByID(Ch1).SceneIDByIndex(1))
        Assert.True(Q.Chapters.Contains(ChNew))
        Assert.False(Q.Chapters.Contains(Ch2))
        Q.Clear()
    End Sub

    ''' <summary>The main window refreshes on the notices the records raise, read under its own names.</summary>
    <Fact>
    Public Sub RecordNoticesReachTheWindowsUnderTheirNames()
        Dim P As clsProject = SmallProject(NewFolder())
        Dim Got As New List(Of IProjectUpdate)
        AddHandler P.DidSomething, Sub(U) Got.Add(U)
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        P.ChapterByID(Ch1).Save()
        P.DeleteSceneByID(P.SceneByChIDAndIndex(Ch1, 1).ID)
        Assert.Contains(Got, Function(U) U.ToWhat = eRecord.Chapter AndAlso U.DidWhat = eDidWhat.Updated AndAlso U.ID = Ch1)
        Assert.Contains(Got, Function(U) U.ToWhat = eRecord.Scene AndAlso U.DidWhat = eDidWhat.Deleted)
        P.Clear()
    End Sub

    ''' <summary>Ctrl with Next or Previous in the editor: the nearest used scene with the same viewpoint each way.</summary>
    <Fact>
    Public Sub SameViewpointSearchFindsTheNearestSceneEachWay()
        Dim P As clsProject = SmallProject(NewFolder())
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        Dim Arrival As clsScene = P.SceneByChIDAndIndex(Ch1, 1)
        Dim Inn As clsScene = P.SceneByChIDAndIndex(Ch1, 2)
        Dim Morning As clsScene = P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(2).ID, 1)
        Dim Late As Integer = P.AddNewScene(Ch1)
        For Each S As clsScene In {Inn, P.SceneByID(Late), Morning}
            S.SetViewpointByID(Arrival.ViewPointID)
        Next
        Arrival.Unused = True
        Assert.Equal(Late, P.NextSceneWithSameViewpoint(Inn.ID))
        Assert.Equal(Late, P.PrevSceneWithSameViewpoint(Morning.ID))
        P.Clear()
    End Sub
End Class
