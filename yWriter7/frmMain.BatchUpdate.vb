Imports System.ComponentModel
Imports System.Reflection
Imports System.Web
Imports LibLorbeto
Imports LibLorbeto.Forms
Imports LibLorbeto.Globals
Imports LibLorbetoControls
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports LibYW7.clsImportSceneMaterial
Imports LibYW7.modLockUnlock
Imports yWriter7.MainFormSubs.modMainCutPaste
Imports yWriter7.MainFormSubs.modMainDisplay

Partial Friend Class frmMain
    Inherits Form

    Private Sub ctxScenes_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxScenes.Opening

        ' All items are disabled first. Every branch below only enables items, so anything not
        ' re-enabled stays off.
        Try

            'Disables the cut & paste and new scene menu options
            cMenuSubs.DisableDropdownItems(ctxScenes)
        Catch ex As Exception
            ' Outside Wine, a failure to disable the items is ignored silently.
            If cOSInfo.IsWine Then
                Console.WriteLine(ex.Message)
            End If
        End Try

        ' For an empty project the menu opens with every item still disabled from above.
        If cProject.IsEmpty Then Exit Sub

        'Reset the status menu item selections
        Try
            ' Every status entry is unchecked, so a check left over from the last scene shown
            ' is cleared before the current status is marked.
            For Each item As Object In ctxSetStatus.DropDownItems

                Try
                    CType(item, ToolStripMenuItem).Checked = False
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

        End Try

        Try
            'Identify the selected object, if any
            Dim parentChapterID As Integer = FocusedChapterID()
            Dim scID As Integer = CurrentScID

            'If there are no scenes in the story, don't allow user to auto number
            If cProject.SceneCount > 0 Then
                mnuSetAllSceneFont.Enabled = True
                mnuSceneList.Enabled = True
            End If

            'Need chapters if user inserts new scene
            If parentChapterID > 0 Then
                ctxAddNewScene.Enabled = True
                ctxPasteScenesFromClipboard.Enabled = True
            End If

            If scID > 0 Then
                'Allow them to cut the scene if no scene is locked
                Dim sc As clsScene = cProject.SceneByID(scID)

                ' Cutting is blocked when any scene in the project is locked, not only the
                ' selected one.
                If Not AnyScenesLocked(cProject) Then

                    ctxCutScenes.Enabled = True

                    ' Paste is offered only while a cut of scenes is pending.
                    If Cutting And CurrentCut = CuttingWhat.Scene Then
                        'Try to paste the scene.
                        ctxPasteScenes.Enabled = True
                    End If
                End If

                ' The containing-folder entry is shown only for projects loaded as version 5
                ' and hidden for all others.
                If cProject.LoadedProjectVersion = 5 Then
                    OpenContainingFolderToolStripMenuItem.Enabled = True
                    OpenContainingFolderToolStripMenuItem.Visible = True
                Else
                    OpenContainingFolderToolStripMenuItem.Visible = False
                End If

                ' A scene that is locked or being edited externally gets only the finish
                ' option. Otherwise it gets only the open option, never both.
                If Locked(scID) Or sc.EditingExternal Then
                    FinishedWithExternalEditorToolStripMenuItem.Enabled = True
                Else
                    OpenRTFWithDefaultEditorToolStripMenuItem.Enabled = True
                End If

                'If the scene is locked or is being edited externally
                'don't let them change it.
                If Not Locked(scID) And Not sc.EditingExternal Then

                    SceneTypeToolStripMenuItem.Enabled = True
                    ctxSetStatus.Enabled = True
                    ctxRemoveSelected.Enabled = True
                    ctxEditSelected.Enabled = True
                    tsmRemoveBlankLines.Enabled = True

                    ctxSetSceneTypeNormal.Checked = False
                    ctxSetSceneTypeNotes.Checked = False
                    ctxSetSceneTypeTodo.Checked = False
                    ctxSetSceneTypeUnused.Checked = False

                    If sc.Type = ChapterOrSceneType.Notes Then
                        ctxSetSceneTypeNotes.Checked = True
                    ElseIf sc.Type = ChapterOrSceneType.ToDo Then
                        ctxSetSceneTypeTodo.Checked = True
                    ElseIf sc.Unused Then
                        ctxSetSceneTypeUnused.Checked = True
                    ElseIf sc.Type = ChapterOrSceneType.Normal Then
                        ctxSetSceneTypeNormal.Checked = True
                    End If

                    ctxScenesToClipboard.Enabled = True
                    tsbCreateScenesAndChaptersFromScene.Enabled = True
                    DuplicateThisSceneToolStripMenuItem.Enabled = True
                    mnuConvYW2Scn.Visible = False

                    'Item.Checked won't work for directly instantiated
                    'objects so look the item up in the collection.
                    Dim status As Integer = cProject.SceneByID(scID).Status


                    Try
                        ' The dropdown items are looked up by the status number converted to a
                        ' string. A status with no matching item leaves every status
                        ' unchecked.
                        CType(ctxSetStatus.DropDownItems(CStr(status)), ToolStripMenuItem).Checked = True
                    Catch ex As Exception

                    End Try


                End If
            End If
        Catch ex As Exception

            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ClearSceneDetails(ByVal ClearBodyToo As Boolean)

        Try

            ' -1 means no scene is displayed. The list-fill methods check TabDisplayedScID > 0
            ' and clear the used lists instead of filling them.
            TabDisplayedScID = -1
            CurrentScID = -1
            SJLItemsUsed.ClearRows(True)
            SJLLocUsed.ClearRows(True)
            SJLCharUsed.ClearRows(True)

            TabControlScene.SuspendLayout()

            If ClearBodyToo Then
                txtBody.Text = ""
            End If

            txtDesc.Text = ""
            txtSceneNotes.Text = ""
            txtSceneTitle.Text = ""
            ' An empty Tag marks that no record is attached to the field. SavedChar tests
            ' txtCharDesc.Tag for "" before converting it to an ID.
            txtSceneTitle.Tag = ""
            txtGoal.Text = ""
            txtGoal.Tag = ""
            txtOutcome.Text = ""
            txtOutcome.Tag = ""
            txtConflict.Text = ""
            txtConflict.Tag = ""
            TableLayoutGoals.Tag = 0
            txtCharDesc.Text = ""
            txtCharDesc.Tag = ""

            'Clear the Scene Tab header
            ClearSceneTabIcons()

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        Finally
            ' ResumeLayout is in Finally so the scene tab is not left with layout suspended
            ' after an error.
            TabControlScene.ResumeLayout()
        End Try

    End Sub

    Private Sub PrintSelectedNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintSelectedNotesToolStripMenuItem.Click

        Try

            ' This exits with a message when nothing is selected, so the report is never built
            ' for an empty selection.
            If SJLProjectNotes.SelectedItems.Count = 0 Then
                LibLorbetoWin.Globals.modGlobals.cLang.TransMsgBox("Select one or more notes to print")
                Exit Sub
            End If

            Dim opts As New clsPickOpts
            Dim selectedIDs As clsCollection(Of Integer) = GetSelectedNoteIDs(Me)

            For Each id As Integer In selectedIDs
                ' The note IDs are placed in colPickedScIDs, the same collection the options
                ' use for picked scene IDs.
                opts.colPickedScIDs.Add(id)
            Next

            Dim report As New clsPrintNotes(cProject)
            DoReport(report,opts, False)

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ctxNotes_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxNotes.Opening

        'Disables the cut & paste and new scene menu options
        cMenuSubs.DisableDropdownItems(ctxNotes)

        ' This is checked after the items are disabled, so for an empty project every note
        ' item stays off.
        If cProject.IsEmpty Then Exit Sub

        If SJLProjectNotes.SelectedItems.Count > 0 Then
            PrintSelectedNotesToolStripMenuItem.Enabled = True
            DeleteNoteToolStripMenuItem.Enabled = True
        End If

        If cProject.NoteCount > 0 Then
            PrintAllNotesToolStripMenuItem.Enabled = True
        End If

        NewNoteToolStripMenuItem.Enabled = True


        ' Copy and paste are set both ways, unlike the items above, which rely on the earlier
        ' disable.
        If SJLProjectNotes.SelectedItems.Count > 0 Then
            ctxCopyProjectNote.Enabled = True
        Else
            ctxCopyProjectNote.Enabled = False
        End If

        ' Paste is enabled for any text on the clipboard. Its content is not checked here.
        If Clipboard.ContainsText Then
            ctxPasteProjectNote.Enabled = True
        Else
            ctxPasteProjectNote.Enabled = False
        End If

    End Sub

    Private Sub cProject_DidSomething(ByVal Update As IProjectUpdate) Handles cProject.DidSomething
        ' While IgnoreProjectEvents is set, changes are dropped rather than queued, so they
        ' never reach the screen through this path.
        If IgnoreProjectEvents Then Exit Sub

        ' Changes are only queued here. Several events are merged into one batch, so the lists
        ' are redrawn once per tick instead of once per change.
        colUpdateQ.Add(Update)
        If Not TimerHandleQ.Enabled Then
            TimerHandleQ.Start()
        End If
    End Sub

    Private Sub DisplayQueueStatus()

        'Displays the number of updates in the queue
        If colUpdateQ.Count > 1 Then
            tssUpdateCount.Text = colUpdateQ.Count
        Else
            tssUpdateCount.Text = "-"
        End If
    End Sub

    Private Sub BatchUpdate()

        'This processes each execise after the project did something
        'so we can save unecessary screen refreshes and handles redundent events.

        TimerHandleQ.Stop()

        tsbEnableRefresh.Enabled = True
        DisplayQueueStatus()

        ' Set for the whole batch so that list refills and selection changes below are not
        ' taken as user focus changes. It is cleared near the end, outside the outer Try, so
        ' it is reset even when processing throws.
        IgnoreFocusChange = True

        Dim DidHowMany As Integer

        Try

            If colUpdateQ.Count > 0 Then
                LibLorbetoWin.Globals.modGlobals.cLog.Add(colUpdateQ.Count & " action(s) in the main screen queue.")
            End If


            ' The upper bound is read once when the loop starts. Updates queued while this
            ' batch runs are left unhandled, so they stay in the queue and are processed on
            ' the next timer tick.
            For index As Integer = 1 To colUpdateQ.Count
                Dim currentChange As ProjectUpdate = colUpdateQ.ByIndex(index)

                ' Updates already marked Handled are skipped, so the same change is never
                ' applied twice.
                If currentChange.Handled Then Continue For
                DidHowMany += 1

                Select Case currentChange.ToWhat
                    Case eRecord.Chapter, eRecord.AllChapters

                        'Chapter-level updates (AllChapters: every chapter, as when renumbered)

                        'Should just be not refreshing grid if chapter.issuppressed=true
                        '(collecting all scene edits)
                        ProgressiveNeedsRecount = True

                        Select Case currentChange.DidWhat

                            'Chapter detail updates
                            Case eDidWhat.Updated, eDidWhat.Edited

                                'Refresh the current chapter's Summary tab if necessary
                                If currentChange.ID = ShowingChID Then
                                    CurrentChapterNeedsRefresh = True
                                End If

                                'Enable refresh of Chapters List (adds narrative flow column to Driver view)
                                ChapterListNeedsRefreshing = True

                                'Enable refresh of Scenes in Chapter (few scene details on Driver view)
                                SceneListNeedsRefill = True


                            Case eDidWhat.Added

                                'Refresh the Chapters List
                                ChapterListNeedsRefill = True

                            Case eDidWhat.Deleted

                                'Clear the scenes and refresh the Chapter list
                                ChapterListNeedsRefill = True
                        End Select


                    Case eRecord.Character, eRecord.CharacterGroup


                        'This tracks changes to a character and updates
                        'the all character list and view point list in the 
                        'scene tab, and triggers the updating of details in the 
                        'scenes if any are showing in the grid.
                        CharListNeedsRefill = True

                    Case eRecord.NoteGroup

                        NoteListNeedsRefill = True

                    Case eRecord.Note


                        'Note edit flows up to source from controls, which handles
                        'updating the display (if not done on character leaving control event?).
                        'For Add and Delete, just refresh the tree.
                        'Tree then expressly sets the new SelectedNote for editing if triggered
                        'from New Note button in Notes tab only.

                        Select Case currentChange.DidWhat

                            Case eDidWhat.Updated, eDidWhat.Edited

                                SavedNote(currentChange.ID)

                            Case eDidWhat.Added, eDidWhat.Deleted
                                NoteListNeedsRefill = True

                        End Select


                    Case eRecord.Item, eRecord.ItemGroup


                        'Just refresh the Items List, and since
                        'names will appear in Scene Details tab, refill that too
                        ItemListNeedsRefill = True

                    Case eRecord.Location, eRecord.LocationGroup


                        'Flows up from location area control, or deleted through
                        'tree refresh after edits (Document becomes a changed Location).

                        LocListNeedsRefill = True

                    Case eRecord.Plot_Thread

                        SceneListNeedsRefill = True
                        CurrentSceneNeedsRefresh = True

                    Case eRecord.Project

                        ChapterListNeedsRefill = True
                        SceneListNeedsRefill = True
                        CurrentSceneNeedsRefresh = True


                    Case eRecord.Scene


                        'Some type of changes that the User is aware of, and
                        '(in some cases) triggered - 
                        'note scene detail changes not from the Outliner item edit dialogue
                        'should be flagged (and prevented) centrally somewhere.
                        'Probably better to set an edit-in-progress flag in the Scene Viewer Controller,
                        'and suppress the BatchUpdate while that flag is on.

                        'Single scene updates and adds

                        'Adds/deletes will add/delete chapter word counts, as well as single scenes

                        'Chapter separators need to be drawn below each chapter


                        ChapterListNeedsRefreshing = True
                        ProgressiveNeedsRecount = True

                        'As scenes are updated, refresh in turn or (if many) just update totals
                        'If > 10 - 20 scenes to update, only do current chapter word counts

                        Select Case currentChange.DidWhat

                            Case eDidWhat.Updated, eDidWhat.Edited

                                SceneListNeedsRefreshing = True

                                'Refresh the current Scene tab if necessary

                                If currentChange.ID = TabDisplayedScID Then
                                    CurrentSceneNeedsRefresh = True
                                    SceneTabsNeedRefresh = True
                                End If

                            Case eDidWhat.Added
                                SceneListNeedsRefill = True

                            Case eDidWhat.Deleted
                                ChapterListNeedsRefreshing = True
                                SceneListNeedsRefill = True
                        End Select

                End Select

                ' Entries are only marked here, not removed, so the indexes stay valid during
                ' this loop. Removal happens in the reverse loop after all the refreshes.
                currentChange.Handled = True

            Next

            ' The refill and refresh steps run in a fixed order. The CharListNeedsRefill block
            ' sets SceneListNeedsRefreshing, so it must stay above the scene-list refresh
            ' block. A full scene-list refill also runs before the per-row refresh.
            If NoteListNeedsRefill Then
                FillProjectNotesSJList()
            End If


            If CharListNeedsRefill Then

                FillAllCharLists()

                'Explicit refresh flag set for this action
                'Using Update trigger scene wornd count was not refreshed
                SceneListNeedsRefreshing = True

            End If

            If ItemListNeedsRefill Then

                'Staerts with Detailview selected so can safely clear and fill
                'everything, regardless of which tab last worked in
                FillAllItemLists()

            End If

            If LocListNeedsRefill Then

                'Staerts with Detailview selected so can safely clear and fill
                'everything, regardless of which tab last worked in
                FillAllLocLists()

            End If

            If ChapterListNeedsRefill Then

                'Probably only happen on load
                FillChapterList()

            End If

            If ChapterListNeedsRefreshing Then

                'Probably only happen on load
                RefreshChapterList2()

            End If

            If ProgressiveNeedsRecount Or ProgressiveNeedsRefreshing Then

                DisplayProgressiveNew(True)

            End If


            If CurrentChapterNeedsRefresh Then
                'Basically the current Chapter's details have been edited
                'by the user in the Chapter Details Form and flagged for update
                'Need to update the Chapter SubItem if desc or title changed
                UpdateChapter(ShowingChID)

            End If

            'Populate Scene grid (plus versions for specific situations
            'that only populate with suppressmv = true so fast
            'but still allow screen refresh on load

            If SceneListNeedsRefill Then

                'Replaces multiple chapterwordcounts and sceneshowing calls
                'Only called if NeedToFillSceneGrid = True
                FillSceneListNew(ShowingChID, -1)

            End If

            ' This flag can also be set by the character refill above, not only by scene
            ' edits.
            If SceneListNeedsRefreshing Then

                ' The flag is cleared before the rows are walked, so an exception part way
                ' through does not leave it set.
                SceneListNeedsRefreshing = False

                'Refresh the current Scene's details on the Scene List
                'Implies the Scenes List is showing, and FillScenesGrid has already
                'been called so the change can be detected.

                'Get collection of changed scene IDs from the update? object
                'Called for edits (not locsplus and anything else editable from Summary tab)

                'Also probably need a list of event timelines / lines when we get there

                For Each CurrentSRowControl As LibLorbetoControls.CustomControls.clsRow In SJLScenes.Items

                    ' Each scene-list row's Key is the scene ID as a string.
                    Dim scID As Integer = CInt(CurrentSRowControl.Key)

                    'Resist temptation to iterate through the changed scenes here
                    'and refresh parent chapter WCs directly.
                    'Will mess with the next block
                    UpdateListItemFromSceneNew(CurrentSRowControl, scID, False)

                Next CurrentSRowControl

                'Refresh the list
                SJLScenes.DrawGrid()

            End If

            If CurrentSceneNeedsRefresh Then
                'Currently displayed scene's tab needs refreshing

                'This will also hit up on a scene addition
                'Implies DisplayCurrentScene has already been called.

                DisplayCurrentScene()

            End If

            If SceneTabsNeedRefresh Then
                'Refresh the scene tab header, description and chars
                UpdateSceneTab(CurrentScID)

            End If

            'Since the above have created a flag per scene and chapter
            'we can do word count and selected scene display loops after checking flags

            For index As Integer = colUpdateQ.Count To 1 Step -1
                ' The loop runs backwards so that removing an entry does not shift the indexes
                ' still to be visited.
                Dim CurrentChange As ProjectUpdate = colUpdateQ.ByIndex(index)

                If CurrentChange.Handled Then
                    colUpdateQ.Remove(index)
                End If
            Next

            Try
                'Force refresh of StoryBoard for any property changes
                Storyboard?.ProcessQueue()
                ExternalSceneList?.ProcessQueue

                For Each editor As frmEditor In colEditors
                    editor.ProcessQueue()
                Next

            Catch ex As Exception

            End Try

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

        'Done with the current batch, so reset everything
        TurnOffAll()

        tsbEnableRefresh.Enabled = False
        IgnoreFocusChange = False

        DisplayQueueStatus()

        ' The timer is restarted whether or not anything was queued, so the queue keeps being
        ' polled.
        TimerHandleQ.Start()

    End Sub

    Private Sub FillAllCharLists()

        'Updates the project characters list in the characters tab 
        'and updates the all characters list and viewpoint lists in the scenes tab

        CharListNeedsRefill = False


        Try

            'Must call Chars first to update itemsall count for chapter
            FillProjectCharSJList()

            cFill.FillAll(cProject, eRecord.Character, SJLCharAll, False, True, True)


            ' With no scene on the tab (ID -1), the used list is emptied rather than filled.
            If TabDisplayedScID > 0 Then
                cFill.FillPresent(cProject, eRecord.Character, TabDisplayedScID, SJLCharUsed, False, True, True)
            Else
                SJLCharUsed.ClearRows(True)
            End If

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub FillAllLocLists()

        'Updates the project locations list in the locations tab
        'and updates the all locations list in the scenes tab

        LocListNeedsRefill = False

        Try

            ' Unlike the character and item lists, the scene tab's all-locations list is
            ' filled before the project list.
            cFill.FillAll(cProject, eRecord.Location, SJLLocAll, False, False, True)

            'Locations displayed on Project Locations must come from cProject collection
            FillProjectLocSJList()


            If TabDisplayedScID > 0 Then
                cFill.FillPresent(cProject, eRecord.Location, TabDisplayedScID, SJLLocUsed, False, False, True)
            Else
                SJLLocUsed.ClearRows(True)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub FillAllItemLists()

        'Updates the project items list in the items tab
        'and updates the all items list in the scenes tab

        ItemListNeedsRefill = False

        Try
            'Must call items first to update itemsall count for chapter
            FillProjectItemSJList()
            cFill.FillAll(cProject, eRecord.Item, SJLItemsAll, False, False, True)

            If TabDisplayedScID > 0 Then
                cFill.FillPresent(cProject, eRecord.Item, TabDisplayedScID, SJLItemsUsed, False, False, True)
            Else
                SJLItemsUsed.ClearRows(True)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Function FocusedChapter() As clsChapter

        Dim sKey As Integer = FocusedChapterIDNew2()

        ' A key of zero or less means no chapter row is focused, and Nothing is returned.
        If sKey > 0 Then
            Return cProject.ChapterByID(sKey)
        Else
            Return Nothing
        End If

    End Function


    Private Function FocusedChapterID() As Integer
        'Replaces several calls to FocusedChapter(), so already short isuse here
        Return FocusedChapterIDNew2()
    End Function

    Private Function FocusedChapterIDNew2() As Integer

        Return GetIDFromFocusedNew2(SJLChapters)

    End Function

    Private Sub UpdateChapter(ID As Integer)

        'Updates either the display of chapter details in the main form
        'or puts the details into the chapter maintenance form
        '(probably don't need to do the maintenance form at all).

        'Updates the word count of the selected chapter without
        'actually filling the grid and selecting as well.
        'The node selection bit is required to refresh the detail pane
        'when user selects the current node.

        CurrentChapterNeedsRefresh = False

        Try

            'Not calling (suppressing) any auto update events via this method
            'This method only called by "Updated Chapter" events

            UpdateListItemFromChapterNew(SJLChapters.Items(ID.ToString()), ID)

            ' The description pane is refreshed only when the updated chapter is the focused
            ' one.
            If FocusedChapterID() = ID Then
                DisplayChapterDesc(ID)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub SavedChar(ID As Integer)

        'Save the current character and update the cache
        'and the display.

        Try

            Dim cCurChar As clsCharacter = cProject.CharByID(ID)

            Dim sID As String = CStr(ID)

            ' The character must already have a row in SJLCharAll. SJLCharUsed is checked
            ' first because it only holds the displayed scene's characters.
            SJLCharAll.Items(sID).Text = cCurChar.Title
            SJLCharAll.Items(sID).Subitems(1).Text = cCurChar.FullName
            SJLCharAll.Items(sID).Subitems(2).Text = cCurChar.AKA

            If SJLCharUsed.Items.ContainsKey(sID) Then
                SJLCharUsed.Items(sID).Text = cCurChar.Title
                SJLCharUsed.Items(sID).Subitems(1).Text = cCurChar.FullName
                SJLCharUsed.Items(sID).Subitems(2).Text = cCurChar.AKA
            End If

            'change the name anywhere it might appear
            For Each CurSRowControl As LibLorbetoControls.CustomControls.clsRow In SJLScenes.Items

                Dim cCurScene As clsScene = cProject.SceneByID(CInt(CurSRowControl.Key))

                ' Scene rows are refreshed both when the character is the viewpoint and when
                ' the character only appears in the scene. Other rows are left alone.
                If cCurScene.ViewPointID = ID Then
                    UpdateListItemFromSceneNew(CurSRowControl, cCurScene.ID, False)

                ElseIf cCurScene.ContainsCharID(ID) Then
                    UpdateListItemFromSceneNew(CurSRowControl, cCurScene.ID, False)
                End If


            Next CurSRowControl

            SJLScenes.DrawGrid()

            'flag that it's to updated and do so here only if necessary

            If TabControlMain.SelectedIndex = TabProjectChar.TabIndex Then
                'OK to refresh whole caracter list
                FillProjectCharSJList()
            End If

            ' An empty Tag means no character description is shown. The check avoids
            ' converting "" to an integer.
            If CStr(txtCharDesc.Tag) <> "" Then
                If CInt(txtCharDesc.Tag) = ID Then
                    FillCharDescText(ID)
                End If
            End If

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub


    Private Sub SavedNote(ID As Integer)

        'Save the current note and update the cache
        'and the display.

        Try

            Dim cCurNote As clsNote = cProject.NoteByID(ID)

            ' The note's row is found by its ID as a string. Only the title is updated here.
            SJLProjectNotes.Items(ID.ToString).Text = cCurNote.Title

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub SavedItem(ID As Integer)

        'Save the current item, update the cache and the project.

        Try
            Dim cCurItem As clsItem = cProject.ItemByID(ID)

            Dim sID As String = CStr(ID)

            ' Both item lists are checked, so an item missing from either list is skipped
            ' rather than indexed.
            If SJLItemsUsed.Items.ContainsKey(sID) Then
                SJLItemsUsed.Items(sID).Text = cCurItem.Title
                SJLItemsUsed.Items(sID).Cells(1).Text = cCurItem.AKA
            End If

            If SJLItemsAll.Items.ContainsKey(sID) Then
                SJLItemsAll.Items(sID).Text = cCurItem.Title
                SJLItemsAll.Items(sID).Cells(1).Text = cCurItem.AKA
            End If

            'change the name anywhere it might appear
            For Each CurSRowControl As LibLorbetoControls.CustomControls.clsRow In SJLScenes.Items

                Dim cCurScene As clsScene = cProject.SceneByID(CInt(CurSRowControl.Key))

                ' Only scene rows that reference the item are rebuilt. The grid is redrawn
                ' once after the loop.
                If cCurScene.ContainsItemID(ID) Then UpdateListItemFromSceneNew(CurSRowControl, cCurScene.ID, False)

            Next CurSRowControl

            SJLScenes.DrawGrid()

            'flag that it's to updated and do so here only if necessary

            If TabControlMain.SelectedIndex = TabProjectItem.TabIndex Then
                'OK to refresh whole item list
                FillProjectItemSJList()
            End If

            If CInt(txtItemDesc.Tag) = ID Then
                FillItemDescText(ID)
            End If

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

End Class
