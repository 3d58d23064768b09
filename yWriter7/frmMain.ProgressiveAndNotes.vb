' Handles a range of main-window tasks: adding items to the shown scene, driving the Find form,
' recounting and colouring the chapter list, opening edit dialogs for the focused record, editing
' project notes, merging chapters and removing duplicate scenes. Much of the coordination runs
' through shared form fields rather than return values. Flags such as CurrentSceneNeedsRefresh,
' NoteListNeedsRefill and ProgressiveNeedsRefreshing are set to ask for a redraw instead of
' redrawing directly. IgnoreFocusChange is set to True around code that changes list selection, so
' the selection handlers here skip their own display work while it runs.
Imports System.Reflection
Imports LibLorbeto
Imports LibLorbeto.SJFind
Imports LibLorbeto.SubClasses
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.modShowError
Imports LibYW7
Imports LibYW7.clsScene
Imports yWriter7.MainFormSubs
Imports yWriter7.MainFormSubs.modMainDisplay

Partial Class frmMain
    Inherits Form

#Region "New Item Menu clicks"

    ''' <summary>
    ''' Adds an item (object) to the selected scene
    ''' </summary>
    Private Sub AddItemToSelectedScene()
        ' The target is the scene shown in the scene tab, not a list selection, so the items
        ' always go to whichever scene is on screen.
        Try
            ' Check that a scene is selected
            Dim SelectedCID As Integer = TabDisplayedScID
            ' A zero or negative ID means no scene is shown; the user gets a translated message
            ' and nothing is changed.
            If SelectedCID <= 0 Then
                Call cLang.TransMsgBox("Select a scene first")
                Exit Sub
            End If

            ' Let the user choose the object(s) from an object selection list
            Dim List = New frmListRecords(cProject, eRecord.clsItem)
            ' Each selected row's Key holds an item ID as text, and each ID is added to the same
            ' scene in turn; a cancelled dialog adds nothing.
            If List.ShowDialog(False, eRecord.clsItem) = DialogResult.OK Then
                Dim Index As Integer
                For Index = 0 To List.SJL.SelectedItems.Count - 1
                    Dim ItemID As Integer = CInt(List.SJL.SelectedItems(Index).Key)
                    cProject.SceneByID(SelectedCID).AddItemByID(ItemID)
                Next
            End If
            List = Nothing

            ' This is set even when the dialog was cancelled, so a refresh is requested either
            ' way.
            CurrentSceneNeedsRefresh = True  ' To show the new objects in the object list window
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Find out if a scene is locked for editing
    ''' </summary>
    ''' <param name="ScID"></param>
    ''' <returns></returns>
    Private Function Locked(ScID As Integer) As Boolean
        ' The default of False is what the caller gets if the scene lookup throws, for example for
        ' an unknown ID, so an error reads as "not locked".
        Locked = False
        Try
            Locked = cProject.SceneByID(ScID).Locked
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Function
#End Region

#Region "Find"

    Private Sub Find_DoFind(FindOptions As FindOptions) Handles Find.FindEvent
        Try
            ' A change to the search text, case sensitivity or regex setting starts the search
            ' again from the top: the body caret goes to position 0 and the chapter and scene
            ' positions are reset. With the same options, the search carries on from where the
            ' last match left it.
            If FindOptions.EnteredSearchString <> CurrentFind.EnteredSearchString Or
                FindOptions.Sensitive <> CurrentFind.Sensitive Or
                FindOptions.UseRegex <> CurrentFind.UseRegex Then

                txtBody.Select(0, 0)
                ResetFind()
            End If

            ' The new options are copied in before FindClicked runs, so the next comparison is
            ' made against this search.
            CurrentFind.CopyFrom(FindOptions)
            FindClicked()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Showing the form always resets the search position, so reopening Find starts from the first
    ''' chapter and scene.
    ''' </summary>
    Private Sub ShowFind()
        '  Show the Find form - and make sure it is in the ForeGround
        ResetFind()

        Try
            ' The state is set to Normal first so that a minimised Find window is restored before
            ' it is raised and the search box is focused.
            Find.WindowState = FormWindowState.Normal
            Find.Show()
            Find.BringToFront()
            Find.cmbFind.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub ResetFind()

        Try
            ' Initialise the search to start
            SearchChapterIndex = -1
            ' A value of -1 for both indices means no chapter or scene has been searched yet.
            SearchSceneIndex = -1
            ' If this call throws, the form is assumed to be gone and a new frmFind replaces it;
            ' the indices above are already reset by then.
            Call Find.ResetControls(True, True)
        Catch ex As Exception
            ' Find form was closed/disposed so we need to start again with a new instance.
            Find = New frmFind
        End Try

    End Sub

#End Region

#Region "New display stuff"

    ''' <summary>
    ''' Display the structure, wordcounts and progressive counts
    ''' </summary>
    Private Sub DisplayProgressiveNew(Recalc As Boolean)
        'Recalculates and displays the wordcounts and targets, exports the progressivecounts for each chapter and scene

        ProgressiveNeedsRecount = False
        ' Both flags are cleared up front, so the request counts as handled even if the loop below
        ' fails and the error is logged.
        ProgressiveNeedsRefreshing = False

        ' BeginUpdate is paired with the EndUpdate after the Try block, so list updates resume
        ' even when an exception is caught.
        SJLChapters.BeginUpdate()

        Try
        Dim ChID As Integer
        Dim chPosFM As Integer
        Dim NovelStart As Integer
        Dim MiddleStart As Integer
        Dim MiddleEnd As Integer
        Dim BackM As Integer
        ' The project totals are recalculated only when Recalc is True; otherwise the previous
        ' TotalWords value is shown again.
        If Recalc Then TotalWords = cProject.RecalcProgressive()
        Me.tssWordcount.Text = "Total words: " & CStr(TotalWords) & " (Added today: " & cProject.LatestWCDiff(False) & ")"

        Dim StandardBackColour = Color.DarkGreen
        ' These five chapter IDs mark section boundaries. As the rows are walked in display order,
        ' reaching a boundary ID turns on that section's flag, and the flag stays on for every
        ' later row.
        chPosFM = cProject.EndFrontMatterChID
        NovelStart = cProject.StartNovelChID
        MiddleStart = cProject.StartMiddleChID
        MiddleEnd = cProject.StartEndChID
        BackM = cProject.StartBackmatterChID
        Dim InFM As Boolean = True
        Dim InNovel As Boolean
        Dim InMidMatter As Boolean
        Dim InEndMatter As Boolean
        Dim InBackmatter As Boolean
        Dim InUnused As Boolean

        With SJLChapters
            Dim Row As clsRow
            Dim I As Integer
            For I = 0 To .Items.Count - 1
                Row = .Items(I)
                ChID = CInt(Row.Tag)
                Dim cChapter As clsChapter = cProject.ChapterByID(ChID)

                ' An end-of-front-matter ID of 0 means the project has no front matter, so the
                ' first row already starts outside it.
                If I = 0 And chPosFM = 0 Then
                    'Not using FM so toggle off
                    InFM = False
                End If

                ' Only the first matching Case runs. If two boundary IDs are equal, for example
                ' NovelStart and MiddleStart both 12, only InNovel is turned on at that row.
                Select Case ChID
                    Case chPosFM
                        ' InFM is turned off only at the bottom of the loop, so the row that ends
                        ' the front matter is still coloured as front matter and the rows after it
                        ' are not.
                        InUnused = True
                    Case NovelStart
                        InNovel = True
                    Case MiddleStart
                        InMidMatter = True
                    Case MiddleEnd
                        InEndMatter = True
                    Case BackM
                        InBackmatter = True
                End Select

                ' Column 2 shows the scene count. Column 3 shows the running progressive count, or
                ' "--" for trash and non-regular chapters.
                Row.Subitems(2).Text = CStr(cChapter.SceneCount)
                If cChapter.IsTrash Then
                    Row.Subitems(3).Text = "--"
                ElseIf Not cChapter.RegularChapter Then
                    Row.Subitems(3).Text = "--"
                Else
                    Row.Subitems(3).Text = CStr(cChapter.ProgressiveCount)
                End If
                Row.Subitems(3).FG = Nothing

                'Set the defaults
                If cChapter.IsTrash Then
                    StandardBackColour = cTheme.Colour(ColourNames.Trash)
                ElseIf cChapter.Unused Then
                    StandardBackColour = cTheme.Colour(ColourNames.Unused)
                Else
                    ' Select Case True takes the first flag that is on, so the latest section
                    ' wins. A row after BackM has InNovel and InBackmatter both on, and it gets
                    ' the BackMatter colour.
                    Select Case True
                        Case InBackmatter
                            StandardBackColour = cTheme.Colour(ColourNames.BackMatter)
                        Case InEndMatter
                            StandardBackColour = cTheme.Colour(ColourNames.EndMatter)
                        Case InMidMatter
                            StandardBackColour = cTheme.Colour(ColourNames.MidMatter)
                        Case InNovel
                            StandardBackColour = cTheme.Colour(ColourNames.Chapters)
                        Case InFM
                            StandardBackColour = cTheme.Colour(ColourNames.FrontMatter)
                        Case Else
                            StandardBackColour = cTheme.Colour(ColourNames.Chapters)
                    End Select
                End If
                If Row.Subitems(3).FG <> StandardBackColour Then
                    Row.Subitems(3).FG = StandardBackColour
                End If

                If InUnused Then InFM = False
            Next
        End With

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod)
        End Try
        ' The body is redrawn and updating is re-enabled whether or not the Try block succeeded.
        SJLChapters.RedrawBody()
        SJLChapters.EndUpdate()
    End Sub

#End Region

#Region "Edit items"
    Private Sub EditSelected(List As SJList, What As eRecord)
        ' Work out what needs to be edited then show the edit form
        Try
            ' The focused row's Key is taken as the record ID; zero or below means there is
            ' nothing valid to edit.
            Dim ID = CInt(List.FocusedRow.Key)
            If ID <= 0 Then
                Exit Sub
            End If

            ' Scenes open through EditScene with Nothing as the second argument, while the other
            ' record types take the project and 0. Any other record type does nothing.
            Select Case What
                Case eRecord.clsChapter
                    Call EditChapter(cProject, ID, 0)
                Case eRecord.clsScene
                    Call EditScene(ID, Nothing)
                Case eRecord.clsItem
                    Call EditItem(cProject, ID, 0)
                Case eRecord.clsLocation
                    Call EditLocation(cProject, ID, 0)
                Case eRecord.clsCharacter
                    Call EditChar(cProject, ID, 0)
            End Select
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub EditSelectedCharacter(List As SJList)
        Try
            ' A zero or negative ID from GetIDFromFocusedNew2 is treated as no selection.
            Dim CharID = GetIDFromFocusedNew2(List)
            If CharID <= 0 Then Exit Sub
            Call EditChar(cProject, CharID, 0)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub EditSelectedItem(SelectedList As SJList)
        Try
            Dim ItemID As Integer = GetIDFromFocusedNew2(SelectedList)
            If ItemID <= 0 Then Exit Sub
            Call EditItem(cProject, ItemID, 0)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub EditSelectedLocation(List As SJList)
        Try
            Dim LocID As Integer = GetIDFromFocusedNew2(List)
            If LocID <= 0 Then Exit Sub
            EditLocation(cProject, LocID, 0)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ExternalSceneList_ClosedForm() Handles ExternalSceneList.ClosedForm
        'Used to make sure all the data is saved from the external list form.
        'Because otherwise the focus moves directly elsewhere and the main form update does a save
    End Sub

    Private Sub ExternalSceneList_EditScene(ScID As Integer) Handles ExternalSceneList.EditScene
        ' Scene edit requests from the external scene list open the same editor as the main list
        ' does.
        EditScene(ScID, Nothing)
    End Sub

    Private Sub ExternalSceneList_MovedScenes() Handles ExternalSceneList.MovedScenes
    End Sub
#End Region

#Region "Chapter Description"

    Private Sub DisplayChapterDesc(ChID As Integer)
        ' The flag is cleared before the lookup, so a failed lookup still counts as refreshed.
        CurrentChapterNeedsRefresh = False
        Try
            ' ShowingChID records which chapter the description box currently holds.
            ShowingChID = ChID
            Me.txtChapterDesc.Text = cProject.ChapterByID(ChID).Title & " description: " & vbCrLf & cProject.ChapterByID(ChID).DescText
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region

#Region "DragNDrop"
    Private Sub ResetDraggingWhat()
        ' eRecord.Null marks that no drag is in progress.
        DraggingWhat = eRecord.Null
    End Sub

#End Region

#Region "Show windows"
    Private Sub ShowAllEditorWindows()
        Try
            ' Any failure while opening the editors is logged rather than shown to the user.
            ShowAllSceneEditors()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region

#Region "Project Notes"

    Private Sub SetupNoteForEdit()
        Try

            ' The asterisk in the tab title marks an edit in progress. The note list and the
            ' new-note controls are disabled so the selection cannot change while the note is
            ' being edited.
            Me.tabProjectNotes.Text = cLang.GetTranslation("Project Notes", " *")
            Me.txtNoteEditor.ReadOnly = False
            Me.NewNoteToolStripMenuItem.Enabled = False

            Me.txtNoteEditor.BackColor = SystemColors.Window

            Me.cmdNewProjectNote.Enabled = False
            Me.SJLProjectNotes.Enabled = False

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub SetupNoteForNew()
        ' The note is added to the project before the dialog so that it has an ID. If the user
        ' cancels, it is deleted by that ID, so no blank note is left behind.
        Dim cNote As New clsNote

        'Add to get an ID
        cProject.AddNote(cNote)
        If Not EditNote(cNote) Then
            'Didn't save
            cProject.DeleteNoteByID(cNote.ID)
            Exit Sub
        End If
        ' The new note's row is found by its ID as a text key and then displayed.
        Me.SJLProjectNotes.FocusRowByKey(CStr(cNote.ID), True)

        DisplaySelectedNote()
    End Sub

    Private Sub lblNoteTitle_Click(sender As Object, e As EventArgs) Handles lblNoteTitle.Click
        ' An empty Tag means no note is shown, so there is nothing to edit.
        If CStr(lblNoteTitle.Tag) = "" Then Exit Sub
        ' The Tag holds the shown note's ID as text.
        Dim cNote As clsNote = cProject.NoteByID(CInt(lblNoteTitle.Tag))
        EditNote(cNote)
    End Sub

    Private Function EditNote(cNote As clsNote) As Boolean
        ' On OK, the dialog writes its fields back into the note, and only then are the display
        ' refreshed, the list flagged for refill, the project quick-saved and the change announced
        ' with the note's ID. On Cancel, FormToData is not called, so the note keeps its earlier
        ' values. The return value tells whether the user confirmed.
        Dim frm As New frmNoteEntry

        'Read data into the form
        frm.DataToForm(cNote)

        If frm.ShowDialog = DialogResult.OK Then
            'Get the changes
            frm.FormToData()
            DisplaySelectedNote()
            NoteListNeedsRefill = True
            cProject.QuickSave()
            cProject.NotifyChanged(eRecord.clsNote, cNote.ID)
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetupNoteForDisplay()

        Try
            ' This reverses SetupNoteForEdit: the plain title comes back, and the list and
            ' new-note controls are enabled again.
            Me.tabProjectNotes.Text = cLang.GetTranslation("Project Notes")
            Me.NewNoteToolStripMenuItem.Enabled = True

            Me.txtNoteEditor.ReadOnly = True
            Me.txtNoteEditor.BackColor = SystemColors.Control

            Me.cmdNewProjectNote.Enabled = True
            Me.SJLProjectNotes.Enabled = True

            ' Editing is only enabled when a note row has focus.
            If Me.SJLProjectNotes.FocusedItem Is Nothing Then
                Me.cmdEditProjectNote.Enabled = False
            Else
                Me.cmdEditProjectNote.Enabled = True
            End If

            Me.txtNoteEditor.Text = ""
            ' An empty Tag makes lblNoteTitle_Click do nothing until a note is displayed again.
            Me.lblNoteTitle.Tag = ""
            Me.lblNoteTitle.Text = ""

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region

    Private Sub DoChapSelIndexChangedNew()
        Try
            ' The flag prevents re-entry: displaying a chapter and filling its scene list can
            ' change list focus, and while the flag is set those changes are not handled again.
            If IgnoreFocusChange Then Exit Sub
            Dim chRow = SJLChapters.FocusedItem
            If chRow IsNot Nothing Then
                IgnoreFocusChange = True
                DisplayChapterAndFillScenes(CInt(chRow.Tag), True)
                IgnoreFocusChange = False
            End If
        Catch ex As Exception
            'Ignore
        End Try
    End Sub

    Private Sub SJLProjectNotes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SJLProjectNotes.SelectedIndexChanged

        ' A note is shown only when focus changes are not suppressed and Shift is not held, so
        ' building a multiple selection with Shift does not redisplay each note in turn.
        If Not (IgnoreFocusChange Or modMy.MyComputer.Keyboard.ShiftKeyDown) Then DisplaySelectedNote()

    End Sub

    Private Sub tssStatus_Click(sender As Object, e As EventArgs) Handles tssStatus.Click
        ' Clicking the status strip starts an update check.
        CheckForUpdate(False, False)
    End Sub

    Private Sub AttachLangMenus()
        Try
            ' Every language menu item shares one click handler. Each call adds another handler,
            ' so calling this more than once would run the handler more than once per click.
            For Each menuChoice As ToolStripMenuItem In mnuChooseLang.DropDownItems
                AddHandler menuChoice.Click, AddressOf mnuLanguage_Click
            Next
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub CombineSelectedChaptersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CombineSelectedChaptersToolStripMenuItem.Click
        Try
            Dim ChID As Integer
            Dim cMainChapter As clsChapter
            ' The returned collection is indexed from 1: the first selected chapter is kept, and
            ' the chapters from index 2 onward are merged into it in order. For example, selecting
            ' A, B and C gives A's scenes, then B's, then C's, all in A.
            Dim SelectedChapters = GetSelectedChapterIDs(Me)
            ' At least two chapters must be selected; with fewer, the user gets a message and
            ' nothing is changed.
            If SelectedChapters.Count <= 1 Then
                cLang.TransMsgBox("You must select at least two chapters")
                Exit Sub
            End If
            ChID = SelectedChapters(1)
            cMainChapter = cProject.ChapterByID(ChID)

            For I As Integer = 2 To SelectedChapters.Count
                ChID = SelectedChapters(I)
                'Add in the scenes from the next chapter
                For Scene As Integer = 1 To cProject.ChapterByID(ChID).SceneCount
                    Dim ScID As Integer = cProject.ChapterByID(ChID).SceneIDByIndex(Scene)
                    ' The scene's owner is changed before it is added, so the scene already points
                    ' at the kept chapter when it joins its list.
                    cProject.SceneByID(ScID).BelongsToChID = cMainChapter.ID
                    AddSceneToChapter(cProject, cMainChapter, ScID)
                Next
                'Add in any description
                If cProject.ChapterByID(ChID).DescText <> "" Then
                    ' Each extra description is appended after a blank line.
                    cMainChapter.DescText &= vbCrLf & vbCrLf & cProject.ChapterByID(ChID).DescText
                End If
                'Delete the chapter
                cProject.RemoveChapterOnlyByID(ChID)
            Next
            'Show the results
            IgnoreFocusChange = True
            Try
                Me.SJLChapters.SelectedItems.Clear()
                Me.SJLChapters.Items(cMainChapter.ID.ToString).Selected = True
                Me.SJLChapters.FocusedItem = Me.SJLChapters.Items(cMainChapter.ID.ToString)
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            End Try
            IgnoreFocusChange = False

            cProject.QuickSave()
            ProcessQueueIfIdle()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub DeleteDuplicateScenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteDuplicateScenesToolStripMenuItem.Click
        Try
            ' Answering No stops the operation before any backup is made or anything is changed.
            If cLang.TransMsgBox("This will delete duplicate scenes (where the content is identical), leaving the one with the longer description. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim aScene, bScene As clsScene

            ' A backup is taken before any scene is touched.
            Call Me.DoCompleteBackup(False)

            For Each aScene In cProject.Scenes
                ' Scenes with empty content, scenes already marked, and scenes in the trash are
                ' never used as the left side of a comparison.
                If (aScene.Markup <> "Delete" And aScene.Markup <> "") And Not cProject.ChapterThatOwns(aScene.ID).IsTrash Then
                    For Each bScene In cProject.Scenes
                        If aScene.ID <> bScene.ID And Not cProject.ChapterThatOwns(bScene.ID).IsTrash Then
                            ' Content is compared after trimming. The scene with the shorter
                            ' description is marked, and on a tie aScene is marked. Example:
                            ' scenes 1 and 2 have the same text and descriptions of 10 and 4
                            ' characters, so scene 2 is marked; later, scene 2 is skipped as
                            ' aScene because it is already marked.
                            If (Trim(aScene.Markup) = Trim(bScene.Markup)) Then
                                If Len(bScene.DescText) < Len(aScene.DescText) Then
                                    ' The text "Delete" replaces the content as a marker; the
                                    ' actual deletion happens in the second pass.
                                    bScene.Markup = "Delete"
                                Else
                                    aScene.Markup = "Delete"
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            Dim ScInd As Integer
            Dim cChapter As clsChapter
            For Each cChapter In cProject.Chapters
                ' Counted down, so deleting a scene does not move the next one under the index just done.
                For ScInd = cChapter.SceneCount To 1 Step -1
                    Dim ScID As Integer = cProject.SceneByChIDAndIndex(cChapter.ID, ScInd).ID
                    aScene = cProject.SceneByID(ScID)
                    ' Marked scenes in trash chapters are left in place.
                    If aScene.Markup = "Delete" And Not cChapter.IsTrash Then
                        Call cProject.DeleteSceneByID(ScID)
                    End If
                Next
            Next

            ' The project is saved once, after all deletions.
            Call SaveProject(True)

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ListChar_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles SJLProjectChars.MouseDoubleclick, SJLCharAll.MouseDoubleclick, SJLCharUsed.MouseDoubleclick
        Try
            ' The sender is the list that was double-clicked, so one handler serves all three
            ' character lists.
            EditSelected(eventSender, eRecord.clsCharacter)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub UpdateSceneListEntry(ScID As Integer)
        ' Calls are forwarded unchanged to UpdateSceneListEntryNew2.
        UpdateSceneListEntryNew2(ScID)
    End Sub

    Private Sub UpdateSceneListEntryNew2(ScID As Integer)
        Try

            ' Only scenes present in the list are updated; an ID with no row is ignored.
            If SJLScenes.Items.ContainsKey(ScID.ToString) Then
                Dim listrow = SJLScenes.Items(ScID.ToString)
                SJLScenes.BeginUpdate()
                If Not UpdateListItemFromSceneNew(listrow, ScID, True) Then
                    ' A failed row update is only logged as debug; the list stays as it was.
                    cLog.AddDebug("Could not update scene " & ScID & " in list")

                End If
                ' When the updated row is the focused one, the scene details are flagged for
                ' refresh.
                If SJLScenes.FocusedRow.Equals(listrow) Then CurrentSceneNeedsRefresh = True
                SJLScenes.EndUpdate()
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub mnuViewLog_Click(sender As Object, e As EventArgs) Handles mnuViewLog.Click
        Try
            ' The inner handler deals with a log file that cannot be written or opened: it shows
            ' the error and then puts the whole log, joined with CRLF, in a message box. The outer
            ' handler logs any failure of that fallback.
            Try

                cLog.WriteActionsToLog()
                cFile.RunFile(cLog.CurrentLogFilename)
            Catch ex As Exception
                LogAndShow(ex, MethodBase.GetCurrentMethod)
                MsgBox(cLog.EntireLog(vbCrLf))
            End Try
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
