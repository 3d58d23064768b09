' Fills and refreshes the main window's lists (chapters, project notes, characters, locations and
' items) from the open project, and handles the scene-list keyboard shortcuts and several menu
' commands. FillChapterListNew rebuilds the chapter list and then hands off to
' DisplayChapterAndFillScenes, which shows that chapter's scenes. Many steps only set shared flags
' such as SceneListNeedsRefill or ProgressiveNeedsRefreshing and leave the real work to
' ProcessQueueIfIdle. IgnoreFocusChange is raised while focus is set in code and lowered again
' afterwards, including on the error path. Every handler logs exceptions through cLog instead of
' letting them reach the user.
Imports LibYW7
Imports LibLorbeto
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.modMy
Imports yWriter7.MainFormSubs


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Cut Paste SJL"

    ''' <summary>
    ''' Removes the selected project notes after the user confirms, then rebuilds the notes list so
    ''' the deleted rows disappear.
    ''' </summary>
    Private Sub DeleteSelectedNotes()
        Try
            ' With nothing selected the user gets a prompt and nothing is deleted.
            If SJLProjectNotes.SelectedItems.Count = 0 Then
                LibLorbetoWin.Globals.cLang.TransMsgBox("Select one or more notes to delete")
                Exit Sub
            End If
            If cLang.TransMsgBox("Delete the selected note(s)?", vbYesNo) = vbNo Then Exit Sub

            ' The IDs are collected before any removal, so removing notes cannot change the set
            ' being looped over.
            Dim IDs As clsCollection(Of Integer) = GetSelectedNoteIDs(Me)
            For Each NoteId As Integer In IDs
                cProject.Notes.RemoveByID(NoteId)
                ' Each removal is reported separately, with the note's ID, so whatever tracks
                ' project changes records every deleted note.
                cProject.NotifyChanged(eRecord.Note, NoteId)
            Next

            ' The list is only rebuilt once all the selected notes are gone.
            FillProjectNotesSJList()
        Catch ex As Exception
            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Only the new chapter list is supported here; when UseNewChapterList is off, this call does
    ''' nothing.
    ''' </summary>
    Friend Sub FillChapterList()
        If Not UseNewChapterList Then Exit Sub

        FillChapterListNew()
    End Sub


    ''' <summary>
    ''' Clears and refills the chapter list from the project, puts focus back on the chapter that
    ''' was active before, and then shows that chapter and its scenes.
    ''' </summary>
    Friend Sub FillChapterListNew()
        Dim AddedRow As clsRow
        Dim PreviouslyFocusedChapterId As Integer

        ' These flags are cleared first because this full rebuild covers any refill or refresh
        ' still pending for the chapter list.
        ChapterListNeedsRefill = False
        ChapterListNeedsRefreshing = False
        CurrentChapterNeedsRefresh = False

        Try


            'Keep track of what chapter is selected
            If TabDisplayedScID > 0 Then
                ' The chapter to restore is chosen in priority order: the scene on the displayed
                ' tab, then the current scene, then the focused row's key. For example, if
                ' TabDisplayedScID is 12 and scene 12 belongs to chapter 3, row "3" is focused
                ' again after the rebuild.
                PreviouslyFocusedChapterId = cProject.SceneByID(TabDisplayedScID).BelongsToChID
            ElseIf CurrentScID > 0 Then
                PreviouslyFocusedChapterId = cProject.SceneByID(CurrentScID).BelongsToChID
            Else
                If SJLChapters.FocusedItem Is Nothing Then
                    ' -1 means no chapter to restore, so the first row is chosen further down.
                    PreviouslyFocusedChapterId = -1
                Else
                    ' A row's Name holds the chapter ID as text, so CInt turns it back into a
                    ' number.
                    PreviouslyFocusedChapterId = CInt(SJLChapters.FocusedItem.Name)
                End If
            End If


            'Prepare list for adding items
            txtChapterDesc.Text = ""
            ' BeginUpdate stops the list from redrawing while its rows are cleared and re-added;
            ' EndUpdate at the end allows redrawing again.
            SJLChapters.BeginUpdate()
            ' The tooltip gives different guidance depending on whether any chapters exist yet.
            If cProject.ChapterCount = 0 Then
                ToolTip1.SetToolTip(SJLChapters, "Use the Chapters menu to add one or more chapters." & vbCrLf & "If the menu is greyed out, you need to create a project.")
            Else
                ToolTip1.SetToolTip(SJLChapters, "Use the scenes menu to add scenes to a chapter")
            End If


            'Clear The List
            SJLChapters.Items.Clear()

            ' Chapters are read by a 1-based index, from 1 up to ChapterCount, so rows appear in
            ' the project's chapter order.
            For CorrectIndex As Integer = 1 To cProject.ChapterCount
                Dim chp = cProject.ChapterByIndex(CorrectIndex)

                'Add Base item for chapter to list
                AddedRow = New clsRow With {.Key = chp.ID.ToString}
                ' The row is added with only its key set, and UpdateListItemFromChapterNew then
                ' fills in its cells.
                SJLChapters.Items.Add(AddedRow)
                'Update all cell values on added chapter item
                UpdateListItemFromChapterNew(AddedRow, chp.ID)

            Next

            SJLChapters.DrawGrid()

            ' An empty list skips the focus step and instead marks the scene list and current
            ' scene for refill and refresh, so the queue can clear them.
            If SJLChapters.Items.Count > 0 Then
                ' If the previous chapter no longer exists, for example because it was deleted,
                ' focus falls back to the first row.
                If SJLChapters.Items.ContainsKey(PreviouslyFocusedChapterId.ToString) Then
                    AddedRow = SJLChapters.Items.ByID(CInt(PreviouslyFocusedChapterId.ToString))
                Else
                    AddedRow = SJLChapters.Items.ByIndex(0)
                End If
                ' IgnoreFocusChange stays raised only while focus and selection are set in code
                ' here.
                IgnoreFocusChange = True
                SJLChapters.FocusedRow = AddedRow
                AddedRow.Selected = True
                SJLChapters.EnsureVisibleByRow(AddedRow)
                IgnoreFocusChange = False
                ' True is passed through to DisplayChapterAndFillScenes together with the focused
                ' chapter's key.
                DisplayChapterAndFillScenes(AddedRow.Name, True)
                ProgressiveNeedsRefreshing = True
            Else
                SceneListNeedsRefill = True
                SceneListNeedsRefreshing = True
                CurrentSceneNeedsRefresh = True
            End If

            SJLChapters.DrawGrid()

            SJLChapters.EndUpdate()

        Catch ex As Exception
            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub


    ''' <summary>
    ''' Adds each dragged item, character or location ID to every target scene. This overload takes
    ''' the IDs as strings, and each scene is saved once after all the IDs have been added to it.
    ''' </summary>
    Private Sub ApplyDropToScenes(ByVal colScIDs As clsCollection(Of Integer), ByVal PastedIDs() As String)
        Dim Scene As clsScene
        Dim NewItemForChar As Integer


        ' Any other drag type leaves the scenes and the drag state untouched; only the queue is
        ' processed.
        If DraggingWhat = eRecord.Item Or DraggingWhat = eRecord.Char Or DraggingWhat = eRecord.Location Then

            For Each ScID As Integer In colScIDs
                Scene = cProject.SceneByID(ScID)
                For lngCount As Integer = 0 To PastedIDs.Length - 1
                    ' The IDs come in as text, so each one must be a valid integer or CInt throws
                    ' and the error is logged.
                    NewItemForChar = CInt(PastedIDs(lngCount))
                    If DraggingWhat = eRecord.Item Then
                        Scene.AddItemByID(NewItemForChar)
                    ElseIf DraggingWhat = eRecord.Char Then
                        Scene.AddCharByID(NewItemForChar)
                    ElseIf DraggingWhat = eRecord.Location Then
                        Scene.AddLocationByID(NewItemForChar)
                    End If
                Next lngCount
                Scene.Save()
            Next

            ' The drag state is reset only after a drop that was applied, and the queue is
            ' processed in either case.
            ResetDraggingWhat()
        End If

        ProcessQueueIfIdle()
    End Sub

    ''' <summary>
    ''' Same as the string overload, but here each ID is read from the Key of a dragged list row.
    ''' </summary>
    Private Sub ApplyDropToScenes(ByVal colScIDs As clsCollection(Of Integer), ByVal Data() As clsRow)
        Dim Scene As clsScene
        Dim NewItemForChar As Integer


        If DraggingWhat = eRecord.Item Or DraggingWhat = eRecord.Char Or DraggingWhat = eRecord.Location Then

            For Each ScID As Integer In colScIDs
                Scene = cProject.SceneByID(ScID)
                For lngCount As Integer = 0 To Data.Length - 1
                    ' A row's Key holds the record ID as text, so it is converted the same way as
                    ' in the string overload.
                    NewItemForChar = CInt(Data(lngCount).Key)
                    If DraggingWhat = eRecord.Item Then
                        Scene.AddItemByID(NewItemForChar)
                    ElseIf DraggingWhat = eRecord.Char Then
                        Scene.AddCharByID(NewItemForChar)
                    ElseIf DraggingWhat = eRecord.Location Then
                        Scene.AddLocationByID(NewItemForChar)
                    End If
                Next lngCount
                Scene.Save()
            Next

            ResetDraggingWhat()
        End If

        ProcessQueueIfIdle()
    End Sub

    ''' <summary>
    ''' Records that the mouse button is down on the scene list by setting MouseHeldOnSceneList.
    ''' </summary>
    Private Sub ListScenes_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        MouseHeldOnSceneList = True

        Try
            If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                If (ModifierKeys And Keys.ShiftKey) Or (ModifierKeys And Keys.LControlKey) Then

                End If
            End If

        Catch ex As Exception
            'We don't care, checking for DragDrop code.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


#Region "Display"

    ''' <summary>
    ''' Clears the pending scene-display flags and redraws the scene tab for CurrentScID, with tab
    ''' layout suspended during the update.
    ''' </summary>
    Private Sub DisplayCurrentScene()
        CurrentSceneNeedsRefresh = False
        SceneTabsNeedRefresh = False

        ' CurrentScID is read into a local so the whole update works on one scene ID.
        Dim ScID = CurrentScID

        TabControlScene.SuspendLayout()

        Try
            UpdateSceneTab(ScID)
        Catch ex As Exception
            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' ResumeLayout is outside the Try, so layout is resumed even if updating the tab fails.
        TabControlScene.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Moves the chapter list to the chapter that owns the given scene and shows that chapter with
    ''' the scene selected.
    ''' </summary>
    Private Sub DisplaySpecificSceneAndChapter(ByVal ScID As Integer)
        Try
            Dim NewScene = cProject.SceneByID(ScID)
            ' An ID of -1 on the returned scene means no scene with that ID was found, so nothing
            ' changes.
            If NewScene.ID = -1 Then Exit Sub
            Dim ChID = NewScene.BelongsToChID

            If UseNewChapterList Then
                ' If the owning chapter has no row, the display stays as it was.
                If SJLChapters.Items.ContainsKey(ChID.ToString) Then
                    Try
                        IgnoreFocusChange = True
                        ' The old selection is cleared first so that only the owning chapter ends
                        ' up selected.
                        SJLChapters.SelectedItems.Clear()
                        SJLChapters.Items.ByID(ChID).Selected = True
                        SJLChapters.FocusedItem = SJLChapters.Items.ByID(ChID)
                        IgnoreFocusChange = False
                        ' The scene ID is passed on so that scene, and not the chapter's default,
                        ' is the one shown.
                        DisplayChapterAndFillScenes(ChID, True, ScID)
                    Catch ex As Exception
                        ' The flag has to be lowered here too; otherwise a failure would leave
                        ' focus changes ignored from then on.
                        IgnoreFocusChange = False
                        'It doesn't really matter if we can't mark the active chapter in the chapter list, might be a timing issue 
                    End Try
                End If
            End If

        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the notes list in place from cProject.Notes, then shows the focused note in the
    ''' editor.
    ''' </summary>
    Private Sub FillProjectNotesSJList()
        Dim AddedRow As clsRow


        Try
            'prepare counts
            modCharCounts.UpdateScenesPerChar(cProject)
            modCharCounts.UpdateWordsPerChar(cProject)

            SJLProjectNotes.BeginUpdate()
            ' The focused row is stored before the rows change and restored after the grid is
            ' drawn, so the user stays on the same note.
            SJLProjectNotes.StoreFocused()
            SJLProjectNotes.ClearRows(False)

            For Each Nt As clsNote In cProject.Notes

                ' Rows that already exist are reused by their key, and only new notes get a new
                ' row.
                If SJLProjectNotes.Items.ContainsKey(Nt.ID.ToString) Then
                    AddedRow = SJLProjectNotes.Items.Item(Nt.ID.ToString)
                Else
                    AddedRow = SJLProjectNotes.Add(Nt.ID, Nt.Title)
                End If

                ' Rows are padded with empty cells up to the header's column count so that every
                ' column has a cell.
                Do While AddedRow.Cells.Count < SJLProjectNotes.Header.Count
                    AddedRow.AddCell("")
                Loop
                ' The Tag holds the note ID as text; DisplaySelectedNote converts it back with
                ' CInt to look up the note.
                AddedRow.Tag = Nt.ID.ToString

                AddedRow.Text = Nt.Title
                AddedRow.Cells(0).IconName = "New_ico_Note_Sml"
            Next

            SJLProjectNotes.DrawGrid()
            SJLProjectNotes.RestoreFocused()
            SJLProjectNotes.EndUpdate()

            ' Shows the note under the restored focus in the note editor.
            DisplaySelectedNote()

            Globals.cDelay.DoEvents()

        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Updates character rows in place with their counts and details, then removes rows for
    ''' characters that no longer exist.
    ''' </summary>
    Private Sub FillProjectCharSJList()
        Dim AddedRow As clsRow

        Try
            'prepare counts
            modCharCounts.UpdateScenesPerChar(cProject)
            modCharCounts.UpdateWordsPerChar(cProject)

            SJLProjectChars.BeginUpdate()

            For Each Ch As clsCharacter In cProject.Chars

                If SJLProjectChars.Items.ContainsKey(Ch.ID.ToString) Then
                    AddedRow = SJLProjectChars.Items.Item(Ch.ID.ToString)
                Else
                    AddedRow = SJLProjectChars.Add(Ch.ID, Ch.Title)
                End If

                ' Padding up to the header count makes sure cells 1 to 7 exist before they are
                ' written below.
                Do While AddedRow.Cells.Count < SJLProjectChars.Header.Count
                    AddedRow.AddCell("")
                Loop
                AddedRow.Tag = Ch.ID

                AddedRow.Text = Ch.Title
                ' Characters used as a viewpoint at least once get the viewpoint icon; all others
                ' get the secondary icon.
                If VPUsedCount(cProject, Ch.ID) > 0 Then
                    AddedRow.Cells(0).IconName = "New_ico_Char_VP_Sml"
                Else
                    AddedRow.Cells(0).IconName = "New_ico_Char_Secondary_Sml"
                End If
                AddedRow.Cells(1).Text = Ch.FullName
                AddedRow.Cells(2).Text = Ch.AKA
                AddedRow.Cells(3).Text = CStr(Ch.VPSceneCount)
                AddedRow.Cells(4).Text = CStr(Ch.SceneCount)
                AddedRow.Cells(5).Text = CStr(Ch.WordCount)
                AddedRow.Cells(6).Text = CStr(Ch.VPSceneCountUnused)
                AddedRow.Cells(7).Text = Ch.Tags
            Next

            ' The loop runs backwards so that deleting a row does not shift the rows still to be
            ' checked. For example, deleting row 5 of 8 leaves rows 0 to 4 where they were.
            For lngCount = SJLProjectChars.Items.Count - 1 To 0 Step -1
                AddedRow = SJLProjectChars.Items(lngCount)

                ' A row is kept only while its Name matches a character still in the project.
                If Not cProject.Chars.Contains(AddedRow.Name) Then
                    SJLProjectChars.DeleteRow(lngCount)
                End If
            Next

            SJLProjectChars.EndUpdate()
            SJLProjectChars.DrawGrid()

            Globals.cDelay.DoEvents()

        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the locations list from scratch, with one row per location showing its scene count,
    ''' description and tags.
    ''' </summary>
    Private Sub FillProjectLocSJList()
        Dim AddedRow As clsRow


        Try
            'prepare counts
            Dim objCounts As New clsScenesPerLocation
            objCounts.UpdateScenesPerLocation(cProject)

            SJLProjectLoc.BeginUpdate()
            ' Unlike the notes and characters lists, this list is cleared completely, so it keeps
            ' no rows and no focus from before.
            SJLProjectLoc.Items.Clear()

            For Each Loc As clsLocation In cProject.Locations
                ' Line breaks in the description become spaces so it fits in a single grid cell.
                AddedRow = SJLProjectLoc.Add(Loc.ID, Loc.Title, {Loc.SceneCount.ToString, cText.CRLFToSpaces(Loc.DescText), Loc.Tags})
                AddedRow.Cells(0).IconName = "New_ico_Location_Sml"
            Next

            SJLProjectLoc.EndUpdate()
            SJLProjectLoc.DrawGrid()

            Globals.cDelay.DoEvents()


        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the items list after updating the per-item scene counts, with each row getting its
    ''' scene count, description and tags as extra cells.
    ''' </summary>
    Private Sub FillProjectItemSJList()
        Dim AddedRow As clsRow

        Try
            modScenesPerItem.UpdateScenesPerItem(cProject)

            SJLProjectItems.ClearRows(False)

            For Each Item As clsItem In cProject.Items
                ' AddCell calls follow the row's first cell, so columns appear in the order scene
                ' count, description, tags.
                AddedRow = SJLProjectItems.Add(Item.ID, Item.Title)
                AddedRow.Tag = Item.ID
                AddedRow.Cells(0).IconName = "New_ico_Item_Sml"
                AddedRow.AddCell(CStr(Item.SceneCount))
                AddedRow.AddCell(cText.CRLFToSpaces(Item.DescText))
                AddedRow.AddCell(Item.Tags)
            Next

            SJLProjectItems.DrawGrid()
        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the focused note into the note editor and title label, after SetupNoteForDisplay has
    ''' prepared the note display.
    ''' </summary>
    Private Sub DisplaySelectedNote()
        Dim ID As Integer
        Dim currentnote As clsNote


        Try
            SetupNoteForDisplay()

            ' If no note is focused, the display stays as SetupNoteForDisplay left it.
            If SJLProjectNotes.FocusedItem Is Nothing Then Exit Sub

            ID = CInt(SJLProjectNotes.FocusedItem.Tag)

            currentnote = cProject.NoteByID(ID)

            txtNoteEditor.Text = currentnote.DescText
            lblNoteTitle.Text = currentnote.Title
            ' The label's Tag keeps the note ID alongside the title shown.
            lblNoteTitle.Tag = ID
        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Shows a newly loaded project. It restores the last viewed scene when no scene is current,
    ''' fills every list, and marks the progress figures for a recount.
    ''' </summary>
    Friend Sub DisplayProject()

        Try
            ' The saved scene is only used when no scene is current yet and its ID still exists in
            ' the project. Otherwise CurrentScID stays as it was.
            If cProject.LastViewedScID <> 0 And CurrentScID <= 0 Then

                If cProject.Scenes.IDUsed(cProject.LastViewedScID) Then
                    CurrentScID = cProject.LastViewedScID
                End If
            End If

            ' The chapter list is filled first because that also selects the chapter and shows its
            ' scenes.
            FillChapterList()
            FillSceneCharItemLocLists()
            FillProjectNotesSJList()
            FillLocCharItemListIfSelected()
            UpdateWindowTitle()
            ProgressiveNeedsRecount = True

            DisableDragOperationsToolStripMenuItem.Checked = cProject.DragLocked


            ' Processes whatever work the flags above have queued.
            ProcessQueueIfIdle()
        Catch ex As Exception
            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region


    Private Sub EditSelectedScene()
        EditSJLScene()
    End Sub

    ''' <summary>
    ''' Opens the focused scene in the scene editor, if the list has scenes and a focused row that
    ''' gives a positive scene ID.
    ''' </summary>
    Private Sub EditSJLScene()
        Try
            If NumberScenesInList() = 0 Then Exit Sub

            If SJLScenes.FocusedItem Is Nothing Then Exit Sub

            ' CurrentEditorTab is set to -1 before the scene is opened.
            cProject.CurrentEditorTab = -1

            Dim intScID = GetFocusedSceneId()
            If intScID > 0 Then EditScene(intScID, Nothing)
        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Handles keys on the scene list. Ctrl+X marks the selected scenes as cut, Ctrl+V pastes them
    ''' into the current scene's chapter, Enter opens the current scene, and Escape clears the cut.
    ''' </summary>
    Private Sub ListScenes_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles SJLScenes.KeyDown

        Try


            If MyComputer.Keyboard.CtrlKeyDown Then

                If eventArgs.KeyCode = System.Windows.Forms.Keys.X Then
                    ' Handled stops the list from doing its own processing of the shortcut.
                    eventArgs.Handled = True

                    CutSceneIDs(Me, GetSelectedSceneIDs(Me))

                    ' Only a refresh flag is set here; the list itself is redrawn later.
                    SceneListNeedsRefreshing = True
                ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.V Then
                    ' Pasting only does something after a cut. The target is the chapter that owns
                    ' CurrentScID.
                    If Cutting = True Then
                        PasteIDsToSceneList(Me, cProject, cProject.ChapterThatOwns(CurrentScID).ID)
                    End If

                    eventArgs.Handled = True

                End If
            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then

                eventArgs.SuppressKeyPress = True 'So that the script box doesn't insert a new line before the tab key is processsed


                If NumberScenesInList() = 0 Then Exit Sub

                ' Enter opens CurrentScID, not the focused row as EditSJLScene does.
                If CurrentScID > 0 Then
                    cProject.CurrentEditorTab = -1
                    EditScene(CurrentScID, Nothing)

                End If


            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                eventArgs.Handled = True


                ' Escape cancels a pending cut and marks the list for refresh.
                ClearCut(Me)

                SceneListNeedsRefreshing = True

            End If

        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Function NumberScenesInList() As Integer
        Return SJLScenes.Items.Count
    End Function
   

    ''' <summary>
    ''' Shows the About box with its register link, built by replacing the PROG placeholder with
    ''' ProgName.
    ''' </summary>
    Public Sub mnuAbout_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        Try


            Dim AboutBox As New frmAbout
            AboutBox.ChangeDonateToRegister(Replace("http://www.writing-tools.example/PROG_Register.html", "PROG", ProgName), ProgName)

            AboutBox.Show()
        Catch ex As Exception

            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a character to the selected scene.
    ''' </summary>
    Public Sub mnuAddCharToScene_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAddCharToScene.Click
        AddCharToSelectedScene()
    End Sub

    ''' <summary>
    ''' Opens item add and edit for the project, passing True.
    ''' </summary>
    Public Sub mnuAddItem_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAddItem.Click
        AddEditItems(cProject, True)
    End Sub

    ''' <summary>
    ''' Adds an item to the selected scene.
    ''' </summary>
    Public Sub mnuAddItemToCurrentScene_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAddItemToCurrentScene.Click
        AddItemToSelectedScene()
    End Sub

    ''' <summary>
    ''' Opens location add and edit for the project, passing True.
    ''' </summary>
    Public Sub mnuAddLocation_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAddLocation.Click
        AddEditLocations(cProject, True)
    End Sub

    ''' <summary>
    ''' Adds a location to the selected scene.
    ''' </summary>
    Public Sub mnuAddLocToCurrentScene_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuAddLocToCurrentScene.Click
        AddLocationToSelectedScene()
    End Sub

    ''' <summary>
    ''' Returns the ID of the focused chapter row, as read by GetIDFromFocusedNew2.
    ''' </summary>
    Private Function GetFocusedChapterID() As Integer
        Return GetIDFromFocusedNew2(SJLChapters)
    End Function

End Class
