' Fills and decorates the main window's scene tabs and handles a set of menu and context-menu
' actions for the chapter, scene and item lists, theme changes and the deferred refresh queue.
' Most actions change the shared project object (cProject) and then set modMainDisplay flags such
' as ChapterListNeedsRefreshing instead of redrawing at once. BatchUpdate acts on those flags
' later, either when TimerHandleQ ticks or when ProcessQueueIfIdle runs it straight away. So code
' here needs to set its flags before it calls ProcessQueueIfIdle. The scene tabs all follow the
' scene's Locked state, which makes the fields read-only and shows lock icons.
Imports System.ComponentModel
Imports yWriter7.MainFormSubs
Imports yWriter7.YWSubs
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbeto.SJSpell.modSpellCheckRTF
Imports LibLorbetoControls.CustomControls
Imports LibYW7

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the given scene's notes into the Notes tab and also empties the description box. The
    ''' caret goes to the start and the view scrolls there, so a long note opens at its first line
    ''' rather than where an earlier scene left it.
    ''' </summary>
    Private Sub FillSceneNotes(ByVal Scene As clsScene)
        Try
            Me.txtDesc.Text = ""

            Me.txtSceneNotes.Text = Scene.Notes
            Me.txtSceneNotes.Select(0, 0)
            Me.txtSceneNotes.ScrollToCaret()
            ' A locked scene's notes can be viewed but not changed here.
            Me.txtSceneNotes.ReadOnly = Scene.Locked

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

    ''' <summary>
    ''' Loads goal, conflict and outcome into their boxes, relabels them for reaction scenes, and
    ''' follows the lock state for editing and for the save button.
    ''' </summary>
    Private Sub FillSceneGoals(ByVal Scene As clsScene)
        Try

            Me.txtGoal.Text = Scene.Goal
            ' Each box's Tag keeps a copy of the value as it was loaded, next to the editable
            ' text.
            Me.txtGoal.Tag = Scene.Goal

            Me.txtOutcome.Text = Scene.Outcome
            Me.txtOutcome.Tag = Scene.Outcome

            Me.txtConflict.Text = Scene.Conflict
            Me.txtConflict.Tag = Scene.Conflict

            ' The same three fields are used for both kinds of scene. Only their translated
            ' captions change, to Reaction/Dilemma/Decision for reaction scenes.
            If Scene.ReactionScene Then
                Me.lblGoal.Text = cLang.GetTranslation("Reaction")
                Me.lblConflict.Text = cLang.GetTranslation("Dilemma")
                Me.lblOutcome.Text = cLang.GetTranslation("Decision")

            Else
                Me.lblGoal.Text = cLang.GetTranslation("Goal")
                Me.lblConflict.Text = cLang.GetTranslation("Conflict")
                Me.lblOutcome.Text = cLang.GetTranslation("Outcome")

            End If

            ' A locked scene also disables cmdSaveGoals, so the read-only values can't be written
            ' back from this tab.
            If Scene.Locked Then
                Me.txtGoal.ReadOnly = True
                Me.txtConflict.ReadOnly = True
                Me.txtOutcome.ReadOnly = True
                Me.cmdSaveGoals.Enabled = False
            Else
                Me.txtGoal.ReadOnly = False
                Me.txtConflict.ReadOnly = False
                Me.txtOutcome.ReadOnly = False
                Me.cmdSaveGoals.Enabled = True
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub

    ''' <summary>
    ''' Sets each scene tab's icon and tooltip so the tab strip shows which tabs hold content
    ''' without opening them. An icon key of "" removes the image.
    ''' </summary>
    Private Sub SetSceneTabIcons(ByVal Scene As clsScene)
        Try
            ' While the scene is locked, the three text tabs show the lock icon whatever they
            ' contain, so the content icons below apply only to unlocked scenes.
            If Scene.Locked Then
                Me.tabSceneDescription.ImageKey = "New_Ico_Lock_Sml.png"
                Me.tabSceneNotes.ImageKey = "New_Ico_Lock_Sml.png"
                Me.tabSceneGoals.ImageKey = "New_Ico_Lock_Sml.png"
                Me.tabSceneDescription.ToolTipText = "Scene is being edited"
                Me.tabSceneNotes.ToolTipText = "Scene is being edited"
                Me.tabSceneGoals.ToolTipText = "Scene is being edited"
            Else
                Me.tabSceneDescription.ToolTipText = "You can edit this field here"
                Me.tabSceneNotes.ToolTipText = "You can edit this field here"
                Me.tabSceneGoals.ToolTipText = "You can edit these fields here"
                If Scene.DescText.Length = 0 Then
                    Me.tabSceneDescription.ImageKey = ""
                Else
                    Me.tabSceneDescription.ImageKey = "New_Ico_Notepad_Sml.png"
                End If
                If Scene.Notes.Length = 0 Then
                    Me.tabSceneNotes.ImageKey = ""
                ElseIf Scene.Type = ChapterOrSceneType.Todo Then
                    Me.tabSceneNotes.ImageKey = "New_Ico_Todo_Sml.png"
                Else
                    Me.tabSceneNotes.ImageKey = "New_Ico_Note_Sml.png"
                End If
                ' The lengths are summed, so the tab loses its icon only when all three fields are
                ' empty. For example, 0 + 0 + 5 = 5 still shows the goal icon.
                If Scene.Goal.Length + Scene.Conflict.Length + Scene.Outcome.Length = 0 Then
                    Me.tabSceneGoals.ImageKey = ""
                Else
                    Me.tabSceneGoals.ImageKey = "New_Ico_Goal_Blank_Sml.png"
                End If

            End If

            ' The item, location and character tabs are set whether or not the scene is locked,
            ' and each depends only on whether its count is above zero.
            If Scene.ItemCount > 0 Then
                Me.tabSceneItems.ImageKey = "New_Ico_Item_Sml.png"
            Else
                Me.tabSceneItems.ImageKey = ""
            End If

            If Scene.LocationCount > 0 Then
                Me.tabSceneLocations.ImageKey = "New_Ico_Location_Sml.png"
            Else
                Me.tabSceneLocations.ImageKey = ""
            End If

            If Scene.CharCount > 0 Then
                Me.tabSceneCharacters.ImageKey = "New_Ico_Char_Secondary_Sml.png"
            Else
                Me.tabSceneCharacters.ImageKey = ""
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every scene tab icon, for when no scene is displayed.
    ''' </summary>
    Private Sub ClearSceneTabIcons()
        Try
            Me.tabSceneDescription.ImageKey = ""
            Me.tabSceneNotes.ImageKey = ""
            Me.tabSceneGoals.ImageKey = ""
            Me.tabSceneItems.ImageKey = ""
            Me.tabSceneLocations.ImageKey = ""
            Me.tabSceneCharacters.ImageKey = ""
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the first scene, in chapter and scene order, whose double quotes don't pair up. It
    ''' always scans from the first chapter, skipping trash chapters.
    ''' </summary>
    Private Sub NextSceneWithOddNumberOfDoubleQuotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextSceneWithOddNumberOfDoubleQuotesToolStripMenuItem.Click
        ' The scan reads scene text from the project, so it refuses to run while any scene is open
        ' in an editor.
        If AnyScenesLocked(cProject) Then
            MsgBox("Close all editor windows first")
            Exit Sub
        End If
        'Windows Word and other word processors use ” to enclose dialog (UK uses ‘)
        'No UK use commas or even Word accidently switching to “ when apostrophe is next to opening quotes in dialogue.
        'There's no way to tell later if a closing quote should have been an apostrophe.

        Try
            Dim sc As clsScene

            For Each Chapter As clsChapter In cProject.Chapters
                If Chapter.IsTrash Then Continue For
                ' Scenes are fetched by 1-based position within the chapter, from 1 to SceneCount.
                For i1 = 1 To Chapter.SceneCount
                    sc = cProject.SceneByChIDAndIndex(Chapter.ID, i1)
                    If sc.OddNumberOfQuotes Then
                        ' CurrentScID is set before the display call, and the sub exits at the
                        ' first match, so only one scene is shown per click.
                        CurrentScID = sc.ID
                        DisplaySpecificSceneAndChapter(sc.ID)
                        Exit Sub
                    End If
                Next
            Next
            ' Reached only when no scene in a non-trash chapter has an odd count. Any exception
            ' ends the search with no message.
            MsgBox("All scenes have the same number of double quotes")
        Catch ex As Exception
        End Try
    End Sub


    Private Sub mnuSearch_Click(sender As Object, e As EventArgs) Handles mnuSearch.Click
    End Sub

    Private Sub IxvoVikHowToWriteANovelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrinomexLordeliaHowToWriteANovelToolStripMenuItem.Click
        cWWW.VisitLorbetoComAu("HowToWriteANovel.html?yWriter")
    End Sub

    ''' <summary>
    ''' Recolours the whole preview text with the theme's editor colours. SelectionColor affects
    ''' only selected text, so everything is selected first and the caret is returned to the start
    ''' afterwards.
    ''' </summary>
    Private Sub ApplyColoursToPreviewWindow()
        Try
            txtBody.Select(0, txtBody.TextLength)
            txtBody.SelectionColor = cTheme.Colour(ColourNames.EditorFG)
            txtBody.BackColor = cTheme.Colour(ColourNames.EditorBG)
            txtBody.Select(0, 0) 'Back to start
        Catch
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Optionally marks misspellings and known characters, locations and items in the preview, then
    ''' applies the indents and the project's text direction. Any failure leaves the preview as it
    ''' is.
    ''' </summary>
    Private Sub ApplyFormattingToPreviewWindow()
        Try
            ' Marking runs only when CheckSpellOnSave is on. Words found by the spell check are
            ' coloured with the theme's Spelling colour before the character, location and item
            ' names are marked.
            If CheckSpellOnSave Then
                Dim Results As clsCollection(Of clsTextMatch)
                Results = SpellCheckPlainText(txtBody.Text)
                modApplyColoursToRTB.ApplyColourToRTB(txtBody, Results, cTheme.Colour(ColourNames.Spelling))
                MarkObjects(txtBody, cProject, eRecord.Character)
                MarkObjects(txtBody, cProject, eRecord.Location)
                MarkObjects(txtBody, cProject, eRecord.Item)
            End If

            txtBody.SelectAll()
            Try
                ' In a RichTextBox, a negative hanging indent puts wrapped lines to the left of
                ' the first line. For example, with CurrentIndent = 20 the first line of each
                ' paragraph starts at 26 and the lines after it at 6.
                txtBody.SelectionIndent = CurrentIndent + 6
                ' Indent errors are caught here on their own, so the right-to-left setting below
                ' is still applied.
                txtBody.SelectionHangingIndent = -CurrentIndent
            Catch ex As Exception
                'do nothing
            End Try
            txtBody.Select(0, 0) 'Back to start

            ' Text direction follows the project's RightToLeft field and is set both ways, so it
            ' also resets after a right-to-left project is replaced.
            If cProject.cFields.Bool("RightToLeft") Then
                txtBody.RightToLeft = RightToLeft.Yes
            Else
                txtBody.RightToLeft = RightToLeft.No
            End If
        Catch
            'do nothing
        End Try
    End Sub

    Private Sub AndroidIOSKindleVersionOutNowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AndroidIOSKindleVersionOutNowToolStripMenuItem.Click
        cWWW.WebSiteVisit("http://www.writer-tools.example/yWriter.html")
    End Sub

    ''' <summary>
    ''' Picks the splash image for versions 5 to 8. Any other version number gets the version 7
    ''' image.
    ''' </summary>
    Private Function SplashImage() As Image
        Select Case yWriterVersion()
            Case 5
                Return My.Resources.yWriter5Splash
            Case 6
                Return My.Resources.yWriter6Splash
            Case 7
                Return My.Resources.YWriter7Splash
            Case 8
                Return My.Resources.yWriter8Splash
            Case Else
                Return My.Resources.YWriter7Splash
        End Select
    End Function

    Private Sub ListScenes_RightToLeftChanged(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Ctrl+X cuts the selected chapters and Ctrl+V pastes cut items after the top selected
    ''' chapter. Escape cancels a pending cut with or without Ctrl.
    ''' </summary>
    Private Sub ListChapters_KeyDown(sender As Object, e As KeyEventArgs)
        If modMy.MyComputer.Keyboard.CtrlKeyDown Then 'Control is being held down
            If e.KeyCode = Keys.X Then 'active for scene or chapter list
                MainFormSubs.modMainCutPaste.CutChapterIDs(Me, MainFormSubs.modMainCutPaste.GetSelectedChapterIDs(Me))
                MainFormSubs.modMainDisplay.ChapterListNeedsRefreshing = True
                e.Handled = True

            ElseIf e.KeyCode = Keys.V Then 'active for scene or chapter list
                ' -1 is passed on when no chapter is selected, as the insert-after position.
                Dim InsertAfterChID As Integer = -1
                If MainFormSubs.modMainCutPaste.GetSelectedChapterIDs(Me).Count > 0 Then 'Get the top selected ID for InsertAfter
                    InsertAfterChID = MainFormSubs.modMainCutPaste.GetSelectedChapterIDs(Me).Item(1)
                End If
                MainFormSubs.modMainCutPaste.PasteIDsToChapterList(Me, cProject, InsertAfterChID)
                e.Handled = True
            End If
        End If

        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            MainFormSubs.modMainCutPaste.ClearCut(Me)
            MainFormSubs.modMainDisplay.ChapterListNeedsRefreshing = True
        End If

    End Sub

    ''' <summary>
    ''' Does the same cut as Ctrl+X in the chapter list, but doesn't set the chapter list refresh
    ''' flag.
    ''' </summary>
    Private Sub ctxCutChapters_Click(sender As Object, e As EventArgs) Handles ctxCutChapters.Click
        MainFormSubs.modMainCutPaste.CutChapterIDs(Me, MainFormSubs.modMainCutPaste.GetSelectedChapterIDs(Me))
    End Sub

    Private Sub ctxPasteChapters_Click(sender As Object, e As EventArgs) Handles ctxPasteChapters.Click
        Try
            Dim InsertAfterChID As Integer = -1
            If MainFormSubs.modMainCutPaste.GetSelectedChapterIDs(Me).Count > 0 Then 'Get the top selected ID for InsertAfter
                InsertAfterChID = MainFormSubs.modMainCutPaste.GetSelectedChapterIDs(Me).Item(1)
            End If
            MainFormSubs.modMainCutPaste.PasteIDsToChapterList(Me, cProject, InsertAfterChID)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ctxCutScenes_Click(sender As Object, e As EventArgs) Handles ctxCutScenes.Click
        MainFormSubs.modMainCutPaste.CutSceneIDs(Me, MainFormSubs.modMainCutPaste.GetSelectedSceneIDs(Me))
    End Sub

    ''' <summary>
    ''' Pasted scenes go into the chapter that owns CurrentScID, not into a chapter picked in the
    ''' chapter list.
    ''' </summary>
    Private Sub ctxPasteScenes_Click(sender As Object, e As EventArgs) Handles ctxPasteScenes.Click
        MainFormSubs.modMainCutPaste.PasteIDsToSceneList(Me, cProject, cProject.ChapterThatOwns(CurrentScID).ID)
    End Sub

    Private Sub ListScenes_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                EditSelectedScene()
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

    Private Sub ToggleSceneNoteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxSetSceneTypeNotes.Click
        SetSelectedSceneType(ChapterOrSceneType.Note)
    End Sub

    Private Sub ToggleSceneTodoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxSetSceneTypeTodo.Click
        SetSelectedSceneType(ChapterOrSceneType.Todo)
    End Sub

    ''' <summary>
    ''' Changes the type of each selected scene one by one. Unlike SetSelectedChapterType, it sets
    ''' no refresh flags and doesn't run the queue.
    ''' </summary>
    Public Sub SetSelectedSceneType(ByVal DesiredType As ChapterOrSceneType)
        For Each ScID As Integer In GetSelectedSceneIDs(Me)
            cProject.SetSceneType(ScID, DesiredType)
        Next
    End Sub
    Private Sub ctxToggleUsed_Click(sender As Object, e As EventArgs) Handles ctxSetSceneTypeUnused.Click
        SetSelectedSceneType(ChapterOrSceneType.Unused)
    End Sub

    Private Sub ctxSetSceneTypeNormal_Click(sender As Object, e As EventArgs) Handles ctxSetSceneTypeNormal.Click
        SetSelectedSceneType(ChapterOrSceneType.Normal)
    End Sub

    Public Sub mnuMarkChaptersUnused_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ctxSetChapterTypeUnused.Click
        SetSelectedChapterType(ChapterOrSceneType.Unused)
    End Sub

    Private Sub ToggleChapterOtherToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxSetChapterTypeNotes.Click
        SetSelectedChapterType(ChapterOrSceneType.Note)
    End Sub

    Private Sub ToggleChapterTodoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxSetChapterTypeTodo.Click
        SetSelectedChapterType(ChapterOrSceneType.Todo)
    End Sub

    ''' <summary>
    ''' Sets the type of each selected chapter together with its scenes. It then flags the
    ''' progressive count, the chapter list and the scene list for BatchUpdate, and runs the queue
    ''' at once if ProcessQueueIfIdle allows it.
    ''' </summary>
    Private Sub SetSelectedChapterType(ByVal DesiredType As ChapterOrSceneType)
        Try
            For Each ChID As Integer In GetSelectedChapterIDs(Me)
                cProject.SetChapterTypeWithScenes(ChID, DesiredType)
            Next
            modMainDisplay.ProgressiveNeedsRecount = True
            modMainDisplay.ChapterListNeedsRefreshing = True
            modMainDisplay.SceneListNeedsRefreshing = True
            ProcessQueueIfIdle()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ctxSetChapterTypeNormal_Click(sender As Object, e As EventArgs) Handles ctxSetChapterTypeNormal.Click
        SetSelectedChapterType(ChapterOrSceneType.Normal)
    End Sub

    Private Sub Splitter6_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles Splitter6.SplitterMoved
    End Sub

    ''' <summary>
    ''' Copies the selected entries of the project items list to the clipboard as text produced by
    ''' modPackage.Copy. Keys are converted to integer IDs first.
    ''' </summary>
    Private Sub ctxCopyProjectItems_Click(sender As Object, e As EventArgs) Handles ctxCopyProjectItems.Click
        Dim lst As SJList = WhichSJListClicked(sender)
        Dim SelectedIDs As New clsCollection(Of Integer)
        Dim selectedItems = lst.SelectedKeys
        If selectedItems Is Nothing Then Exit Sub

        For Each itm In selectedItems
            SelectedIDs.Add(CInt(itm))
        Next

        If SelectedIDs.Count > 0 Then
            ' Of the lists this menu can be opened on, only SJLProjectItems copies anything.
            If lst.Equals(SJLProjectItems) Then
                Clipboard.SetText(modPackage.Copy(cProject, eRecord.Item, SelectedIDs))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pastes clipboard text into the project as items, only when the menu was opened on the
    ''' project items list.
    ''' </summary>
    Private Sub ctxPasteProjectItems_Click(sender As Object, e As EventArgs) Handles ctxPasteProjectItems.Click
        Dim lst As SJList = WhichSJListClicked(sender)

        If Clipboard.ContainsText Then
            Dim clipString As String = Clipboard.GetText
            GetPasteType(cProject, clipString)
            If lst.Equals(SJLProjectItems) Then
                Paste(cProject, eRecord.Item, clipString)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick scene tags, then prints a tag-filtered scene list that covers every
    ''' chapter to an HTML file in the temp folder. Closing the picker with no tags chosen does
    ''' nothing.
    ''' </summary>
    Private Sub PrintSceneListWithTagsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintSceneListWithTagsToolStripMenuItem.Click
        Try
            Dim Report As New clsPrintSceneList(cProject)
            Dim Opts As New clsPickOpts With {.PrintSceneListWithTags = True}
            Dim colUsed As clsCollection(Of String) = SceneTags(cProject, False)
            Dim fPick As New frmPickTags(colUsed)

            fPick.ShowDialog()

            If fPick.colPickedTags.Count > 0 Then
                Opts.colTags = fPick.colPickedTags 'Tags to use for report

                For Each ch As clsChapter In cProject.Chapters
                    Opts.colPickedChIDs.Add(ch.ID)
                Next

                ' GetTempFileName creates an empty .tmp file. The report is written to a separate
                ' path made by appending ".html" to that name.
                Dim tmp As String = IO.Path.GetTempFileName & ".html"
                Opts.ReportFile = tmp

                ' The progress handler is attached only for this report and removed after Print,
                ' so running the report again doesn't add a second handler.
                AddHandler Report.PrintProgress, AddressOf PrintProgress

                Report.Print(Opts)

                RemoveHandler Report.PrintProgress, AddressOf PrintProgress
            End If

        Catch ex As Exception
            LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Delete removes the selected characters from the scene shown on the tabs (TabDisplayedScID),
    ''' not from CurrentScID.
    ''' </summary>
    Private Sub ListCharUsed_KeyUp(sender As Object, e As KeyEventArgs) Handles SJLCharUsed.KeyUp
        If e.KeyCode = Keys.Delete Then
            YWSubs.modSubs.RemoveSelectionsFromScene(cProject, Me.TabDisplayedScID, eRecord.Character, SJLCharUsed)
        End If
    End Sub

    Private Sub ListLocUsed_KeyUp(sender As Object, e As KeyEventArgs) Handles SJLLocUsed.KeyUp
        If e.KeyCode = Keys.Delete Then
            YWSubs.modSubs.RemoveSelectionsFromScene(cProject, Me.TabDisplayedScID, eRecord.Location, SJLLocUsed)
        End If
    End Sub

    ''' <summary>
    ''' Marks the focused chapter as where the novel starts. An ID of zero or less means no chapter
    ''' has focus, and nothing changes.
    ''' </summary>
    Private Sub ctxChapMarkStart_Click(sender As Object, e As EventArgs) Handles ctxChapMarkStart.Click
        Try
            Dim ChID As Integer = FocusedChapterID()
            If ChID <= 0 Then Exit Sub
            cProject.StartNovelChID = ChID
            modMainDisplay.ProgressiveNeedsRefreshing = True
            ProcessQueueIfIdle()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub tsbEnableRefresh_ButtonClick(sender As Object, e As EventArgs) Handles tsbEnableRefresh.ButtonClick
        ProcessQueue()
    End Sub

    Private Sub TimerHandleQ_Tick(sender As Object, e As EventArgs) Handles TimerHandleQ.Tick
        ProcessQueue()
    End Sub

    ''' <summary>
    ''' Runs BatchUpdate with the timer stopped, so a tick can't start a second batch while one is
    ''' running. The timer is restarted even when BatchUpdate fails, because the exception is
    ''' discarded.
    ''' </summary>
    Private Sub ProcessQueue()
        TimerHandleQ.Stop()

        Try
            BatchUpdate()

        Catch
        End Try
        TimerHandleQ.Start()
    End Sub

    ''' <summary>
    ''' Works like ProcessQueue, but only while tsbEnableRefresh is disabled. Otherwise the flags
    ''' wait for the next timer tick or a click on that button.
    ''' </summary>
    Private Sub ProcessQueueIfIdle()
        If tsbEnableRefresh.Enabled = False Then
            TimerHandleQ.Stop()

            Try
                BatchUpdate()

            Catch
            End Try
            TimerHandleQ.Start()
        End If
    End Sub

    Private Sub ThemeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ThemeToolStripMenuItem.Click
        ChooseTheme()
    End Sub

    ''' <summary>
    ''' Opens the colour dialog, and on OK saves the theme to THEMEFILE and applies it to every
    ''' window. Every path returns False.
    ''' </summary>
    Public Function ChooseTheme() As Boolean
        Try
            ' Assigning the new dialog to fTheme connects its ApplyTheme event to the ApplyTheme
            ' handler below, so this must happen before ShowDialog.
            fTheme = New frmYWColours(cTheme)

            If fTheme.ShowDialog = Windows.Forms.DialogResult.OK Then
                cTheme.SaveTheme(THEMEFILE)
                ApplyTheme()

            End If

        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Runs after OK in ChooseTheme, and also whenever the dialog in fTheme raises ApplyTheme, even
    ''' while it is still open.
    ''' </summary>
    Private Sub ApplyTheme() Handles fTheme.ApplyTheme
        Try
            ' Each open form gets the theme first. Editors then get AfterThemeChange, then the
            ' grids are redrawn, and the list and tab content is left to BatchUpdate through the
            ' flags.
            For Each f As Form In Application.OpenForms
                cTheme.SetTheme(f)
            Next

            For Each Edit As frmEditor In colEditors
                Edit.AfterThemeChange()
            Next

            'Grids
            RedrawGrids()

            'List boxes
            modMainDisplay.ChapterListNeedsRefreshing = True
            modMainDisplay.SceneListNeedsRefreshing = True
            modMainDisplay.SceneTabsNeedRefresh = True


            ProcessQueueIfIdle()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Redraws the grid of each list whose appearance depends on the theme. A list added to the
    ''' form must be added here to pick up theme changes.
    ''' </summary>
    Private Sub RedrawGrids()
        SJLScenes.DrawGrid()
        SJLChapters.DrawGrid()

        SJLCharAll.DrawGrid()

        SJLItemsAll.DrawGrid()
        SJLLocAll.DrawGrid()

        SJLProjectNotes.DrawGrid()

        SJLProjectChars.DrawGrid()
        SJLProjectItems.DrawGrid()
        SJLProjectLoc.DrawGrid()
    End Sub
    Private Sub SceneEditor_PickTheme()
        ChooseTheme()
    End Sub

    Private Sub TriggerErrorToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Turns extra logging on or off for this session and writes the setting to the settings file
    ''' at once, so it lasts across restarts.
    ''' </summary>
    Private Sub EnableExtraLoggingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableExtraLoggingToolStripMenuItem.Click
        Try
            EXTRALOGGING = Me.EnableExtraLoggingToolStripMenuItem.Checked
            cSettings.sSet("ExtraLogging", Me.EnableExtraLoggingToolStripMenuItem.Checked)
            cSettings.SaveSettings(SETTINGS_FILE)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Enter arrives as a carriage return in KeyPress. It opens the location editor for the
    ''' selected entry of whichever of the three location lists raised the event.
    ''' </summary>
    Private Sub ListLoc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SJLLocUsed.KeyPress, SJLLocAll.KeyPress, SJLProjectLoc.KeyPress
        Dim CLoc As SJList = sender
        If e.KeyChar = Microsoft.VisualBasic.vbCr Then
            EditSelectedLocation(CLoc)
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the character editor for the selection in the character list that raised the
    ''' event.
    ''' </summary>
    Private Sub ListChar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SJLProjectChars.KeyPress, SJLCharAll.KeyPress, SJLCharUsed.KeyPress
        Dim clist As SJList = sender
        If e.KeyChar = Microsoft.VisualBasic.vbCr Then
            EditSelectedCharacter(clist)
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the item editor for the selection in the item list that raised the event.
    ''' </summary>
    Private Sub SJLItems_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SJLProjectItems.KeyPress, SJLItemsUsed.KeyPress, SJLItemsAll.KeyPress
        Dim ct As SJList = sender
        If e.KeyChar = Microsoft.VisualBasic.vbCr Then
            EditSelectedItem(ct)
        End If
    End Sub

    ''' <summary>
    ''' Asks how to treat scenes with an existing description and, after a final confirmation,
    ''' copies each selected scene's first line into its description.
    ''' </summary>
    Private Sub mnuToSelectedScenesDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToSelectedScenesDesc.Click
        Dim SkipNoDesc As Boolean = True
        Dim Replace As Boolean = True

        ' The first question sets both flags: Yes gives SkipNoDesc = True and Replace = True, No
        ' followed by Yes gives False and False, and No followed by No gives True and False.
        If cLang.TransMsgBox("Skip scenes which already have a description?", MsgBoxStyle.YesNo) = vbNo Then
            Replace = False
            If cLang.TransMsgBox("Replace any existing description?", MsgBoxStyle.YesNo) = vbYes Then
                SkipNoDesc = False
            End If
        End If

        ' Choosing No at this warning cancels the whole action, whatever the answers before it.
        If cLang.TransMsgBox("Warning! This will update the DESCRIPTION for all selected scenes, using the first line from each. Are you sure?", MsgBoxStyle.YesNo) = vbYes Then
            CopyFirstLineTo(eCopyWhat.Scene, eCopyWhere.Desc, SkipNoDesc, Replace)
        End If
    End Sub

End Class
