Imports System.Reflection
Imports LibYW7
Imports Xunit

''' <summary>Chapter, scene and project commands of the main window, run from their menus on a small project.</summary>
Public Class FrmMainCommandTests

    Private Shared Function Reload(File As String) As clsProject
        Dim Q As New clsProject
        Assert.True(Q.LoadProjV7(File))
        Return Q
    End Function

    Private Shared Function SceneTitles(P As clsProject, Ch As clsChapter) As String()
        Return Ch.SceneIDs.Cast(Of Integer).Select(Function(ID) P.SceneByID(ID).Title).ToArray
    End Function

    ''' <summary>Every line of the scene becomes a scene titled with the line alone, with no carriage return left on it.</summary>
    <Fact>
    Public Sub OutlineMakesScenesTitledWithTheirLines()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Arrival As clsScene = P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1)
        Arrival.Markup = "Edmund came." & vbCrLf & "He slept." & vbCrLf & vbCrLf & "Morning came."
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                frm.CurrentScID = Arrival.ID
                Using MainWindow.AnswerDialogs("Yes", "OK")
                    frm.tsbCreateScenesAndChaptersFromScene.PerformClick()
                End Using
                frm.mnuSaveProj.PerformClick()
            End Sub)
        Dim Q As clsProject = Reload(P.FileWithPath)
        Dim Titles = Q.ChaptersAsList.Where(Function(C) C.Title.StartsWith("New Chapter")).SelectMany(Function(C) SceneTitles(Q, C))
        Assert.Equal({"Edmund came.", "He slept.", "Morning came."}, Titles)
    End Sub

    ''' <summary>Each scene whose text repeats another's is deleted, also when two such scenes stand next to each other.</summary>
    <Fact>
    Public Sub DeleteDuplicateScenesDeletesEveryRepeat()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Ch1 As clsChapter = P.Chapters.ChapterByIndex(1)
        For Each Text As String In {P.SceneByChIDAndIndex(Ch1.ID, 1).Markup, P.SceneByChIDAndIndex(Ch1.ID, 2).Markup}
            P.SceneByID(P.AddNewScene(Ch1.ID)).Markup = Text
        Next
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                Using MainWindow.AnswerDialogs("Yes", "OK")
                    frm.DeleteDuplicateScenesToolStripMenuItem.PerformClick()
                End Using
            End Sub)
        Dim Q As clsProject = Reload(P.FileWithPath)
        Dim Left = Q.ChapterByID(Ch1.ID).SceneIDs.Cast(Of Integer).Select(Function(ID) Q.SceneByID(ID).Markup)
        Assert.Equal({"Edmund came to the town on a wet night.", "The inn was full of [b]noise[/b]."}, Left)
    End Sub

    ''' <summary>Of two exported chapters, only the scenes inside the first are parted by a divider.</summary>
    <Fact>
    Public Sub RtfExportOfChaptersPutsDividersOnlyBetweenScenesOfAChapter()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Rtf As String = IO.Path.Combine(P.ProjectPath, "Chapters.rtf")
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                For Each Ch As clsChapter In P.ChaptersAsList
                    frm.SJLChapters.Items(Ch.ID.ToString).Selected = True
                Next
                Using MainWindow.AnswerDialogs(Rtf)
                    frm.ToRTFToolStripMenuItem.PerformClick()
                End Using
            End Sub)
        Dim Text As String = IO.File.ReadAllText(Rtf)
        Assert.Contains("the rain had stopped", Text)
        Assert.Equal(1, Text.Split({"* * *"}, StringSplitOptions.None).Length - 1)
    End Sub

    ''' <summary>With drag operations disabled, dragging the last chapter or scene onto the first moves nothing.</summary>
    <Fact>
    Public Sub DisabledDragLeavesChaptersAndScenesInOrder()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        P.DragLocked = True
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                For Each List In {frm.SJLChapters, frm.SJLScenes}
                    ' As the mouse does: the last row is selected, dragged, and dropped on the first.
                    List.Items(List.Items.Count - 1).Selected = True
                    Dim At As Point = List.PointToScreen(New Point(5, 1))
                    Dim Args As New DragEventArgs(New DataObject(""), 0, At.X, At.Y, DragDropEffects.Move, DragDropEffects.Move)
                    For Each Handler As String In {"_ItemDrag", "_DragDrop"}
                        GetType(yWriter7.frmMain).GetMethod(List.Name & Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {List, Args})
                    Next
                Next
                frm.mnuSaveProj.PerformClick()
            End Sub)
        Dim Q As clsProject = Reload(P.FileWithPath)
        Assert.Equal({"Chapter 1", "Chapter 2"}, Q.ChaptersAsList.Select(Function(C) C.Title))
        Assert.Equal({"Arrival", "The inn"}, SceneTitles(Q, Q.Chapters.ChapterByIndex(1)))
    End Sub

    ''' <summary>
    ''' Appended characters, locations and items whose IDs the project already holds get new IDs,
    ''' and the appended scene still names the same records, its viewpoint first.
    ''' </summary>
    <Fact>
    Public Sub AppendGivesDonorRecordsNewIDsAndKeepsTheSceneLinks()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        P.LocationByID(P.AddNewLocation).Title = "Inn"
        P.ItemByID(P.AddNewItem).Title = "Lamp"
        Assert.True(P.CriticalSave)
        Dim D As New clsProject
        Assert.True(D.CreateEmptyProject(IO.Path.Combine(ProjectTests.NewFolder(), "Donor.yw7")))
        Dim Sc As clsScene = D.SceneByID(D.AddNewScene(D.AddNewChapter))
        Sc.Title = "Harbour scene"
        For Each Name As String In {"Tam", "Ilse"}
            Dim ID As Integer = D.AddNewChar
            D.CharByID(ID).Title = Name
            Sc.AddCharByID(ID)
            ID = D.AddNewLocation
            D.LocationByID(ID).Title = Name & "'s house"
            Sc.AddLocationByID(ID)
            ID = D.AddNewItem
            D.ItemByID(ID).Title = Name & "'s key"
            Sc.AddItemByID(ID)
        Next
        Assert.True(D.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                Using MainWindow.AnswerDialogs(D.FileWithPath)
                    frm.AppendYWriter5ProjectToolStripMenuItem.PerformClick()
                End Using
            End Sub)
        Dim Q As clsProject = Reload(P.FileWithPath)
        Dim S As clsScene = Q.Scenes.Cast(Of clsScene).Single(Function(X) X.Title = "Harbour scene")
        Assert.Equal({"Tam", "Ilse"}, S.CharIDs.Select(Function(ID) Q.CharByID(ID).Title))
        Assert.Equal({"Tam's house", "Ilse's house"}, S.LocIDs.Select(Function(ID) Q.LocationByID(ID).Title))
        Assert.Equal({"Tam's key", "Ilse's key"}, S.ItemIDs.Select(Function(ID) Q.ItemByID(ID).Title))
        Assert.Equal(3, Q.Chars.Count)
    End Sub
End Class
