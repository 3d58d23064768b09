Imports LibYW7
Imports Xunit

''' <summary>The scene editor on the small project's first scene, opened from the main window.</summary>
Public Class FrmEditorTests

    ''' <summary>
    ''' Opens the first scene in the editor as the main window does and runs Body with the editor,
    ''' the project file and the scene's ID. Prepare may change the project before it is saved.
    ''' </summary>
    Private Shared Sub WithEditor(Prepare As Action(Of clsProject, clsScene), Body As Action(Of yWriter7.frmEditor, String, Integer))
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Sc As clsScene = P.SceneByChIDAndIndex(P.Chapters.ChapterByIndex(1).ID, 1)
        Prepare(P, Sc)
        Assert.True(P.CriticalSave)
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm)
                frm.EditScene(Sc.ID)
                Application.DoEvents()
                Using Ed As yWriter7.frmEditor = Application.OpenForms.OfType(Of yWriter7.frmEditor).Single
                    Body(Ed, P.FileWithPath, Sc.ID)
                End Using
            End Sub)
    End Sub

    ''' <summary>The first scene's markup as the project file holds it.</summary>
    Private Shared Function SavedMarkup(File As String) As String
        Dim Q As New clsProject
        Assert.True(Q.LoadProjV7(File))
        Return Q.SceneByChIDAndIndex(Q.Chapters.ChapterByIndex(1).ID, 1).Markup
    End Function

    ' Under Mono the box writes no alignment or highlight into its RTF: a centred and a highlighted
    ' word are kept as tags through a save, the scene's reopening and another save.
    <Fact>
    Public Sub AlignmentAndHighlight_SurviveSaveAndReopen()
        WithEditor(Sub(P, Sc) Return,
            Sub(Ed, File, ScID)
                Ed.txtMain.Select(0, 6)
                Ed.tsbAlignCentre.PerformClick()
                Ed.txtMain.Select(Ed.txtMain.TextLength - 6, 5)
                Ed.tsmHighlight.DropDownItems(0).PerformClick()
                Ed.cmdSave.PerformClick()
                Ed.EditScene(ScID)
                Ed.cmdSave.PerformClick()
                Assert.Matches("^\[c\]Edmund\[/c\] came to the town on a wet \[h\d\]night\[/h\d\]\.$", SavedMarkup(File))
            End Sub)
    End Sub

    ' The font bar's "Highlight 1" writes the same [h1] tag as Ctrl+Shift+1, which the exports and
    ' the highlights report read as the first colour.
    <Fact>
    Public Sub HighlightMenu_WritesTheKeysTag()
        WithEditor(Sub(P, Sc) Return,
            Sub(Ed, File, ScID)
                Ed.txtMain.Select(0, 6)
                Ed.tsmHighlight.DropDownItems(0).PerformClick()
                Ed.txtMain.Select(Ed.txtMain.TextLength - 6, 5)
                GetType(Control).GetMethod("OnKeyDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).Invoke(Ed.txtMain, {New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.D1)})
                Ed.cmdSave.PerformClick()
                Assert.Equal("[h1]Edmund[/h1] came to the town on a wet [h1]night[/h1].", SavedMarkup(File))
            End Sub)
    End Sub

    ' With "Use right Ctrl for DBCS entry" on, Ctrl+Shift+1 still marks the selection as the
    ' first highlight.
    <Fact>
    Public Sub HighlightKey_WorksWithRightCtrlForDBCSEntry()
        WithEditor(Sub(P, Sc) Return,
            Sub(Ed, File, ScID)
                Ed.UseRightctrlForDBCSEntryToolStripMenuItem.PerformClick()
                Ed.txtMain.Select(0, 6)
                GetType(Control).GetMethod("OnKeyDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).Invoke(Ed.txtMain, {New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.D1)})
                Ed.cmdSave.PerformClick()
                Assert.Equal("[h1]Edmund[/h1] came to the town on a wet night.", SavedMarkup(File))
            End Sub)
    End Sub

    ' Scene > Split scene on '* * *' keeps the centred paragraph before the marker centred.
    <Fact>
    Public Sub SplitScene_KeepsAlignment()
        WithEditor(Sub(P, Sc) Sc.Markup = "[c]Edmund came.[/c]" & vbLf & "* * *" & vbLf & "Later.",
            Sub(Ed, File, ScID)
                Using MainWindow.AnswerDialogs("Yes")
                    Ed.mnuSplitScene0.PerformClick()
                End Using
                Ed.cmdSave.PerformClick()
                Assert.Equal("[c]Edmund came.[/c]", SavedMarkup(File))
            End Sub)
    End Sub

    ' The Raw Markup tab's Store keeps a centred paragraph centred.
    <Fact>
    Public Sub RawMarkupStore_KeepsAlignment()
        WithEditor(Sub(P, Sc) Sc.Markup = "[c]Edmund came to the town on a wet night.[/c]",
            Sub(Ed, File, ScID)
                Ed.TabControlMain.SelectedTab = Ed.tabMarkup
                Application.DoEvents()
                Ed.cmdStore.PerformClick()
                Ed.cmdSave.PerformClick()
                Assert.Equal("[c]Edmund came to the town on a wet night.[/c]", SavedMarkup(File))
            End Sub)
    End Sub

    ' Marking known names and turning spelling off and on set the box's RTF from its own RTF
    ' through a rich text box; under Mono that must not add an empty line each time.
    <Fact>
    Public Sub MarkingNamesAndSpelling_AddNoEmptyLine()
        WithEditor(Sub(P, Sc) Return,
            Sub(Ed, File, ScID)
                Dim Before As String = Ed.txtMain.Text
                Ed.mnuMarkKnownChar_Click(Nothing, Nothing)
                Ed.mnuMarkKnownChar_Click(Nothing, Nothing)
                Ed.mnuSpellingOn_Click(Nothing, Nothing)
                Ed.mnuSpellingOn_Click(Nothing, Nothing)
                Assert.Equal(Before, Ed.txtMain.Text)
                Ed.cmdSave.PerformClick()
                Assert.Equal("Edmund came to the town on a wet night.", SavedMarkup(File))
            End Sub)
    End Sub

    ' Each record tab's list of the scene's records shows its first row, selected, once the tab is
    ' shown: under Mono the list's panel takes its size only then.
    <Fact>
    Public Sub RecordTabs_ShowTheScenesRows()
        WithEditor(Sub(P, Sc)
                       Sc.AddLocationByID(P.AddNewLocation)
                       Sc.AddItemByID(P.AddNewItem)
                   End Sub,
            Sub(Ed, File, ScID)
                For Each Tab As (Page As TabPage, List As LibLorbetoControls.CustomControls.SJList) In
                        {(Ed.TabCharacters, Ed.ListCharUsed), (Ed.TabLocations, Ed.ListLocUsed), (Ed.TabItems, Ed.ListItemsUsed)}
                    Ed.TabControlMain.SelectedTab = Tab.Page
                    Application.DoEvents()
                    Tab.List.Items(0).Selected = True
                    Tab.List.RedrawBody()
                    Dim Shown As Bitmap = Tab.List.Controls(0).Controls.OfType(Of PictureBox).Single.BackgroundImage
                    Assert.Contains(Tab.List.UnfocusedRowBG.ToArgb, Enumerable.Range(0, Shown.Height).Select(Function(Y) Shown.GetPixel(2, Y).ToArgb))
                Next
            End Sub)
    End Sub

    ' A character, a location and an item dragged from the "All" lists onto the scene's lists are
    ' added to the scene.
    <Fact>
    Public Sub RecordsDraggedFromAllLists_AreAddedToTheScene()
        Dim IDs() As Integer = Nothing
        WithEditor(Sub(P, Sc) IDs = {P.AddNewChar, P.AddNewLocation, P.AddNewItem},
            Sub(Ed, File, ScID)
                Dim Drag As New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
                For Each L As (All As LibLorbetoControls.CustomControls.SJList, Used As LibLorbetoControls.CustomControls.SJList, ID As Integer) In
                        {(Ed.ListCharAll, Ed.ListCharUsed, IDs(0)), (Ed.ListLocAll, Ed.ListLocUsed, IDs(1)), (Ed.ListItemsAll, Ed.ListItemsUsed, IDs(2))}
                    L.All.FocusRowByKey(L.ID.ToString)
                    GetType(yWriter7.frmEditor).GetMethod(L.All.Name & "_ItemDrag", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ed, {L.All, Drag})
                    GetType(yWriter7.frmEditor).GetMethod(L.Used.Name & "_DragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ed, {L.Used, Drag})
                Next
                Ed.cmdSave.PerformClick()
                Dim Q As New clsProject
                Assert.True(Q.LoadProjV7(File))
                Dim S As clsScene = Q.SceneByID(ScID)
                Assert.Equal({IDs(0), IDs(1), IDs(2)}, {S.CharIDs.Last, S.LocIDs.LastOrDefault, S.ItemIDs.LastOrDefault})
            End Sub)
    End Sub

    ' Scene > Third to first person with nothing selected turns the whole scene once: the text is
    ' replaced, not put in again at the caret.
    <Fact>
    Public Sub ThirdToFirst_WithNoSelection_ReplacesTheScene()
        WithEditor(Sub(P, Sc) Sc.Markup = "He came to the town.",
            Sub(Ed, File, ScID)
                Ed.txtMain.Select(0, 0)
                Using MainWindow.AnswerDialogs("OK")
                    Ed.ChangeThirdToFirstToolStripMenuItem.PerformClick()
                End Using
                Ed.cmdSave.PerformClick()
                Assert.Equal("I came to the town.", SavedMarkup(File))
            End Sub)
    End Sub

    ' Add as alternate to: the selected name joins the character's aliases even when an alias
    ' already holds it inside a longer name.
    <Fact>
    Public Sub AddAsAlternate_AddsANameFoundInsideALongerAlias()
        WithEditor(Sub(P, Sc) P.CharByID(Sc.ViewPointID).AKA = "Edmundo",
            Sub(Ed, File, ScID)
                Ed.txtMain.Select(0, 6)
                GetType(yWriter7.frmEditor).GetMethod("ctxRC_Opening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ed, {Ed.ctxRC, New System.ComponentModel.CancelEventArgs})
                Ed.AddAsAlternateToToolStripMenuItem.DropDownItems(0).PerformClick()
                Application.OpenForms.OfType(Of yWriter7.frmMain).Single.mnuSaveProj.PerformClick()
                Dim Q As New clsProject
                Assert.True(Q.LoadProjV7(File))
                Assert.Equal("Edmundo;Edmund", Q.CharByID(Q.SceneByID(ScID).ViewPointID).AKA)
            End Sub)
    End Sub

    ' Under Mono the Characters tab is laid out 22 px shorter than designed and its two lists are
    ' the only controls that shrink: each still has room for four rows below its header.
    <Fact>
    Public Sub CharacterLists_ShowSeveralRows()
        WithEditor(Sub(P, Sc) Return,
            Sub(Ed, File, ScID)
                Ed.TabControlMain.SelectedTab = Ed.TabCharacters
                Application.DoEvents()
                For Each List As LibLorbetoControls.CustomControls.SJList In {Ed.ListCharUsed, Ed.ListCharAll}
                    Dim View As PictureBox = List.Controls(0).Controls.OfType(Of PictureBox).Single
                    Assert.InRange(List.RowIndexAt(View.Height), 3, Integer.MaxValue)
                Next
            End Sub)
    End Sub

End Class
