' Handles the main form's list context menus, keyboard shortcuts and drag-and-drop for the chapter
' list and the character, item, location and note lists, and turns them into changes on the open
' project held in cProject. Most context-menu handlers call WhichSJListClicked(sender) to find the
' list under the menu, then compare it with Equals against the known lists to pick the record
' type. Many edits do not redraw anything directly; they set the shared refresh flags
' (ChapterListNeedsRefreshing, SceneListNeedsRefreshing, ProgressiveNeedsRecount,
' CurrentSceneNeedsRefresh) for later handling. Drag operations share the DraggingWhat field,
' which each drop handler resets to eRecord.None once the drop has been passed on.
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports LibLorbetoControls.CustomControls
Imports LibYW7
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports yWriter7.MainFormSubs
Imports yWriter7.MainFormSubs.modMainCutPaste
Imports yWriter7.YWSubs
Imports yWriter7.MainFormSubs.modMainDisplay

Partial Friend Class frmMain
    Inherits Form

    ''' <summary>
    ''' Fills the selected chapters' scene descriptions from each scene's first line. Declining to
    ''' skip scenes that already have a description leads to a second question, and the two answers
    ''' become the two flags passed to CopyFirstLineTo. Nothing changes unless the final warning is
    ''' also confirmed.
    ''' </summary>
    Private Sub mnuToSelectedChaptersDesc_Click(sender As Object, e As EventArgs) Handles mnuToSelectedChaptersDesc.Click
        Dim bReplaceExisting As Boolean = True
        Dim bSkipExisting As Boolean = True

        If cLang.TransMsgBox("Skip scenes which already have a description?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            bSkipExisting = False
            If cLang.TransMsgBox("Replace any existing description?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                bReplaceExisting = False
            End If
        End If

        If cLang.TransMsgBox("Warning! This will update the DESCRIPTION for scenes in ALL selected chapters, using the first line from each scene. Are you sure?",
                                MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            CopyFirstLineTo(eCopyWhat.Chapter, eCopyWhere.Desc, bReplaceExisting, bSkipExisting)
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the chapter version but passes eCopyWhat.All, so every scene in the
    ''' project is covered instead of only the scenes in the selected chapters.
    ''' </summary>
    Private Sub mnuToAllScenesDesc_Click(sender As Object, e As EventArgs) Handles mnuToAllScenesDesc.Click
        Dim bReplaceExisting As Boolean = True
        Dim bSkipExisting As Boolean = True

        If cLang.TransMsgBox("Skip scenes which already have a description?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            bSkipExisting = False
            If cLang.TransMsgBox("Replace any existing description?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                bReplaceExisting = False
            End If
        End If

        If cLang.TransMsgBox("Warning! This will update the DESCRIPTION for EVERY SCENE in the project, using the first line from each. Are you sure?",
                                MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            CopyFirstLineTo(eCopyWhat.All, eCopyWhere.Desc, bReplaceExisting, bSkipExisting)
        End If
    End Sub

    Private Sub mnuCopyFirstLineToDesc_Click(sender As Object, e As EventArgs) Handles mnuCopyFirstLineToDesc.Click

    End Sub

    ''' <summary>
    ''' Nothing is reported unless the picker dialog returns OK. The list position (Index) of each
    ''' checked row, not its Tag, is collected into colPickedHighlights, and the options go to
    ''' DoReport with the highlight report.
    ''' </summary>
    Private Sub mnuSelectedHighlights_Click(sender As Object, e As EventArgs) Handles mnuSelectedHighlights.Click
        Dim frm As New frmHighlightPicker
        Dim pr As clsPrintSelectedHighlights, o As clsPickOpts

        If frm.ShowDialog() = DialogResult.OK Then
            pr = New clsPrintSelectedHighlights(cProject)
            o = New clsPickOpts
            For Each itm As ListViewItem In frm.ListView1.Items
                If itm.Checked Then
                    o.colPickedHighlights.Add(itm.Index)
                End If
            Next
            DoReport(pr, o, True)
        End If
    End Sub

    ''' <summary>
    ''' Reads the ID from the focused row of the scene list. Callers treat zero or a negative value
    ''' as "no scene".
    ''' </summary>
    Private Function GetFocusedSceneId() As Integer
        Return GetIDFromFocusedNew2(SJLScenes)
    End Function

    ''' <summary>
    ''' Refuses a scene whose Locked flag is set, because it is open in an editor window and changes
    ''' made here would clash with that editor. After removal the three flags mark the chapter list,
    ''' the progressive counts and the scene list for rebuilding, since the word and line counts may
    ''' have changed.
    ''' </summary>
    Private Sub tsmRemoveBlankLines_Click(sender As Object, e As EventArgs) Handles tsmRemoveBlankLines.Click
        Dim iID As Integer

        iID = GetFocusedSceneId()
        If iID <= 0 Then Exit Sub
        Try
            Dim cScene As clsScene

            iID = GetFocusedSceneId()
            If iID <= 0 Then Exit Sub
            cScene = cProject.SceneByID(iID)

            If cScene.Locked Then
                cLang.TransMsgBox("Scene is open in an editor window")
                Exit Sub
            End If

            If cLang.TransMsgBox("This will remove ALL blank lines from this scene. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            cProject.RemoveBlankLines(False, cScene)
            ChapterListNeedsRefreshing = True
            ProgressiveNeedsRecount = True
            SceneListNeedsRefreshing = True
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Makes the first selected character the viewpoint of the current scene. Both the scene ID and
    ''' the character ID must be positive, otherwise nothing happens.
    ''' </summary>
    Private Sub ctxSetVPSJ_Click(sender As Object, e As EventArgs) Handles ctxSetVPSJ.Click
        Try
            Dim iScID As Integer
            Dim iCharID As Integer

            iScID = CurrentScID()
            iCharID = SelectedCharID(0)
            If iScID <= 0 Or iCharID <= 0 Then Exit Sub
            cProject.SceneByID(iScID).ChangeViewpointByID(iCharID)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub


    ''' <summary>
    ''' Removes the selected records from the current scene; the list the menu was opened on decides
    ''' whether they are items, characters or locations. A scene being edited is left alone.
    ''' </summary>
    Private Sub ctxRemoveSJ_Click(sender As Object, e As EventArgs) Handles ctxRemoveSJ.Click
        Dim iScID As Integer
        Dim iID As Integer
        Dim bVPChanged As Boolean
        Dim colRemovedChars As New System.Collections.Generic.List(Of Integer)

        Try
            iScID = CurrentScID()
            If iScID <= 0 Then Exit Sub

            If Locked(iScID) = True Then
                cLang.TransMsgBox("Cannot change scene, it's being edited.")
                Exit Sub
            End If

            Dim lst As SJList = WhichSJListClicked(sender)

            ' The loop runs backwards because character rows are deleted with DeleteRow(i) as it
            ' goes. Walking down from the last index keeps the lower indexes valid.
            For i As Integer = lst.SelectedItems.Count - 1 To 0 Step -1
                iID = Val(lst.SelectedItems.Item(i).Tag)
                If lst.Equals(SJLItemsAll) Or lst.Equals(SJLItemsUsed) Then
                    cProject.SceneByID(iScID).RemoveItemByID(iID)
                ElseIf lst.Equals(SJLCharAll) Or lst.Equals(SJLCharUsed) Then
                    If cProject.SceneByID(iScID).ViewPointID() = iID Then
                        bVPChanged = True
                    End If
                    cProject.SceneByID(iScID).RemoveCharByID(iID)
                    colRemovedChars.Add(iID)
                    lst.DeleteRow(i)
                ElseIf lst.Equals(SJLLocAll) Or lst.Equals(SJLLocUsed) Then
                    cProject.SceneByID(iScID).RemoveLocationByID(iID)
                End If
            Next

            If bVPChanged = True Then
                'behavior is to default the VP to the first member of the sub-characters list after removing the current viewpoint.
                Dim iNewVP As Integer = 0
                ' The new viewpoint is the first row of the used-character list whose tag was not
                ' just removed. For example, if the rows carry 5, 7 and 9 and the viewpoint 5 was
                ' removed, the viewpoint becomes 7; if every row was removed it becomes 0.
                For j As Integer = 0 To SJLCharUsed.Items.Count - 1
                    If Not colRemovedChars.Contains(CInt(Val(SJLCharUsed.Items.Item(j).Tag))) Then
                        iNewVP = CInt(Val(SJLCharUsed.Items.Item(j).Tag))
                        Exit For
                    End If
                Next
                If iNewVP > 0 Then
                    cProject.SceneByID(iScID).SetViewpointByID(iNewVP)
                Else
                    cProject.SceneByID(iScID).SetViewpointByID(0)
                End If
            End If
            ' Saves the scene once, after all removals and any viewpoint change.
            cProject.SceneByID(iScID).Save()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Opens the matching editor. The project-wide character and location lists are accepted here
    ''' as well as the scene and "All" lists.
    ''' </summary>
    Private Sub ctxEditSJ_Click(sender As Object, e As EventArgs) Handles ctxEditSJ.Click
        Try
            Dim lst As SJList = WhichSJListClicked(sender)

            If lst.Equals(SJLCharUsed) Or lst.Equals(SJLProjectChars) Or lst.Equals(SJLCharAll) Then
                EditSelectedCharacter(lst)
            ElseIf lst.Equals(SJLItemsUsed) Or lst.Equals(SJLItemsAll) Or lst.Equals(SJLProjectItems) Then
                EditSelectedItem(lst)
            ElseIf lst.Equals(SJLLocUsed) Or lst.Equals(SJLLocAll) Or lst.Equals(SJLProjectLoc) Then
                EditSelectedLocation(lst)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new character, item or location depending on the list clicked. The project is then
    ''' saved, and a failed save is logged and shown to the user.
    ''' </summary>
    Private Sub ctxAddNewSJ_Click(sender As Object, e As EventArgs) Handles ctxAddNewSJ.Click
        Dim lst As SJList

        lst = WhichSJListClicked(sender)

        If lst.Equals(SJLCharAll) Or lst.Equals(SJLCharUsed) Then
            AddNewChar(cProject)
        ElseIf lst.Equals(SJLItemsAll) Or lst.Equals(SJLItemsUsed) Then
            AddNewItem(cProject, False)
        ElseIf lst.Equals(SJLLocAll) Or lst.Equals(SJLLocUsed) Then
            AddNewLocation(cProject, False)
        End If

        Try
            SaveProject(False)
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub


    ''' <summary>
    ''' Adds every selected record from the clicked list to each selected scene. Adding a character
    ''' to a scene with no viewpoint (ID zero or less) also makes it the viewpoint, so the first one
    ''' added wins. For example, with selected characters 3 and 8 and no viewpoint, the viewpoint
    ''' becomes 3.
    ''' </summary>
    Private Sub ctxAddToAllSelectedScenes_Click(sender As Object, e As EventArgs) Handles ctxAddToAllSelectedScenes.Click
        Try
            For Each intSC As Integer In GetSelectedSceneIDs(Me)
                Dim iID As Integer
                Dim cScene As clsScene
                cScene = cProject.SceneByID(intSC)
                Dim lst As SJList = WhichSJListClicked(sender)
                For i As Integer = 0 To CInt(lst.SelectedItems.Count - 1)
                    iID = CInt(lst.SelectedItems(i).Tag)
                    If lst.Equals(SJLItemsAll) Or lst.Equals(SJLItemsUsed) Then
                        cScene.AddItemByID(iID)
                    ElseIf lst.Equals(SJLCharAll) Or lst.Equals(SJLCharUsed) Then
                        cScene.AddCharByID(iID)
                        If cScene.ViewPointID() <= 0 Then cScene.SetViewpointByID(iID)
                    ElseIf lst.Equals(SJLLocAll) Or lst.Equals(SJLLocUsed) Then
                        cScene.AddLocationByID(iID)
                    End If
                Next
                ' Each selected scene's own row is updated, and the used lists are refilled only
                ' when this returns True.
                If UpdateListItemFromSceneNew(SJLScenes.Items(intSC.ToString), intSC, True) Then
                    cFill.FillPresent(cProject, eRecord.Item, intSC, SJLItemsUsed, False, True, True)
                    cFill.FillPresent(cProject, eRecord.Character, intSC, SJLCharUsed, False, False, True)
                    cFill.FillPresent(cProject, eRecord.Location, intSC, SJLLocUsed, False, False, True)
                End If
            Next
            ' Marks the displayed scene for refresh after all scenes have been changed.
            CurrentSceneNeedsRefresh = True
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub


    ''' <summary>
    ''' Gathers the selected keys as integer IDs and places the serialized records on the clipboard
    ''' as text. When SelectedKeys is Nothing or empty, the clipboard is left unchanged. The project
    ''' notes list is the only list that copies notes, and items are copied only from the scene and
    ''' "All" item lists.
    ''' </summary>
    Private Sub ctxCopySJ_Click(sender As Object, e As EventArgs) Handles ctxCopySJ.Click
        Dim l As SJList = WhichSJListClicked(sender)

        Dim idsToCopy As New clsCollection(Of Integer)
        Dim ss = l.SelectedKeys
        If IsNothing(ss) Then
        Else
            For i As Integer = 0 To ss.Length() - 1
                idsToCopy.Add(CInt(ss(i)))
            Next i
        End If


        If idsToCopy.Count > 0 Then
            If l.Equals(SJLCharUsed) Or l.Equals(SJLCharAll) Or l.Equals(SJLProjectChars) Then
                Clipboard.SetText(modPackage.Copy(cProject, eRecord.Character, idsToCopy))
            ElseIf l.Equals(SJLItemsUsed) Or l.Equals(SJLItemsAll) Then
                Clipboard.SetText(modPackage.Copy(cProject, eRecord.Item, idsToCopy))
            ElseIf l.Equals(SJLLocUsed) Or l.Equals(SJLLocAll) Or l.Equals(SJLProjectLoc) Then
                Clipboard.SetText(modPackage.Copy(cProject, eRecord.Location, idsToCopy))
            ElseIf l.Equals(SJLProjectNotes) Then
                Clipboard.SetText(modPackage.Copy(cProject, eRecord.Note, idsToCopy))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works out the type of the clipboard data first so that both messages can name it. The target
    ''' list decides which record type the paste is attempted as, and a False result from
    ''' modPaste.Paste means the data did not fit that type.
    ''' </summary>
    Private Sub ctxPasteSJ_Click(sender As Object, e As EventArgs) Handles ctxPasteSJ.Click
        Dim lst As SJList = WhichSJListClicked(sender)
        Dim clpText As String
        Dim strPasteType As String
        Dim bFailedPaste As Boolean

        If Clipboard.ContainsText Then
            clpText = Clipboard.GetText()
            strPasteType = modPaste.GetPasteType(cProject, clpText)

            If lst.Equals(SJLCharUsed) Or lst.Equals(SJLCharAll) Or lst.Equals(SJLProjectChars) Then
                If modPaste.Paste(cProject, eRecord.Character, clpText) = False Then
                    bFailedPaste = True
                End If
            ElseIf lst.Equals(SJLItemsUsed) Or lst.Equals(SJLItemsAll) Then
                If modPaste.Paste(cProject, eRecord.Item, clpText) = False Then
                    bFailedPaste = True
                End If
            ElseIf lst.Equals(SJLLocUsed) Or lst.Equals(SJLLocAll) Or lst.Equals(SJLProjectLoc) Then
                If modPaste.Paste(cProject, eRecord.Location, clpText) = False Then
                    bFailedPaste = True
                End If
            ElseIf lst.Equals(SJLProjectNotes) Then
                If modPaste.Paste(cProject, eRecord.Note, clpText) = False Then
                    bFailedPaste = True
                End If
            End If

            If bFailedPaste = True Then
                MsgBox("Unable to paste '" & strPasteType & "' data here. Please check you are matching the data to the destination. " &
                        "(E.g. paste characters to a character list.)", vbApplicationModal)
            Else
                MsgBox(cText.SentenceCase(strPasteType) & "(s) from the clipboard have been pasted into your project", vbApplicationModal)
            End If
        Else
            MsgBox("The clipboard is empty", vbApplicationModal)
        End If
    End Sub

    ''' <summary>
    ''' The Delete key removes the selected items from the scene shown in the tab
    ''' (TabDisplayedScID), not from the scene focused in the scene list.
    ''' </summary>
    Private Sub SJLItemsUsed_KeyUp(sender As Object, e As KeyEventArgs) Handles SJLItemsUsed.KeyUp
        If e.KeyCode = Keys.Delete Then
            yWriter7.YWSubs.modSubs.RemoveSelectionsFromScene(cProject, TabDisplayedScID, eRecord.Item, SJLItemsUsed)
        End If
    End Sub

    ''' <summary>
    ''' Disables every menu entry first and then enables only those the current state supports. With
    ''' an empty project, every entry stays disabled.
    ''' </summary>
    Private Sub ctxSJLRC_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ctxSJLRC.Opening
        cMenuSubs.DisableDropdownItems(ctxSJLRC)
        If cProject.IsEmpty Then Exit Sub
        'determine which lorbeto list is being right-clicked...
        Try
            Dim lst As SJList = WhichSJListClicked(sender)

            ' Edit needs only a selection in the list. Remove, copy and add-to-scenes also need at
            ' least one selected scene.
            If lst.SelectedItems.Count > 0 Then
                ctxEditSJ.Enabled = True
                If GetSelectedSceneIDs(Me).Count > 0 Then
                    ctxRemoveSJ.Enabled = True
                    ctxSetVPSJ.Enabled = True
                    ctxCopySJ.Enabled = True
                    ctxAddToAllSelectedScenes.Enabled = True
                End If
            End If

            If Clipboard.ContainsText Then ctxPasteSJ.Enabled = True
            ctxAddNewSJ.Enabled = True

            ' Set-viewpoint is hidden and disabled again here whatever was set above, so its final
            ' state comes only from the check below. It shows only on the used-character list when
            ' that list has more than one row and a scene is selected.
            ctxSetVPSJ.Visible = False
            ctxSetVPSJ.Enabled = False
            If lst.Equals(SJLLocAll) Or lst.Equals(SJLItemsAll) Or lst.Equals(SJLCharAll) Then
                ctxAddToAllSelectedScenes.Visible = True
            Else
                ctxAddToAllSelectedScenes.Visible = False
            End If
            If lst.Items.Count > 1 Then
                If lst.Equals(SJLCharUsed) Then
                    If GetSelectedSceneIDs(Me).Count > 0 Then
                        ctxSetVPSJ.Visible = True
                        ctxSetVPSJ.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub


    ''' <summary>
    ''' Drops onto the "All" lists use Move, while drops onto the "Used" lists use Copy. A record
    ''' dropped onto a "Used" list is handed on as one to add to the selected scenes.
    ''' </summary>
    Private Sub SJLCharAll_DragDrop(sender As Object, e As DragEventArgs) Handles SJLCharAll.DragDrop
        ' Resetting DraggingWhat after the drop keeps a later DragOver from seeing the kind of a
        ' finished drag.
        YWSubs.modSubs.HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Move, False, modMainCutPaste.GetSelectedSceneIDs(Me), cProject, DraggingWhat)
        DraggingWhat = eRecord.None
    End Sub


    Private Sub SJLItemsAll_DragDrop(sender As Object, e As DragEventArgs) Handles SJLItemsAll.DragDrop
        YWSubs.modSubs.HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Move, False, modMainCutPaste.GetSelectedSceneIDs(Me), cProject, DraggingWhat)
        DraggingWhat = eRecord.None
    End Sub

    Private Sub SJLLocAll_DragDrop(sender As Object, e As DragEventArgs) Handles SJLLocAll.DragDrop
        YWSubs.modSubs.HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Move, False, modMainCutPaste.GetSelectedSceneIDs(Me), cProject, DraggingWhat)
        DraggingWhat = eRecord.None
    End Sub

    Private Sub SJLCharUsed_DragDrop(sender As Object, e As DragEventArgs) Handles SJLCharUsed.DragDrop
        ' Only a dragged character is turned into eRecord.AddChar, so that it is added to the
        ' selected scenes. Any other dragged kind is passed on unchanged.
        YWSubs.modSubs.HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Copy, False, modMainCutPaste.GetSelectedSceneIDs(Me), cProject, If(DraggingWhat = eRecord.Character, eRecord.AddChar, DraggingWhat))
        DraggingWhat = eRecord.None
    End Sub


    Private Sub SJLItemsUsed_DragDrop(sender As Object, e As DragEventArgs) Handles SJLItemsUsed.DragDrop
        ' Only a dragged item becomes eRecord.AddItem; other kinds are passed on as they are.
        YWSubs.modSubs.HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Copy, False, modMainCutPaste.GetSelectedSceneIDs(Me), cProject, If(DraggingWhat = eRecord.Item, eRecord.AddItem, DraggingWhat))
        DraggingWhat = eRecord.None
    End Sub


    Private Sub SJLLocUsed_DragDrop(sender As Object, e As DragEventArgs) Handles SJLLocUsed.DragDrop
        ' Only a dragged location becomes eRecord.AddLoc; other kinds are passed on as they are.
        YWSubs.modSubs.HandleRecordsDrop(DragHandler, sender, e, DragDropEffects.Copy, False, modMainCutPaste.GetSelectedSceneIDs(Me), cProject, If(DraggingWhat = eRecord.Location, eRecord.AddLoc, DraggingWhat))
        DraggingWhat = eRecord.None
    End Sub


    ''' <summary>
    ''' The chapter display is deferred with BeginInvoke so that it runs after the selection change
    ''' has finished. It is skipped while IgnoreFocusChange is set, while Shift is held, or when
    ''' more than one chapter is selected. If the call cannot be queued, IgnoreFocusChange is
    ''' cleared.
    ''' </summary>
    Private Sub SJLChapters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SJLChapters.SelectedIndexChanged
        If (IgnoreFocusChange = False) And (modMy.MyComputer.Keyboard.ShiftKeyDown = False) And (SJLChapters.SelectedItems.Count <= 1) Then
            Try
                BeginInvoke(New Action(AddressOf DoChapSelIndexChangedNew))
            Catch ex As Exception
                IgnoreFocusChange = False
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Sets the search start to the clicked chapter, and to its first scene (1) or to -1 when the
    ''' chapter has no scenes. The chapter is displayed again only when exactly one row is selected
    ''' and that row's Name differs from the focused chapter's ID.
    ''' </summary>
    Private Sub SJLChapters_Click(sender As Object, e As EventArgs) Handles SJLChapters.Click
        If Not FocusedChapter() Is Nothing Then

            SearchChapterIndex = SJLChapters.FocusedItem().Index
            If FocusedChapter().SceneCount > 0 Then
                SearchSceneIndex = 1
            Else
                SearchSceneIndex = -1
            End If

            If SJLChapters.SelectedItems.count = 1 Then
                If SJLChapters.SelectedItems.item(0).name <> GetFocusedChapterID().ToString() Then
                    DisplayChapterAndFillScenes(GetFocusedChapterID(), True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+X marks the selected chapters as cut. Ctrl+V pastes them using the first selected row's
    ''' Name as the target ID, or -1 when nothing is selected. Escape clears the cut marks. Each
    ''' case sets the refresh flag so the cut marks are redrawn.
    ''' </summary>
    Private Sub SJLChapters_KeyDown(sender As Object, e As KeyEventArgs) Handles SJLChapters.KeyDown
        If modMy.MyComputer.Keyboard.CtrlKeyDown Then
            If e.KeyCode = Keys.X Then
                CutChapterIDs(Me, GetSelectedChapterIDs(Me))
                ChapterListNeedsRefreshing = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.V Then
                Dim intID As Integer = -1
                If SJLChapters.SelectedItems.Count > 0 Then intID = SJLChapters.SelectedItems.Item(0).Name
                PasteIDsToChapterList(Me, cProject, intID)
                e.Handled = True
            End If
        End If
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ClearCut(Me)
            ChapterListNeedsRefreshing = True
        End If
    End Sub

    ''' <summary>
    ''' SuppressKeyPress stops the Delete key from also reaching the list control after the chapters
    ''' have been removed.
    ''' </summary>
    Private Sub SJLChapters_KeyUp(sender As Object, e As KeyEventArgs) Handles SJLChapters.KeyUp
        Try
            If e.KeyCode = Keys.Delete Then
                e.SuppressKeyPress = True
                RemoveSelectedChaptersNew()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub SJLChapters_MouseDoubleclick(sender As Object, e As MouseEventArgs) Handles SJLChapters.MouseDoubleclick
        EditSelectedChapter()
    End Sub

    Private Sub SJLChapters_DragDrop(sender As Object, e As DragEventArgs) Handles SJLChapters.DragDrop
        HandleChapterDrop(sender, e, DragDropEffects.Move)
    End Sub

    Private Sub SJLChapters_DragLeave(sender As Object, e As DragEventArgs) Handles SJLChapters.DragLeave
    End Sub

    ''' <summary>
    ''' Notes cannot be dropped on chapters, and neither can anything when no drag is in progress.
    ''' Chapters and scenes are moved; characters, items and locations are copied.
    ''' </summary>
    Private Sub SJLChapters_DragOver(sender As Object, e As DragEventArgs) Handles SJLChapters.DragOver
        Try
            If DraggingWhat = eRecord.None Or DraggingWhat = eRecord.Note Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                If DraggingWhat = eRecord.Chapter Or DraggingWhat = eRecord.Scene Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.Copy
                End If
                ' Only the row under the cursor stays selected, to show the drop target. A point
                ' outside every row refuses the drop.
                SJLChapters.DeselectAll(True)

                'Find the current item index.
                Dim p As Point = SJLChapters.PointToClient(New Point(e.X, e.Y))
                Dim selListViewItem As clsRow = SJLChapters.GetItemAt(p.X, p.Y)
                If selListViewItem Is Nothing Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                Dim intCurrentItemIndex As Integer = selListViewItem.Index

                ' If the cursor is above or below the control, scroll the control.
                Dim intPreviousItemIndex As Integer = intCurrentItemIndex
                Dim intFirstVisibleItemIndex As Integer = SJLChapters.TopItem.Index
                ' The last visible index is worked out from the row height. For example, with
                ' TopItem at 10, a 200-pixel client height and 20-pixel rows, it is 10 + 200 \ 20
                ' - 1 = 19. Hovering on row 19 scrolls to row 20, and hovering on row 10 scrolls
                ' to row 9.
                Dim intLastVisibleItemIndex As Integer = intFirstVisibleItemIndex + SJLChapters.ClientSize.Height \ selListViewItem.Bounds.Height - 1

                If intCurrentItemIndex = intFirstVisibleItemIndex Then
                    If intFirstVisibleItemIndex > 0 Then
                        intPreviousItemIndex = intCurrentItemIndex - 1
                    End If
                ElseIf intCurrentItemIndex = intLastVisibleItemIndex Then
                    If intLastVisibleItemIndex < SJLChapters.Items.Count Then
                        intPreviousItemIndex = intCurrentItemIndex + 1
                    End If
                End If

                selListViewItem.Selected = True
                Try
                    ' The short sleeps and forced event processing pace the automatic scrolling
                    ' while the mouse is held on an edge row. Errors from this step are ignored so
                    ' that the drag can go on.
                    cDelay.Sleep(50)
                    cDelay.DoEventsForced()
                    SJLChapters.EnsureVisibleByRow(SJLChapters.Items(intPreviousItemIndex))
                    cDelay.Sleep(50)
                    cDelay.DoEventsForced()
                Catch argh As Exception
                End Try
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' The Delete key deletes the selected project notes; any failure is logged rather than shown.
    ''' </summary>
    Private Sub SJLProjectNotes_KeyDown(sender As Object, e As KeyEventArgs) Handles SJLProjectNotes.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                DeleteSelectedNotes()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
End Class
