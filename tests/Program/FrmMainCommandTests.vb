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

    ''' <summary>
    ''' Both scenes of a chapter cloned and the first clone deleted to Trash: the live scene is no
    ''' duplicate of that copy and stays in its chapter, and one of the live pair goes to Trash.
    ''' </summary>
    <Fact>
    Public Sub DeleteDuplicateScenesLeavesTheLiveSceneOfACopyInTrash()
        Dim file As String = ProjectTests.SmallProject(ProjectTests.NewFolder()).FileWithPath
        MainWindow.WithMainWindow(file,
            Sub(frm)
                frm.SJLScenes.Items(0).Selected = True
                frm.SJLScenes.Items(1).Selected = True
                frm.DuplicateThisSceneToolStripMenuItem.PerformClick()
                Settle()
                SelectOnly(frm.SJLScenes, CInt(frm.SJLScenes.Items(2).Key))
                Using MainWindow.AnswerDialogs("Yes")
                    frm.mnuRemoveScene.PerformClick()
                End Using
                Using MainWindow.AnswerDialogs("Yes", "OK")
                    frm.DeleteDuplicateScenesToolStripMenuItem.PerformClick()
                End Using
            End Sub)
        Dim Q As clsProject = Reload(file)
        Assert.Equal({"Arrival", "The inn"}, SceneTitles(Q, Q.Chapters.ChapterByIndex(1)))
        Assert.Equal({"Arrival", "The inn"}, SceneTitles(Q, Q.TrashChapter))
    End Sub

    ''' <summary>Of two exported chapters, only the scenes inside the first are parted by a divider.</summary>
    <Fact>
    Public Sub RtfExportOfChaptersPutsDividersOnlyBetweenScenesOfAChapter()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Text As String = ChaptersToRtf(P, P.ChaptersAsList.ToArray)
        Assert.Contains("the rain had stopped", Text)
        Assert.Equal(1, Text.Split({"* * *"}, StringSplitOptions.None).Length - 1)
    End Sub

    ''' <summary>A scene appended to the previous one is exported with no divider and no second chapter heading.</summary>
    <Fact>
    Public Sub RtfExportOfChaptersAddsNothingBeforeAnAppendedScene()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Ch1 As clsChapter = P.Chapters.ChapterByIndex(1)
        P.SceneByChIDAndIndex(Ch1.ID, 2).AppendToPrevious = True
        Assert.True(P.CriticalSave)
        Dim Text As String = ChaptersToRtf(P, Ch1)
        Assert.Contains("The inn was full of", Text)
        Assert.Equal(1, Text.Split({"Chapter 1"}, StringSplitOptions.None).Length - 1)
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

    ''' <summary>
    ''' A donor of three chapters appended after the project's chapters: each keeps only its own
    ''' scenes, in donor order, and the chapters are numbered in their new order.
    ''' </summary>
    <Fact>
    Public Sub AppendPutsEachDonorSceneInItsOwnChapterAfterTheProjects()
        Dim file As String = ProjectTests.SmallProject(ProjectTests.NewFolder()).FileWithPath
        Dim D As New clsProject
        Assert.True(D.CreateEmptyProject(IO.Path.Combine(ProjectTests.NewFolder(), "Donor.yw7")))
        For Each Part As String In {"A", "B", "C"}
            Dim Ch As Integer = D.AddNewChapter
            D.ChapterByID(Ch).Title = "Part " & Part
            D.ChapterByID(Ch).SortOrder = D.ChapterCount
            D.SceneByID(D.AddNewScene(Ch)).Title = Part & "1"
            D.SceneByID(D.AddNewScene(Ch)).Title = Part & "2"
        Next
        Assert.True(D.CriticalSave)
        MainWindow.WithMainWindow(file,
            Sub(frm)
                Using MainWindow.AnswerDialogs(D.FileWithPath)
                    frm.AppendYWriter5ProjectToolStripMenuItem.PerformClick()
                End Using
            End Sub)
        Dim Q As clsProject = Reload(file)
        Assert.Equal({"Chapter 1", "Chapter 2", "Part A", "Part B", "Part C"}, Q.ChaptersAsList.Select(Function(C) C.Title))
        Assert.Equal({"A1 A2", "B1 B2", "C1 C2"}, Q.ChaptersAsList.Skip(2).Select(Function(C) String.Join(" ", SceneTitles(Q, C))))
        Assert.Equal({1, 2, 3, 4, 5}, Q.ChaptersAsList.Select(Function(C) C.SortOrder))
    End Sub

    ''' <summary>Lets the window's update queue (a 250 ms timer) run.</summary>
    Private Shared Sub Settle()
        Dim Until As Date = Now.AddMilliseconds(800)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Sub SelectOnly(List As LibLorbetoControls.CustomControls.SJList, ID As Integer)
        List.DeselectAll(False)
        List.FocusRowByKey(ID.ToString)
    End Sub

    ''' <summary>Runs the window's own event handler Name for a control's event.</summary>
    Private Shared Sub RunHandler(frm As yWriter7.frmMain, Name As String, Sender As Control, e As EventArgs)
        GetType(yWriter7.frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Sender, e})
    End Sub

    ''' <summary>The small project with one more character, Rosa, whose ID is given back.</summary>
    Private Shared Function ProjectWithRosa(ByRef Rosa As Integer) As String
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Rosa = P.AddNewChar
        P.CharByID(Rosa).Title = "Rosa"
        Assert.True(P.CriticalSave)
        Return P.FileWithPath
    End Function

    ''' <summary>Exports the given chapters through the chapter list's To RTF and gives back the file's text.</summary>
    Private Shared Function ChaptersToRtf(P As clsProject, ParamArray Chapters() As clsChapter) As String
        Dim Rtf As String = IO.Path.Combine(P.ProjectPath, "Chapters.rtf")
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                For Each Ch As clsChapter In Chapters
                    frm.SJLChapters.Items(Ch.ID.ToString).Selected = True
                Next
                Using MainWindow.AnswerDialogs(Rtf)
                    frm.ToRTFToolStripMenuItem.PerformClick()
                End Using
            End Sub)
        Return IO.File.ReadAllText(Rtf)
    End Function

    ''' <summary>A right-click: the window message that opens a control's context menu.</summary>
    Private Shared Sub RightClick(List As Control)
        Dim At As Point = List.PointToScreen(New Point(5, 5))
        Dim Msg As Message = Message.Create(List.Handle, &H7B, List.Handle, New IntPtr(At.Y << 16 Or At.X))
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(List, {Msg})
    End Sub

    ''' <summary>Opens each menu of the path in turn, as a user does, and clicks its last item.</summary>
    Private Shared Sub ClickMenu(ParamArray Path() As ToolStripMenuItem)
        For Each Menu As ToolStripMenuItem In Path.Take(Path.Length - 1)
            Menu.ShowDropDown()
        Next
        Path.Last.PerformClick()
        Path.First.HideDropDown()
    End Sub

    ''' <summary>Chapter > Combine selected chapters with both chapters selected.</summary>
    <Fact>
    Public Sub CombineSelectedChapters_MovesEveryScene_IntoTheFirst()
        Dim file As String = ProjectTests.SmallProject(ProjectTests.NewFolder()).FileWithPath
        MainWindow.WithMainWindow(file,
            Sub(frm)
                For Each Row As LibLorbetoControls.CustomControls.clsRow In frm.SJLChapters.Items
                    Row.Selected = True
                Next
                ClickMenu(frm.mnuChapters, frm.CombineSelectedChaptersToolStripMenuItem)
                ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                Dim Q As clsProject = Reload(file)
                Assert.Equal(1, Q.ChapterCount)
                Assert.Equal(3, Q.Chapters.ChapterByIndex(1).SceneCount)
            End Sub)
    End Sub

    ''' <summary>Renumber chapters: the chapter list shows the new titles.</summary>
    <Fact>
    Public Sub RenumberChapters_RefreshesTheChapterList()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        P.Chapters.ChapterByIndex(1).Title = "Chapter 7"
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                Using MainWindow.AnswerDialogs("Yes")
                    ClickMenu(frm.mnuChapters, frm.mnuRenumber)
                End Using
                Settle()
                Assert.Equal("Chapter 1", frm.SJLChapters.Items(0).Text)
            End Sub)
    End Sub

    ''' <summary>A chapter cut and pasted after another keeps its place by SortOrder in the saved file.</summary>
    <Fact>
    Public Sub CutAndPasteChapter_RenumbersSortOrder()
        Dim file As String = ProjectTests.SmallProject(ProjectTests.NewFolder()).FileWithPath
        MainWindow.WithMainWindow(file,
            Sub(frm)
                Dim Ch1 As Integer = CInt(frm.SJLChapters.Items(0).Key)
                Dim Ch2 As Integer = CInt(frm.SJLChapters.Items(1).Key)
                SelectOnly(frm.SJLChapters, Ch1)
                frm.ctxCutChapters.PerformClick()
                SelectOnly(frm.SJLChapters, Ch2)
                frm.ctxPasteChapters.PerformClick()
                ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                Dim Q As clsProject = Reload(file)
                Assert.Equal({Ch2, Ch1}, Q.ChaptersAsList.Select(Function(C) C.ID).ToArray)
                Assert.Equal({1, 2}, Q.ChaptersAsList.Select(Function(C) C.SortOrder).ToArray)
            End Sub)
    End Sub

    ''' <summary>
    ''' The scene tab's character lists: a character dragged from "All Characters" to "In this
    ''' scene" is added, and that list's right-click menu makes it the viewpoint.
    ''' </summary>
    <Fact>
    Public Sub SceneCharacterLists_DragInAndSetAsViewpoint()
        Dim Rosa As Integer
        Dim file As String = ProjectWithRosa(Rosa)
        MainWindow.WithMainWindow(file,
            Sub(frm)
                Dim Arrival As Integer = CInt(frm.SJLScenes.Items(0).Key)
                SelectOnly(frm.SJLScenes, Arrival)
                frm.TabControlScene.SelectedTab = frm.tabSceneCharacters
                Dim Drag As New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)
                SelectOnly(frm.SJLCharAll, Rosa)
                RunHandler(frm, "SJLCharAll_ItemDrag", frm.SJLCharAll, Drag)
                RunHandler(frm, "SJLCharUsed_DragDrop", frm.SJLCharUsed, Drag)
                Settle()
                SelectOnly(frm.SJLCharUsed, Rosa)
                RightClick(frm.SJLCharUsed)
                Assert.True(frm.ctxSJLRC.Visible)
                frm.ctxSetVPSJ.PerformClick()
                frm.ctxSJLRC.Close()
                ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                Dim S As clsScene = Reload(file).SceneByID(Arrival)
                Assert.Contains(Rosa, S.CharIDs)
                Assert.Equal(Rosa, S.ViewPointID)
            End Sub)
    End Sub

    ''' <summary>
    ''' The scene tab's record lists' right-click menu: "Add to all selected scenes" from "All
    ''' Characters" adds the selected character to both selected scenes, and "Add new" adds a location.
    ''' </summary>
    <Fact>
    Public Sub SceneRecordListsMenu_AddToAllSelectedScenesAndAddNew()
        Dim Rosa As Integer
        Dim file As String = ProjectWithRosa(Rosa)
        MainWindow.WithMainWindow(file,
            Sub(frm)
                Dim Scenes As Integer() = {CInt(frm.SJLScenes.Items(0).Key), CInt(frm.SJLScenes.Items(1).Key)}
                frm.SJLScenes.Items(0).Selected = True
                frm.SJLScenes.Items(1).Selected = True
                frm.TabControlScene.SelectedTab = frm.tabSceneCharacters
                SelectOnly(frm.SJLCharAll, Rosa)
                Dim Titles As String() = Scenes.Select(Function(ID) frm.SJLScenes.Items(ID.ToString).Subitems(2).Text).ToArray
                For Each Clicked As (List As Control, Item As ToolStripMenuItem) In {(frm.SJLCharAll, frm.ctxAddToAllSelectedScenes), (frm.SJLLocAll, frm.ctxAddNewSJ)}
                    RightClick(Clicked.List)
                    Using MainWindow.AnswerDialogs("OK")
                        Clicked.Item.PerformClick()
                    End Using
                    frm.ctxSJLRC.Close()
                Next
                ' Each selected scene's own row shows its title and the added character at once.
                Assert.Equal(Titles, Scenes.Select(Function(ID) frm.SJLScenes.Items(ID.ToString).Subitems(2).Text))
                Assert.All(Scenes, Sub(ID) Assert.Contains("Rosa", frm.SJLScenes.Items(ID.ToString).Subitems(7).Text))
                ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                Dim Q As clsProject = Reload(file)
                Assert.All(Scenes, Sub(ID) Assert.Contains(Rosa, Q.SceneByID(ID).CharIDs))
                Assert.Equal(1, Q.Locations.Count)
            End Sub)
    End Sub

    ''' <summary>
    ''' Scene > Copy first line to scene description: selected scenes, then selected chapters, then
    ''' all scenes, adding to what is there (so the scenes the first two filled have it twice).
    ''' </summary>
    <Fact>
    Public Sub CopyFirstLineToDescription_FromEachMenuItem()
        Dim file As String = ProjectTests.SmallProject(ProjectTests.NewFolder()).FileWithPath
        MainWindow.WithMainWindow(file,
            Sub(frm)
                Dim Ch2 As Integer = CInt(frm.SJLChapters.Items(1).Key)
                Dim Arrival As Integer = CInt(frm.SJLScenes.Items(0).Key)
                SelectOnly(frm.SJLScenes, Arrival)
                Using MainWindow.AnswerDialogs("Yes", "Yes")
                    ClickMenu(frm.mnuScene, frm.mnuCopyFirstLineToDesc, frm.mnuToSelectedScenesDesc)
                End Using
                SelectOnly(frm.SJLChapters, Ch2)
                Using MainWindow.AnswerDialogs("Yes", "Yes")
                    ClickMenu(frm.mnuScene, frm.mnuCopyFirstLineToDesc, frm.mnuToSelectedChaptersDesc)
                End Using
                ' Neither skipping nor replacing: the first line is added below what is there.
                Using MainWindow.AnswerDialogs("No", "No", "Yes")
                    ClickMenu(frm.mnuScene, frm.mnuCopyFirstLineToDesc, frm.mnuToAllScenesDesc)
                End Using
                ClickMenu(frm.mnuProject, frm.mnuSaveProj)
                Dim Q As clsProject = Reload(file)
                Dim Descs As String() = Q.ChaptersAsList.SelectMany(Function(C) C.SceneIDs).Select(Function(ID) Q.SceneByID(ID).DescText).ToArray
                Assert.Equal({2, 1, 2}, Descs.Select(Function(D) D.Split(ControlChars.Lf).Length).ToArray)
                Assert.StartsWith("Edmund came to the town", Descs(0))
                Assert.StartsWith("The inn was full of", Descs(1))
                Assert.StartsWith("In the morning", Descs(2))
            End Sub)
    End Sub

    ''' <summary>The viewpoint removed from the scene through "All Characters" passes to the scene's other character.</summary>
    <Fact>
    Public Sub RemoveViewpointFromAllCharacters_PassesItToTheOtherCharacter()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Arrival As clsScene = P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1)
        Dim Edmund As Integer = Arrival.ViewPointID
        Dim Rosa As Integer = P.AddNewChar
        P.CharByID(Rosa).Title = "Rosa"
        Arrival.AddCharByID(Rosa)
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                SelectOnly(frm.SJLScenes, Arrival.ID)
                frm.TabControlScene.SelectedTab = frm.tabSceneCharacters
                Settle()
                SelectOnly(frm.SJLCharAll, Edmund)
                RightClick(frm.SJLCharAll)
                frm.ctxRemoveSJ.PerformClick()
                frm.ctxSJLRC.Close()
                ClickMenu(frm.mnuProject, frm.mnuSaveProj)
            End Sub)
        Dim S As clsScene = Reload(P.FileWithPath).SceneByID(Arrival.ID)
        Assert.Equal({Rosa}, S.CharIDs)
        Assert.Equal(Rosa, S.ViewPointID)
    End Sub

    ''' <summary>Scene > Copy first line to scene title: raw code before the first sentence is left out.</summary>
    <Fact>
    Public Sub CopyFirstLineToTitle_LeavesOutRawCode()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Arrival As clsScene = P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1)
        Arrival.Markup = "<htm><hr></htm>Edmund came. He slept."
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                SelectOnly(frm.SJLScenes, Arrival.ID)
                Using MainWindow.AnswerDialogs("Yes")
                    ClickMenu(frm.mnuScene, frm.mnuCopyFirstLineToSceneTitle, frm.mnuToSelectedScenesTitle)
                End Using
                ClickMenu(frm.mnuProject, frm.mnuSaveProj)
            End Sub)
        Assert.Equal("Edmund came.", Reload(P.FileWithPath).SceneByID(Arrival.ID).Title)
    End Sub

    ''' <summary>Reports > Daily Writing Target after the start date: one row a day from today through the end date.</summary>
    <Fact>
    Public Sub DailyWritingTarget_AfterTheStartDate_RunsThroughTheEndDate()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        P.WordTargetStartDate = Today.AddDays(-4)
        P.WordTargetEndDate = Today.AddDays(5)
        P.WordTarget = 1000
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath, Sub(frm) ClickMenu(frm.mnuPrint, frm.mnuDailyWritingTargetToolStripMenuItem))
        Dim Html As String = IO.File.ReadAllText(IO.Path.Combine(P.ExportFolder, "Daily Writing Target.html"))
        Assert.Equal(7, Html.Split({"<tr>"}, StringSplitOptions.None).Length - 1)
        Assert.Contains(CStr(Today.AddDays(5)), Html)
    End Sub

    ''' <summary>
    ''' Find "looked", then Find Next twice: the next scene of the chapter and the first scene of a
    ''' later chapter are each searched from their start, though the scene left holds more text.
    ''' </summary>
    <Fact>
    Public Sub FindNext_SearchesEachFollowingSceneFromItsStart()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Ch1 As clsChapter = P.Chapters.ChapterByIndex(1)
        P.SceneByChIDAndIndex(Ch1.ID, 1).Markup = "Edmund came to the town and looked at the wet night."
        P.SceneByChIDAndIndex(Ch1.ID, 2).Markup = "He looked in."
        Dim Ch2 As clsChapter = P.Chapters.ChapterByIndex(2)
        P.SceneByChIDAndIndex(Ch2.ID, 1).Markup = "In the morning the rain had stopped and Edmund looked out."
        Dim Ch3 As Integer = P.AddNewChapter
        P.SceneByID(P.AddNewScene(Ch3)).Markup = "He looked up."
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                Using MainWindow.AnswerDialogs()
                    frm.mnuFindLooked.PerformClick()
                    Assert.StartsWith("Edmund came", frm.txtBody.Text)
                    frm.ToolStripItemFindNext.PerformClick()
                    Assert.Equal("He looked in.", frm.txtBody.Text.TrimEnd)
                    Assert.Equal("looked", frm.txtBody.SelectedText)
                    frm.ToolStripItemFindNext.PerformClick()
                    Assert.StartsWith("In the morning", frm.txtBody.Text)
                    frm.ToolStripItemFindNext.PerformClick()
                    Assert.Equal("He looked up.", frm.txtBody.Text.TrimEnd)
                    Assert.Equal("looked", frm.txtBody.SelectedText)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' A click on the note title, or a double-click in the note list, with no note shown (the
    ''' project has none) opens nothing and throws nothing.
    ''' </summary>
    <Fact>
    Public Sub NoteTitleClick_WithNoNoteShown_DoesNothing()
        Dim file As String = ProjectTests.SmallProject(ProjectTests.NewFolder()).FileWithPath
        MainWindow.WithMainWindow(file,
            Sub(frm)
                Assert.Equal("", CStr(frm.lblNoteTitle.Tag))
                Using MainWindow.AnswerDialogs()
                    RunHandler(frm, "lblNoteTitle_Click", frm.lblNoteTitle, EventArgs.Empty)
                    RunHandler(frm, "SJLProjectNotes_MouseDoubleclick", frm.SJLProjectNotes, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                End Using
            End Sub)
    End Sub

End Class
