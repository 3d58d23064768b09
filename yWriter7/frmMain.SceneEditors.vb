' Covers these parts of the main form: reopening the last project at startup, filling the
' description boxes on the project character, location and item tabs, adding project entries and
' saving, enabling context menu entries, printing reports, removing scenes that have no valid
' chapter, and managing the scene editor windows. Open editors live in colEditors, keyed by the
' scene ID as a string. Finished editors are hidden and moved to colSpareEditors, so EditScene can
' reuse them instead of building new forms. A scene is locked when an editor takes it and unlocked
' in FinishedEdit. Editor events come through SceneEditor_DidSomething, and the scene detail text
' boxes write back to the scene shown in the tab when they lose focus.
Imports System.ComponentModel
Imports System.IO.Path
Imports System.Drawing.Printing
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin.Print
Imports LibLorbeto.SJFile
Imports System.Threading
Imports LibLorbetoWin.Globals
Imports LibLorbeto.Collection
Imports LibLorbetoWin
Imports LibLorbeto
Imports LibYW7
Imports LibLorbetoWin.clsWinParam
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbetoWin.App.App
Imports LibLorbetoWin.modMy
Imports yWriter7.MainFormSubs.modMainDisplay
Imports yWriter7.MainFormSubs.modOutline
Imports yWriter7.MainFormSubs.modRecentProjects
Imports yWriter7.MainFormSubs.modStoryboard
Imports Podcast.PodcastBase
Imports LibLorbetoControls
Imports System.ComponentModel.Design

Partial Friend Class frmMain

#Region "Startup management"
    ''' <summary>
    ''' Returns True only after LoadProject has returned without throwing. An empty path, a missing
    ''' file or any exception leaves the result False.
    ''' </summary>
    Private Function LoadLastProject(LastProjectFile As String) As Boolean
        LoadLastProject = False 'flag to see use third option, until successful load

        Try

            If LastProjectFile <> "" Then
                cLog.AddWarning("Trying to load previous project: " & LastProjectFile, System.Reflection.MethodBase.GetCurrentMethod)


                If cFile.FileExists(LastProjectFile) Then
                    cLog.AddWarning("Loading last project: " & LastProjectFile, System.Reflection.MethodBase.GetCurrentMethod)


                    ' The splash text shows only the file name, not the full path.
                    Splash.UpdateSplash(cLang.GetTranslation("Loading", " '" & cFile.FileOnly(LastProjectFile) & "'"))

                    LoadProject(LastProjectFile, True)
                    LoadLastProject = True

                Else

                    cLog.AddWarning("Could not load previous project - file does not exist", System.Reflection.MethodBase.GetCurrentMethod)

                End If
            End If

        Catch E As Exception

            ' The exception is logged and not rethrown. Because the True assignment comes after
            ' LoadProject, a failed load still returns False.
            cLog.AddAction(E, System.Reflection.MethodBase.GetCurrentMethod)

        End Try


    End Function
#End Region

#Region "Help and auto-update menu"

    Private Sub RecommendedBooksOnWritingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecommendedBooksOnWritingToolStripMenuItem.Click
        Call cWWW.VisitLorbetoComAu("OtherBooks.html?" & Title)
    End Sub

#End Region

#Region "ProjectChars tab"



    Private Sub TabProjectChar_Click(sender As Object, e As EventArgs) Handles TabProjectChar.Click


    End Sub

#End Region

#Region "ProjectNotes tab"

    Private Sub ListProjectNotes_SelectedIndexChanged(Sender As Object, e As EventArgs) Handles SJLProjectNotes.SelectedIndexChanged
        If IgnoreFocusChange Then Exit Sub

        ' While Shift is held, selection changes are ignored, so extending a multi-row selection
        ' does not react to each row.
        If MyComputer.Keyboard.ShiftKeyDown Then Exit Sub

        Dim FocusedItem As CustomControls.clsRow = SJLProjectNotes.FocusedItem
        If FocusedItem Is Nothing Then Exit Sub

    End Sub


    Private Sub ListProjectCharacters_SelectedIndexChanged(Sender As Object, e As EventArgs) Handles SJLProjectChars.SelectedIndexChanged
        If IgnoreFocusChange Then Exit Sub
        If MyComputer.Keyboard.ShiftKeyDown Then Exit Sub

        Dim FocusedItem As CustomControls.clsRow = SJLProjectChars.FocusedItem

        If FocusedItem Is Nothing Then Exit Sub
        ' The row's Name holds the character ID and is converted to Integer implicitly for the
        ' lookup.
        Call FillCharDescText(FocusedItem.Name)


    End Sub

    Private Sub TabControlMain_SelectedIndexChanged(Sender As Object, e As EventArgs) Handles TabControlMain.SelectedIndexChanged
        FillLocCharItemListIfSelected()

    End Sub

    ''' <summary>
    ''' Stores the ID in the text box Tag alongside the text, so the box records which character it
    ''' shows. A failed lookup is only logged and leaves the box unchanged.
    ''' </summary>
    Private Sub FillCharDescText(CharID As Integer)
        Try
            Me.txtCharDesc.Text = cProject.CharByID(CharID).DescText
            Me.txtCharDesc.Tag = CharID
        Catch E As Exception

            cLog.AddAction(E, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub
    Private Sub FillLocDescText(LocID As Integer)
        Try
            Me.txtLocDesc.Text = cProject.LocationByID(LocID).DescText
            Me.txtLocDesc.Tag = LocID
        Catch E As Exception

            cLog.AddAction(E, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub
    Private Sub FillItemDescText(ItemID As Integer)
        Try
            Me.txtItemDesc.Text = cProject.ItemByID(ItemID).DescText
            Me.txtItemDesc.Tag = ItemID
        Catch E As Exception

            cLog.AddAction(E, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub
    ''' <summary>
    ''' Each check compares the selected tab index with a tab page's TabIndex, and only the matching
    ''' list is rebuilt. This way a list is filled when its tab is shown, not on every tab change.
    ''' </summary>
    Private Sub FillLocCharItemListIfSelected()
        If Me.TabControlMain.SelectedIndex = Me.TabProjectChar.TabIndex Then
            Call FillProjectCharSJList()
        End If

        If Me.TabControlMain.SelectedIndex = Me.TabProjectLoc.TabIndex Then
            Call FillProjectLocSJList()
        End If
        If Me.TabControlMain.SelectedIndex = Me.TabProjectItem.TabIndex Then
            Call FillProjectItemSJList()
        End If
        If Me.TabControlMain.SelectedIndex = Me.tabProjectNotes.TabIndex Then
            Call FillProjectNotesSJList()
        End If

    End Sub

    Private Sub SJLProjectItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SJLProjectItems.SelectedIndexChanged
        If IgnoreFocusChange Then Exit Sub
        If MyComputer.Keyboard.ShiftKeyDown Then Exit Sub

        Dim FocusedItem As CustomControls.clsRow = SJLProjectItems.FocusedItem

        If FocusedItem Is Nothing Then Exit Sub
        ' Same pattern as the character list: the row Name is the item ID.
        Call FillItemDescText(FocusedItem.Name)


    End Sub


    Private Sub ListProjectLocations_SelectedIndexChanged(Sender As Object, e As EventArgs) Handles SJLProjectLoc.SelectedIndexChanged
        If IgnoreFocusChange Then Exit Sub
        If MyComputer.Keyboard.ShiftKeyDown Then Exit Sub

        Dim FocusedItem As CustomControls.clsRow = SJLProjectLoc.FocusedItem

        If FocusedItem Is Nothing Then Exit Sub
        Call FillLocDescText(FocusedItem.Name)


    End Sub

#End Region

#Region "Editing characters"
    ''' <summary>
    ''' Shared by the menu entry and the list context menu. The project is saved only when
    ''' AddNewChar reports that a character was added. Save errors are logged and shown to the user.
    ''' </summary>
    Private Sub AddNewCharToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewCharToolStripMenuItem.Click, AddNewCharToProject.Click
        If modEditChar.AddNewChar(cProject) Then
            Try
                SaveProject(False)

            Catch ex As Exception
                LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub
#End Region

#Region "Editing location"
    Private Sub AddNewLocToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewLocToolStripMenuItem.Click, AddNewLocationToProject.Click
        ' Saves only when AddNewLocation reports success, with the same error handling as the
        ' character handler.
        If modEditLocation.AddNewLocation(cProject, False) Then
            Try
                SaveProject(False)

            Catch ex As Exception
                LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

#End Region

#Region "Editing items"
    Private Sub AddNewItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewItemToolStripMenuItem.Click, AddNewItemToProject.Click
        ' Saves only when AddNewItem reports success, with the same error handling as the
        ' character handler.
        If modEditItem.AddNewItem(cProject, False) Then
            Try
                SaveProject(False)

            Catch ex As Exception
                LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub
#End Region

#Region "context menus"
    ''' <summary>
    ''' Add is disabled for an empty project. Copy needs at least one selected row. Paste is enabled
    ''' whenever the clipboard holds any text, because the contents are not checked here.
    ''' </summary>
    Private Sub ctxListProjectChar_Opening(sender As Object, e As CancelEventArgs) Handles ctxListProjectChar.Opening
        If cProject.IsEmpty Then
            Me.AddNewCharToProject.Enabled = False

        Else
            Me.AddNewCharToProject.Enabled = True
        End If
        If SJLProjectChars.SelectedItems.Count > 0 Then
            ctxCopyProjectChar.Enabled = True
        Else
            ctxCopyProjectChar.Enabled = False
        End If
        If Clipboard.ContainsText Then
            ctxPasteProjectChar.Enabled = True
        Else
            ctxPasteProjectChar.Enabled = False
        End If

    End Sub

    Private Sub ctxListProjectLoc_Opening(sender As Object, e As CancelEventArgs) Handles ctxListProjectLoc.Opening
        ' As in the character and item menus, the copy and paste entries are set whether or not
        ' the project is empty.
        If cProject.IsEmpty Then
            Me.AddNewLocationToProject.Enabled = False
        Else
            Me.AddNewLocationToProject.Enabled = True
        End If
        If SJLProjectLoc.SelectedItems.Count > 0 Then
            ctxCopyProjectLoc.Enabled = True
        Else
            ctxCopyProjectLoc.Enabled = False
        End If
        If Clipboard.ContainsText Then
            ctxPasteProjectLoc.Enabled = True
        Else
            ctxPasteProjectLoc.Enabled = False
        End If


    End Sub


    Private Sub ctxListProjectItem_Opening(sender As Object, e As CancelEventArgs) Handles ctxListProjectItem.Opening
        If cProject.IsEmpty Then
            Me.AddNewItemToProject.Enabled = False

        Else
            Me.AddNewItemToProject.Enabled = True
        End If
        If SJLProjectItems.SelectedItems.Count > 0 Then
            ctxCopyProjectItems.Enabled = True
        Else
            ctxCopyProjectItems.Enabled = False
        End If
        If Clipboard.ContainsText Then
            ctxPasteProjectItems.Enabled = True
        Else
            ctxPasteProjectItems.Enabled = False
        End If


    End Sub

#End Region

#Region "Beta update menu"
    ''' <summary>
    ''' A non-blank project is saved before checking. TimerUpdate is switched off so the timed check
    ''' does not also start while this manual check runs.
    ''' </summary>
    Private Sub CheckForBETAVersionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CheckForBETAVersionToolStripMenuItem.Click
        Try
            If cProject.NotBlank Then
                SaveProject(True)
            End If

            TimerUpdate.Enabled = False
            CheckForUpdate(False, True)
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
#End Region

#Region "Beta Help Submenu"

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click

    End Sub

#End Region

#Region "Display Scene Grid"

    ''' <summary>
    ''' The grid is shown modally and disposed explicitly afterwards, because a form shown with
    ''' ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub DisplaySceneGridToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuSceneGrid.Click
        Dim fGrid As New frmSceneGrid(cProject)
        fGrid.ShowDialog()
        fGrid.Dispose()

    End Sub
#End Region

#Region "Beta Printing"

    ''' <summary>
    ''' Every print handler here builds its report from the current project and a fresh default
    ''' clsPickOpts. Failures are only logged, never shown.
    ''' </summary>
    Private Sub PrintAllNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintAllNotesToolStripMenuItem.Click
        Try
            Dim cPrint As New clsPrintNotes(cProject)

            Call DoReport(cPrint, New clsPickOpts, False)
        Catch ex As Exception

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub

    Private Sub PrintScenesPerItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintScenesPerItemToolStripMenuItem.Click
        Try
            Dim cPrint As New clsPrintScenesPerItem(cProject)

            Call DoReport(cPrint, New clsPickOpts, False)
        Catch ex As Exception

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

    Private Sub PrintScenesPerLocationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintScenesPerLocationToolStripMenuItem.Click
        Try
            Dim cPrint As New clsPrintScenesPerLocation(cProject)

            Call DoReport(cPrint, New clsPickOpts, False)
        Catch ex As Exception

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

    Private Sub PrintScenesPerCharacterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintScenesPerCharacterToolStripMenuItem.Click
        Try
            Dim cPrint As New clsPrintScenesPerCharacter(cProject)

            Call DoReport(cPrint, New clsPickOpts, False)
        Catch ex As Exception

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click

    End Sub

#End Region

#Region "fix garbage"
    ''' <summary>
    ''' Scenes are visited from the last index down to 1, so deleting one shifts only scenes already
    ''' checked. For example, with three scenes, deleting scene 3 leaves scenes 2 and 1 at their
    ''' indexes for the next passes.
    ''' </summary>
    Private Sub DeleteOrphanScenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteOrphanScenesToolStripMenuItem.Click
        Dim BelongsToChID As Integer
        If cLang.TransMsgBox("Delete all scenes which don't belong to any chapters?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Return
        For SceneIndex As Integer = cProject.SceneCount To 1 Step -1
            Dim cS As clsScene = cProject.Scenes.ByIndex(SceneIndex)
            BelongsToChID = cS.BelongsToChId

            ' A non-positive chapter ID means the scene has no chapter. Clearing CurrentScID keeps
            ' it from pointing at the deleted scene.
            If BelongsToChID <= 0 Then

                If CurrentScID = cS.ID Then CurrentScID = -1
                cProject.DeleteSceneByID(cS.ID)

                Continue For
            End If

            Dim cChap As clsChapter = cProject.ChapterByID(BelongsToChID)

            ' The chapter lookup returned an object whose ID is not positive, meaning no real
            ' chapter has that ID, so the scene is treated as orphaned as well.
            If cChap.ID <= 0 Then

                If CurrentScID = cS.ID Then CurrentScID = -1
                cProject.DeleteSceneByID(cS.ID)

                Continue For
            End If

        Next SceneIndex

    End Sub

#End Region

#Region "scene editor management"
    Private Sub Storyboard_EditScene(ScID As Integer) Handles Storyboard.EditScene
        EditScene(ScID, Nothing)
    End Sub

    ''' <summary>
    ''' Releases the lock taken in EditScene. A failed lookup or unlock is only logged.
    ''' </summary>
    Private Sub FinishedEdit(ScID As Integer)

        Try
            Call cProject.SceneByID(ScID).Unlock()

        Catch E As Exception

            cLog.AddAction(E, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub


    ''' <summary>
    ''' Each editor has its own Try, so one failing window does not stop the rest from being
    ''' restored to normal size and raised.
    ''' </summary>
    Public Sub ShowAllSceneEditors()
        For Each fEdit As frmEditor In colEditors
            Try
                fEdit.Show()
                fEdit.WindowState = FormWindowState.Normal
                fEdit.BringToFront()
            Catch E As Exception

                cLog.AddAction(E, System.Reflection.MethodBase.GetCurrentMethod)

            End Try

        Next
    End Sub

    ''' <summary>
    ''' Opens a scene in one of three ways. An editor already keyed to this scene is restored and
    ''' shown. Otherwise the first spare editor is reused, and it keeps the event handlers it got
    ''' when first built. Otherwise a new editor is built and its events are hooked. Returns False
    ''' for a non-positive ID, a scene open in an external editor, or an exception. Note that the
    ''' external-editor check runs before the Try.
    ''' </summary>
    Public Function EditScene(ScID As Integer, Optional ByVal WinParam As clsWinParam = Nothing) As Boolean

        If ScID <= 0 Then Return False

        EditScene = False

        If Me.cProject.SceneByID(ScID).EditingExternal Then
            cLang.TransMsgBox("You can't edit that scene - it's been opened in an external editor")
            Return False
        End If

        Try
            Dim WindowParamSet As Boolean = True

            If WinParam Is Nothing Then WindowParamSet = False


            Dim fEdit As frmEditor

            Dim strKey As String = ScID.ToString
            ' The key is the scene ID as text, so scene 42 uses key "42" and each scene has at
            ' most one editor in colEditors.
            If colEditors.Contains(strKey) Then
                fEdit = colEditors.Item(strKey)

                If WindowParamSet = False Then
                    fEdit.RestoreEditorWindow()

                Else
                    fEdit.RestoreEditorWindow(WinParam)

                End If

                fEdit.Show()
            Else
                If colSpareEditors.Count > 0 Then
                    fEdit = colSpareEditors.Item(1)

                    ' The spare is removed from the pool before the scene is locked and loaded, so
                    ' it cannot be handed out twice.
                    colSpareEditors.Remove(1)
                    cProject.SceneByID(ScID).Lock()

                    If WindowParamSet = False Then
                        fEdit.RestoreEditorWindow()

                    Else
                        fEdit.RestoreEditorWindow(WinParam)

                    End If

                    ' The reused editor is registered under the new scene's key before it loads
                    ' the scene.
                    colEditors.Add(fEdit, strKey)
                    fEdit.EditScene(ScID)
                    fEdit.Show()

                Else
                    ' Locking happens before the editor is built, matching the spare-editor path.
                    cProject.SceneByID(ScID).Lock()
                    fEdit = New frmEditor(cProject, ScID)
                    AddHandler fEdit.EditorDidSomething, New frmEditor.EditorDidSomethingEventHandler(AddressOf SceneEditor_DidSomething)
                    AddHandler fEdit.PickTheme, New frmEditor.PickThemeEventHandler(AddressOf SceneEditor_PickTheme)

                    If WindowParamSet = False Then
                        fEdit.RestoreEditorWindow()

                    Else
                        fEdit.RestoreEditorWindow(WinParam)

                    End If

                    colEditors.Add(fEdit, strKey) 'scene ID of editing scene used as key
                    fEdit.EditScene(ScID)
                    fEdit.Show()

                End If

            End If

            fEdit.CurrentFind.CopyFrom(CurrentFind) 'so search term is always remembered, even if editor recreated
            fEdit.BringToFront()

            ' Moves the main window to the scene and refreshes its tab icons so the locked state
            ' shows.
            DisplaySpecificSceneAndChapter(ScID)
            SetSceneTabIcons(cProject.SceneByID(ScID))

            Return True

        Catch ex As Exception
            EditScene = False

            ' Unlocks even if the failure happened before the lock was taken, so a scene is never
            ' left locked without a window.
            cProject.SceneByID(ScID).Unlock()
            SetSceneTabIcons(cProject.SceneByID(ScID))

            cLang.TransMsgBox("Couldn't open a scene window")
            cLog.AddWarning("Couldn't create editor for ScID: " & ScID, System.Reflection.MethodBase.GetCurrentMethod)
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try


    End Function

    ''' <summary>
    ''' Dispatches on the event kind. TimerHandleQ is started after every event, including kinds not
    ''' listed here.
    ''' </summary>
    Private Sub SceneEditor_DidSomething(E As IEditorEvent)

        Select Case E.DidWhat
            Case EditorDidWhat.CreateNewScene
                CreateNewScene(E.BelongsToChID, E.InsertBeforeScID, E.InsertAfterScID)
            Case EditorDidWhat.EditDifferentScene
                fEdit_EditDifferentScene(E)
            Case EditorDidWhat.Finished
                SceneEditor_Finished(E.ScID)
            Case EditorDidWhat.SettingsChanged
                fEdit_SettingsChanged(E)

        End Select

        TimerHandleQ.Start()

    End Sub

    ''' <summary>
    ''' Unlocks the scene, refreshes its list entry and marks the progressive view for refresh. If
    ''' the main tab shows this scene, it is redisplayed. The editor is then hidden and parked in
    ''' colSpareEditors rather than closed, so EditScene can reuse it.
    ''' </summary>
    Private Sub SceneEditor_Finished(ScID As Integer)
        Dim strKey As String = ScID.ToString

        Try
            FinishedEdit(ScID)
            UpdateSceneListEntry(ScID)
            ProgressiveNeedsRefreshing = True
            If ScID = TabDisplayedScID Then
                DisplayCurrentScene()
            End If
            If colEditors.Contains(strKey) Then
                Dim fEdit As frmEditor = colEditors.Item(strKey)
                ' The editor is added to the spare pool before being dropped from colEditors, so
                ' it is never held by neither collection.
                colSpareEditors.Add(fEdit, "")


                colEditors.Remove(strKey)
                fEdit.Hide()


                ' Pumps pending window messages right after hiding the editor.
                cDelay.DoEvents()
            End If


        Catch ex As Exception
            cLog.AddWarning("Error closing editor for ScID: " & ScID, System.Reflection.MethodBase.GetCurrentMethod)
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

        ' This step is in a separate Try so the project is still saved when closing the last
        ' editor, even if the steps above failed.
        Try
            If colEditors.Count = 0 Then

                SaveProject(True, True)
                DisplaySpecificSceneAndChapter(ScID)

            End If

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try


    End Sub

    ''' <summary>
    ''' The insert-before and insert-after IDs default to -1 and are passed unchanged to
    ''' modChapterScenes.CreateNewScene. Only a positive returned ID counts as success. In that case
    ''' the project is saved, CurrentEditorTab is set to -1, and the new scene opens in an editor.
    ''' </summary>
    Public Sub CreateNewScene(BelongsToChID As Integer, Optional ByVal InsertBeforeScID As Integer = -1, Optional ByVal InsertAfterScID As Integer = -1)


        Try
            Dim cChap As clsChapter = cProject.ChapterByID(BelongsToChID)
            Dim NewScID As Integer = modChapterScenes.CreateNewScene(cProject, cChap, InsertBeforeScID, InsertAfterScID)

            If NewScID > 0 Then
                SaveProject(False)

                cProject.CurrentEditorTab = -1
                EditScene(NewScID)

            End If

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


#End Region

#Region "multiple scene editors"
    ''' <summary>
    ''' The event must be an EditorSwitchedSceneEvent, otherwise it is logged and ignored.
    ''' </summary>
    Private Sub fEdit_EditDifferentScene(E As IEditorEvent)

        If Not TypeOf E Is EditorSwitchedSceneEvent Then
            cLog.Add("Error. fEdit_EditDifferentScene(E As IEditorEvent) - E was not EditorSwitchedSceneEvent")

            Exit Sub
        End If

        Try
            Dim myE As EditorSwitchedSceneEvent = E

            ' The editor's find state is copied into the main form first. EditScene then copies it
            ' into the target editor, so the search term carries from one editor to the next.
            Me.CurrentFind.CopyFrom(myE.CurrentFind)

            If myE.WinParamSet Then
                EditScene(myE.ScID, myE.WindowParam)
            Else
                EditScene(myE.ScID)
            End If


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub


    ''' <summary>
    ''' The event must be an EditorChangedSettingsEvent. Every open editor whose scene differs from
    ''' the event's scene refreshes its settings, and then the preview window gets colours,
    ''' formatting and text direction again. Any exception is swallowed without logging.
    ''' </summary>
    Private Sub fEdit_SettingsChanged(E As IEditorEvent)
        If Not TypeOf E Is EditorChangedSettingsEvent Then
            cLog.Add("Error. fEdit_SettingsChanged(E As IEditorEvent) - E was not EditorChangedSettingsEvent")
            Exit Sub
        End If
        Try

            Dim myE As EditorChangedSettingsEvent = E

            Dim ScID As Integer = E.ScID


            'keep all the scene copies in sync
            For Each frmEditor As frmEditor In colEditors
                If frmEditor.EditingID <> ScID Then
                    frmEditor.RefreshSettings()
                End If
            Next


            ApplyColoursToPreviewWindow()
            ApplyFormattingToPreviewWindow()
            ApplyTextDirection()

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Moves fEdit to the top-left corner of the first editor in colEditors whose window state is
    ''' Normal. If none is Normal, fEdit keeps its position.
    ''' </summary>
    Private Sub Reposition(fEdit As frmEditor)

        Try
            Dim EditorCount As Integer = colEditors.Count

            For i As Integer = 1 To EditorCount
                Dim editor As frmEditor = colEditors.Item(i)

                If editor.WindowState = FormWindowState.Normal Then
                    fEdit.Left = editor.Left
                    fEdit.Top = editor.Top
                    Exit For

                End If
            Next
        Catch E As Exception

            cLog.AddAction(E, System.Reflection.MethodBase.GetCurrentMethod)

        End Try


    End Sub

#End Region


    ''' <summary>
    ''' Compares calendar days only. A last backup seven or more days ago shows the button in red.
    ''' Four to six days ago shows it without setting the colour. Fewer than four days hides it.
    ''' </summary>
    Private Sub UpdateBackupButton()

        If cProject.LastFullBackup.Date <= Now.Date.AddDays(-7) Then
            Me.tssBackupButton.Visible = True
            Me.tssBackupButton.ForeColor = System.Drawing.Color.Red
        ElseIf cProject.LastFullBackup.Date <= Now.Date.AddDays(-4) Then
            Me.tssBackupButton.Visible = True
        Else
            Me.tssBackupButton.Visible = False
        End If
    End Sub

#Region "Desc Text"


    ''' <summary>
    ''' The clicked link text is passed straight to the web-visit helper.
    ''' </summary>
    Private Sub txtDesc_LinkClicked(Sender As Object, e As LinkClickedEventArgs) Handles txtDesc.LinkClicked
        cWWW.WebSiteVisit(e.LinkText)

    End Sub


    Private Sub txtDesc_LostFocus(Sender As Object, e As EventArgs) Handles txtDesc.LostFocus
        UpdateDescInScene()

    End Sub
    ''' <summary>
    ''' Writes back only when a scene is displayed and the box text differs from the scene's stored
    ''' description. Unchanged text causes no write and no icon refresh.
    ''' </summary>
    Private Sub UpdateDescInScene()
        Dim ScID As Integer = TabDisplayedScID
        If ScID <= 0 Then Return

        Dim cScene As clsScene = cProject.SceneByID(ScID)

        If cScene.DescText = txtDesc.Text Then Return


        cScene.DescText = txtDesc.Text
        SetSceneTabIcons(cScene)
    End Sub

    Private Sub txtDesc_TextChanged(sender As Object, e As EventArgs) Handles txtDesc.TextChanged

    End Sub

#End Region

#Region "Notes"


    Private Sub txtSceneNotes_LinkClicked(Sender As Object, e As LinkClickedEventArgs) Handles txtSceneNotes.LinkClicked
        cWWW.WebSiteVisit(e.LinkText)

    End Sub

    ''' <summary>
    ''' Notes are saved on leaving the box, not on each keystroke.
    ''' </summary>
    Private Sub txtSceneNotes_LostFocus(Sender As Object, e As EventArgs) Handles txtSceneNotes.LostFocus
        UpdateNotesInScene()
    End Sub

    Private Sub txtGoal_LostFocus(Sender As Object, e As EventArgs) Handles txtGoal.LostFocus
        UpdateGoalsInScene()
    End Sub

    ''' <summary>
    ''' Compares against the scene's own Notes, like the description, rather than against the Tag.
    ''' </summary>
    Private Sub UpdateNotesInScene()
        Dim ScID As Integer = TabDisplayedScID
        If ScID <= 0 Then Return

        Dim cScene As clsScene = cProject.SceneByID(ScID)

        If cScene.Notes = txtSceneNotes.Text Then Return

        cScene.Notes = txtSceneNotes.Text
        SetSceneTabIcons(cScene)

    End Sub


    ''' <summary>
    ''' Unlike notes and description, this compares the box with its Tag, the last value loaded or
    ''' written. After writing, the Tag is updated so leaving the box again without edits does
    ''' nothing.
    ''' </summary>
    Private Sub UpdateGoalsInScene()
        Dim ScID As Integer = TabDisplayedScID
        If ScID <= 0 Then Return

        Dim cScene As clsScene = cProject.SceneByID(ScID)

        'mnemonic alert: if status in tab != contents text, it is being input or has been changed.
        If CStr(Me.txtGoal.Tag) = txtGoal.Text Then Return

        cScene.Goal = txtGoal.Text
        txtGoal.Tag = txtGoal.Text
        SetSceneTabIcons(cScene)

    End Sub


    ''' <summary>
    ''' Follows the same Tag comparison as the goal: the scene's Conflict is written only when the
    ''' box text differs from its Tag.
    ''' </summary>
    Private Sub txtConflict_LostFocus(Sender As Object, e As EventArgs) Handles txtConflict.LostFocus
        Dim ScID As Integer = TabDisplayedScID
        If ScID <= 0 Then Return

        Dim cScene As clsScene = cProject.SceneByID(ScID)

        'mnemonic alert: if status in tab != contents text, it is being input or has been changed.
        If CStr(Me.txtConflict.Tag) = txtConflict.Text Then Return
        cScene.Conflict = txtConflict.Text
        txtConflict.Tag = txtConflict.Text
        SetSceneTabIcons(cScene)

    End Sub
    ''' <summary>
    ''' Same Tag comparison: Outcome is written and the Tag refreshed only when the text has changed
    ''' since the last load or write.
    ''' </summary>
    Private Sub txtOutcome_LostFocus(Sender As Object, e As EventArgs) Handles txtOutcome.LostFocus
        Dim ScID As Integer = TabDisplayedScID
        If ScID <= 0 Then Return

        Dim cScene As clsScene = cProject.SceneByID(ScID)

        'mnemonic alert: if status in tab != contents text, it is being input or has been changed.
        If CStr(Me.txtOutcome.Tag) = txtOutcome.Text Then Return
        cScene.Outcome = txtOutcome.Text
        txtOutcome.Tag = txtOutcome.Text
        SetSceneTabIcons(cScene)

    End Sub


#End Region

End Class
