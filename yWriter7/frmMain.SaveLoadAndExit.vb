' Handles the main form's events for saving, loading and closing a project, plus chapter removal,
' settings dialogs, scene status, reports, help pages and the scene list. All saves here go
' through the two-argument SaveProject, which asks for a file name when none is set and, on
' success, records the file as the last and most recent project. LoadProject closes any open
' project, loads, redisplays it and then applies the backup policy. EndProgram stores the layout,
' saves and unlocks the project, writes the log and ends the process. Handlers share the Quitting
' flag and the list refill and refresh flags.
Imports System.Reflection
Imports LibLorbeto
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports yWriter7.MainFormSubs

Partial Friend Class frmMain
    Inherits Form

#Region "BACKUP PROGRAM"
    ''' <summary>
    ''' Asks for confirmation, takes a complete backup, then deletes each selected chapter with its
    ''' scenes. Each title is logged before its delete call, while the chapter can still be looked
    ''' up by ID. Answering No exits before the backup is taken.
    ''' </summary>
    Private Sub RemoveSelectedChaptersNew()
        Try
            If cLang.TransMsgBox("This will remove the selected chapter(s) from your project, moving their scenes to the Trash chapter. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            DoCompleteBackup(True)
            '==== changed so that any number of selected chapters can be removed
            Dim SelChaps As clsCollection(Of Integer) = modMainCutPaste.GetSelectedChapterIDs(Me)
            ' With no chapters selected, nothing is saved and the list is not marked for refill,
            ' though the backup has already run.
            If SelChaps.Count() > 0 Then
                For Each Chap As Integer In SelChaps
                    cLog.AddAction("Removed chapter " & cProject.ChapterByID(Chap).Title)
                    cProject.DeleteChapterANDScenesByID(Chap)
                Next
                ' A quick, non-critical save with no second backup; the chapter list is only
                ' flagged for refill here, not rebuilt.
                SaveProject(False)
                ChapterListNeedsRefill = True
            End If
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub mnuRenumber_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuRenumber.Click
        If cProject IsNot Nothing Then
            Try
                ' Only an explicit Yes renumbers. The project does the work itself, and this
                ' handler neither saves nor redisplays afterwards.
                If MsgBox("This will attempt to renumber your chapter titles, replacing the first number found in each title with the next in sequence. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    cProject.RenumberChapters()
                End If
            Catch ex As Exception
                LogAndShow(ex, MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub

    Public Sub mnuSaveProj_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuSaveProj.Click
        Try
            ' The menu save is the only call here that is both critical and followed by a complete
            ' backup.
            SaveProject(True, True)
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region
#Region "SETTINGS PROGRAM"
    Public Sub mnuSettings_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuSettings.Click
        Try
            ' A True result from EditorWindowsOpenWarning stops the handler before the dialog is
            ' created.
            If EditorWindowsOpenWarning() Then Exit Sub
            Dim fProjectSettings As New frmProjectSettings(cProject)
            ' The dialog is given cProject itself; only OK leads to a quick save and a title
            ' update, and Cancel leaves the project unsaved.
            If fProjectSettings.ShowDialog() = DialogResult.OK Then
                SaveProject(False)
                UpdateWindowTitle()
            End If
            ' Runs whatever the dialog result, bringing the main form back in front once the modal
            ' dialog closes.
            Me.BringToFront()
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub mnuSetupAutobackup_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuSetupAutobackup.Click
        ' The dialog result is ignored and nothing is saved by this handler.
        Dim fEditorSettings As New frmEditorSettings
        fEditorSettings.ShowDialog()
    End Sub

    Public Sub mnuSetAllSceneFont_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuSetAllSceneFont.Click
        Try
            If EditorWindowsOpenWarning() Then Exit Sub
            ' Directs the shared font picker to the EditorFontName and EditorFontSize setting
            ' names before it is shown.
            PickFont.ChangeVariableName("EditorFontName", "EditorFontSize")
            If PickFont.ShowDialog() = DialogResult.OK Then
                ' The text is selected in full before the font is assigned, then the selection is
                ' collapsed to the start, and the settings file is written at once.
                txtBody.SelectAll()
                txtBody.Font = CurrentEditorWindowsFont()
                txtBody.Select(0, 0)
                cSettings.SaveSettings(SETTINGS_FILE)
            End If
        Catch ex As Exception
            ' Failures here are only logged, never shown to the user.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region
    Public Sub mnuSaveAs_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuSaveAs.Click
        MsgBox("A yWriter project can have hundreds of associated files, backups and images within its folder structure, which is why there is no 'Save As'." & vbCrLf &
               "However, you can always duplicate the project folder (while the project is NOT open), and then edit the new copy.", MsgBoxStyle.ApplicationModal)
    End Sub

#Region "STATUS MENU"
    ''' <summary>
    ''' Shared handler for the status menu items, whose Tag holds the status number to apply. Each
    ''' selected scene gets it unless Locked reports it is being edited. For example, with scenes 4,
    ''' 7 and 9 selected and 7 locked, scenes 4 and 9 change and their rows are updated one by one,
    ''' and a single message follows the loop.
    ''' </summary>
    Public Sub mnuStatus_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Try
            Dim SendingMenu As ToolStripMenuItem = CType(eventSender, ToolStripMenuItem)
            ' CInt throws on a Tag that is not numeric, which ends in the Catch and is only
            ' logged.
            Dim NewStatus As Integer = CInt(SendingMenu.Tag)
            Dim SceneList As clsCollection(Of Integer) = GetSelectedSceneIDs(Me)
            ' Starts False and is set by any locked scene; it is never cleared, so one lock is
            ' enough for the message.
            Dim LockErrors As Boolean
            For Each ScID As Integer In SceneList
                If Locked(ScID) Then
                    LockErrors = True
                Else
                    cProject.SceneByID(ScID).Status = NewStatus
                    UpdateSceneListEntry(ScID)
                End If
            Next
            If LockErrors Then
                cLang.TransMsgBox("One or more scenes could not be updated, since they're being edited")
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region
#Region "STORYBOARD"
    Public Sub mnuStoryboard_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuStoryboard.Click
        Try
            ' The storyboard form is created once and reused while the reference is kept. If
            ' showing it throws, for example because the kept form was already disposed, the error
            ' is logged and one more attempt is made with a new form; a second failure is only
            ' logged.
            If Storyboard Is Nothing Then Storyboard = New frmStoryBoard(cProject)
            Storyboard.Show()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            Try
                Storyboard = New frmStoryBoard(cProject)
                Storyboard.Show()
            Catch ex2 As Exception
                cLog.AddAction(ex2, MethodBase.GetCurrentMethod())
            End Try
        End Try
    End Sub

#End Region
#Region "SEARCH AND REPLACE"
    Public Sub mnuUDW_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Try
            Dim SendingMenu As ToolStripMenuItem = CType(eventSender, ToolStripMenuItem)
            ' The Tag holds the index n of a problem-word pair, read from the settings BadWord n
            ' and BadWordReplacement n. The replacement is stored before the search for the word
            ' begins.
            Dim idx As Integer = CInt(SendingMenu.Tag)
            ProblemWordReplacement = cSettings.sGet("BadWordReplacement" & idx, "")
            StartNewSearch(cSettings.sGet("BadWord" & idx, ""), True, True, False)
        Catch
        End Try
    End Sub

#End Region
#Region "REPORTS MENU"
    Public Sub mnuScenesPerCharacter_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuScenesPerCharacter.Click
        Try
            ' The report text is built by modCharCounts from the whole project and shown in one
            ' modal box.
            MsgBox(modCharCounts.ScenesPerChar(cProject), MsgBoxStyle.ApplicationModal)
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub mnuWordsPerCharacter_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuWordsPerCharacter.Click
        Try
            MsgBox(modCharCounts.WordsPerChar(cProject), MsgBoxStyle.ApplicationModal)
        Catch ex As Exception
            ' Unlike the scenes report, the error is logged and its bare message shown in a plain
            ' box.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            MsgBox(ex.Message, MsgBoxStyle.ApplicationModal)
        End Try
    End Sub

    Public Sub mnuWordTarget_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuWordTarget.Click
        Dim fTargets As New frmWordTarget(cProject)
        fTargets.ShowDialog()
    End Sub

    Public Sub mnuWordUsageCount_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuWordUsageCount.Click
        Try
            ' An empty summary shows nothing. ShowWordInScene is hooked only for the life of the
            ' modal dialog, so picking a word there starts a search in the main form while the
            ' dialog is open, and the handler is removed once ShowDialog returns.
            Dim WordSummary As clsCollection(Of HashRec) = modWordUsageCount.ShowWordUsageCount(cProject)
            If WordSummary.Count() > 0 Then
                Dim fWordCount As New frmWordCount
                AddHandler fWordCount.ShowWordInScene, AddressOf fWordCount_ShowWordInScene
                fWordCount.FillForm(WordSummary, True)
                fWordCount.ShowDialog()
                RemoveHandler fWordCount.ShowWordInScene, AddressOf fWordCount_ShowWordInScene
            End If
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub fWordCount_ShowWordInScene(strToFind As String)
        ' Both search positions are set to -1 before this search starts, unlike the problem-word
        ' search, which leaves them unchanged.
        SearchChapterIndex = -1
        SearchSceneIndex = -1
        StartNewSearch(strToFind, True, True, False)
    End Sub

#End Region
#Region "HELP MENU"
    Public Sub mnuYWWebPage_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuYWWebPage.Click
        ' The application title is appended as a query string to the page that is opened.
        cWWW.VisitLorbetoCom("yWriter5.html?" & App.App.Title)
    End Sub

    Public Sub mnuWritingArticles_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuWritingArticles.Click
        cWWW.VisitLorbetoComAu("Articles.html?" & App.App.Title)
    End Sub

#End Region
#Region "TIMER UPDATE"
    ''' <summary>
    ''' Does nothing once quitting. While a scene is being edited the timer stays enabled, so the
    ''' check is retried on a later tick; otherwise the timer disables itself, so one enabling leads
    ''' to at most one check, made only when automatic checks are on and DoCheckNow reports one is
    ''' due.
    ''' </summary>
    Private Sub TimerUpdate_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TimerUpdate.Tick
        Try
            If Quitting Then Exit Sub
            If Editing() Then Exit Sub 'Checking updates wipes the Undo cache, which we should net do unnecessarily
            TimerUpdate.Enabled = False
            If Updater.NoAutoCheck() Then Exit Sub
            If Updater.DoCheckNow() Then CheckForUpdate(True, False)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
#End Region
#Region "PROJECT LIST CHAPTERS"
    ''' <summary>
    ''' Delete in the chapter list removes the selected chapters; SuppressKeyPress keeps the key
    ''' from also reaching the control.
    ''' </summary>
    Private Sub ListChapters_KeyUp(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs)
        Try
            If eventArgs.KeyCode = Keys.Delete Then
                eventArgs.SuppressKeyPress = True
                RemoveSelectedChapters()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub txtBody_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtBody.DoubleClick
        EditSelectedScene()
    End Sub

    Private Sub txtChapterDesc_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtChapterDesc.DoubleClick
        EditSelectedChapter()
    End Sub

    Private Sub txtDesc_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtDesc.DoubleClick
        ' UpdateDescInScene runs first, so the description box's text is stored in the scene
        ' before the scene editor opens.
        UpdateDescInScene()
        EditSelectedScene()
    End Sub
#End Region
#Region "SAVE AND LOAD"
    Private Sub txtNoteEditor_LinkClicked(Sender As Object, e As LinkClickedEventArgs) Handles txtNoteEditor.LinkClicked
        ' The link text from the note editor is passed unchanged to the site visit call.
        cWWW.WebSiteVisit(e.LinkText)
    End Sub

    ''' <summary>
    ''' Single-argument form: saves with the chosen mode and no complete backup.
    ''' </summary>
    Private Function SaveProject(ByVal CriticalSave As Boolean) As Boolean
        Return SaveProject(CriticalSave, False)
    End Function

    ''' <summary>
    ''' Returns True only when the project's own save succeeds; CriticalSave picks CriticalSave over
    ''' QuickSave. Exceptions are rethrown, not handled, so each caller needs its own Try. A failed
    ''' save leaves the recent list, status bar, backup button and last-project settings unchanged.
    ''' </summary>
    Private Function SaveProject(ByVal CriticalSave As Boolean, ByVal WithCompleteBackup As Boolean) As Boolean
        Dim ReturnVal As Boolean = False
        Try
            If cProject.FileWithPath.Length = 0 Then
                Dim ProjName As String = cFileSel.GetOutputFilename("Specify your project file", MRUFolder(), "My Project" & cProject.ProjectExtension(), "*" & cProject.ProjectExtension())
                ' An empty name counts as no selection and aborts the whole save by throwing,
                ' before any file path is set.
                If ProjName.Length = 0 Then Throw New Exception("No project file selected")
                cProject.FileWithPath = ProjName
            End If
            ' The displayed scene ID is set before either save call, so it is part of what gets
            ' saved.
            cProject.LastViewedScID = TabDisplayedScID
            If CriticalSave Then
                ReturnVal = cProject.CriticalSave()
            Else
                ReturnVal = cProject.QuickSave()
            End If
            If ReturnVal Then
                If WithCompleteBackup Then
                    DoCompleteBackup(True)
                End If
                AddToRecent(cProject.FileWithPath)
                UpdateRecent()
                UpdateBackupButton()
                tssStatus.Text = "Saved " & cFile.FileOnly(cProject.FileWithPath) & " at " & Format(Now(), "HH:mm")
                cSettings.sSet("LastProjectFileV7", cProject.FileWithPath)
                cSettings.sSet("LastProjectLoadedV7", cProject.FileWithPath)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ReturnVal
    End Function

    ''' <summary>
    ''' An open project is closed first; if CloseProject returns False, the load is abandoned with a
    ''' message. IgnoreProjectEvents stays set through loading and display and is cleared after the
    ''' inner Try, whether loading succeeded or not, before the optional splash is hidden.
    ''' </summary>
    Private Sub LoadProject(ByVal Filename As String, ByVal WithSplash As Boolean)
        Try
            Console.WriteLine(MethodBase.GetCurrentMethod().Name)
            Dim cbp As New clsBackupProject
            If Not cProject.IsEmpty Then
                If Not CloseProject() Then
                    MsgBox("Project load cancelled. You must close the existing project first.", MsgBoxStyle.ApplicationModal)
                    Exit Sub
                End If
            End If

            If WithSplash Then CreateProjectSplash()
            Try
                modMainDisplay.IgnoreProjectEvents = True
                If cProject.LoadProjV7(Filename) Then
                    ApplyTextDirection()
                    ' The three generation flags mark runs without the usual interface; in those
                    ' runs the file is not added to recent files and none of the backup handling
                    ' below is done.
                    If Not GenWithNoUI And Not GenEbookAndQuit And Not GenPresetAndQuit Then AddToRecent(Filename)
                    tssStatus.Text = "Loaded " & cFile.FileOnly(Filename)
                    CloseExternalWindows()
                    TabControlMain.SelectedTab = TabChapterScenes
                    SJLChapters.FocusedItem = Nothing
                    DisplayProject()

                    If Not GenWithNoUI And Not GenEbookAndQuit And Not GenPresetAndQuit Then
                        ' With AlwaysFullBackup on, which is the default, a full backup is made at
                        ' most once per calendar day, judged by LastFullBackup's date, and
                        ' MakeAltBackup runs on every load. With it off, the button warns by age:
                        ' seven or more days shows it in red, four to six days shows it with its
                        ' colour unchanged, and fewer hides it. A backup five days old is not on
                        ' or before today minus 7, but is on or before today minus 4, so the
                        ' button shows without red.
                        If cSettings.sGet("AlwaysFullBackup", True) Then
                            DailyBackupToolStripMenuItem.Checked = True
                            If cProject.LastFullBackup.Date <> Now.Date Then
                                ' The current settings file is passed to the backup along with the
                                ' project.
                                cbp.BackupProject(cProject, cSettings.CurrentSettingsFile)
                                cLog.AddAction("Full backup succeeded")
                            End If
                            MakeAltBackup()
                        Else
                            DailyBackupToolStripMenuItem.Checked = False
                            If cProject.LastFullBackup.Date <= Now.Date.AddDays(-7) Then
                                tssBackupButton.Visible = True
                                tssBackupButton.ForeColor = Color.Red
                            ElseIf cProject.LastFullBackup.Date <= Now.Date.AddDays(-4) Then
                                tssBackupButton.Visible = True
                            Else
                                tssBackupButton.Visible = False
                            End If
                        End If
                    End If
                Else
                    ' LoadProjV7 returning False gets the same cleanup as a thrown error below,
                    ' but without a message.
                    cProject.Clear(True, True)
                    DisplayProject()
                End If
            Catch ex As Exception
                cProject.Clear(True, True)
                DisplayProject()
                LogAndShow(ex, MethodBase.GetCurrentMethod())
            End Try
            modMainDisplay.IgnoreProjectEvents = False
            HideProjectSplash()
        Catch ex As Exception
            HideProjectSplash()
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub


#End Region
#Region "CLOSING"
    ''' <summary>
    ''' Shutdown runs in three separately guarded stages, so a failure in one is logged and the next
    ''' still runs: storing layout and column settings, saving and unlocking the project, then
    ''' writing the log and running RunOnExit. The exception is a save that throws, which shows the
    ''' form again and returns without ending, so the user can keep working. The final End
    ''' terminates the process at once.
    ''' </summary>
    Private Sub EndProgram()
        Try
            CloseExternalWindows()
            ' Set early, so the update timer stops acting for the rest of shutdown.
            Quitting = True
            cLog.AddAction("Saving settings")
            cSettings.sSet("Splitter1", SplitContainer1.Width)
            cSettings.sSet("TabSceneHeight", TabControlScene.Height)
            cSettings.sSet("NoteEditorHeight", txtNoteEditor.Height)
            cSettings.sSet("CharDescHeight", txtCharDesc.Height)
            cSettings.sSet("ChapterDescHeight", txtChapterDesc.Height)
            cSettingsW.StoreWindowSettings("Main", Me)
            cSettingsW.StoreColumnSettings("MainChapSJ", SJLChapters)
            cSettingsW.StoreColumnSettings("MainScnSJ", SJLScenes)
            cSettingsW.StoreColumnSettings("MainProjItemSJ", SJLProjectItems)
            cSettingsW.StoreColumnSettings("MainProjCharSJ", SJLProjectChars)
            cSettingsW.StoreColumnSettings("MainProjNotesSJ", SJLProjectNotes)
            cSettingsW.StoreColumnSettings("MainProjLocSJ", SJLProjectLoc)
            cSettingsW.StoreColumnSettings("MainCharUsedSJ", SJLCharUsed)
            cSettingsW.StoreColumnSettings("MainCharAllSJ", SJLCharAll)
            cSettingsW.StoreColumnSettings("MainItemsUsedSJ", SJLItemsUsed)
            cSettingsW.StoreColumnSettings("MainItemsAllSJ", SJLItemsAll)
            cSettingsW.StoreColumnSettings("MainLocUsedSJ", SJLLocUsed)
            cSettingsW.StoreColumnSettings("MainLocAllSJ", SJLLocAll)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

        Try
            ' The form is hidden and pending messages processed before the save, so the window
            ' goes away while saving runs.
            Me.Hide()
            cDelay.DoEvents()
            If Not cProject.IsEmpty Then
                Try
                    SaveProject(True)
                    If Not GenWithNoUI And Not GenEbookAndQuit And Not GenPresetAndQuit Then
                        Try
                            MakeAltBackup()
                        Catch ex As Exception
                            LogAndShow(ex, MethodBase.GetCurrentMethod())
                        End Try
                    End If
                Catch ex As Exception
                    LogAndShow(ex, MethodBase.GetCurrentMethod())
                    Me.Show()
                    Exit Sub
                End Try
                ' Reached only when the save did not throw, even if it returned False; a failed
                ' MakeAltBackup does not block it either.
                modLockUnlock.UnlockProject(cProject, cProject.FileWithPath)
            Else
                ' With no project open, these saved project paths are removed so no last project
                ' is kept in the settings.
                cSettings.DeleteSettingByName("LastProjectFile")
                cSettings.DeleteSettingByName("LastProjectFileV7")
            End If
            cSettings.SaveSettings(SETTINGS_FILE)
            ' Released only after the settings are written; nothing after this point uses the
            ' project.
            cProject = Nothing
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        Try
            ' The program is logged here but launched only after the log is written, with a
            ' one-second delay before and after.
            If RunOnExit <> "" Then
                cLog.AddAction("Running " & RunOnExit)
            End If
            cLog.AddAction("Closed down " & App.App.Title)
            Try
                cLog.WriteActionsToLog()
            Catch ex As Exception
                LogAndShow(ex, MethodBase.GetCurrentMethod())
            End Try
            If RunOnExit <> "" Then
                cDelay.Delay(1)
                cFile.RunFile(RunOnExit)
                cDelay.Delay(1)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        End
    End Sub

    Private Sub cLog_MsgBox(ByVal Message As String)
    End Sub

#End Region
    ''' <summary>
    ''' Shows the translated reason, then goes through the normal shutdown, which saves any open
    ''' project.
    ''' </summary>
    Private Sub ErrorExit(ByVal Reason As String)
        cLang.TransMsgBox(Reason)
        EndProgram()
    End Sub

#Region "WORKING WITH PROJECT TEXT"
#Region "LIST SCENES NEW"
    ''' <summary>
    ''' Fill the scene list that corresponds to the selected chapter
    ''' </summary>
    ''' <param name="ChID">(optional) preselect value for calling procs</param>
    ''' <param name="ShowScID">(optional) allow for preselect to pass a specific scene to be selected after fill.  This ensures that save operations don't change current selection/written value (eg. scene status)</param>
    Friend Sub FillSceneListNew(ByVal ChID As Integer, Optional ByVal ShowScID As Integer = -1)
        ' All three refresh flags are cleared first, even if the fill later fails.
        SceneListNeedsRefill = False
        SceneListNeedsRefreshing = False
        CurrentSceneNeedsRefresh = False
        Try
            LockSceneEdits() 'Need to lock before removing the text so event handler has the text to check at exit
            ' A chapter ID of zero or less means no chapter: the list and details are cleared, a
            ' tooltip explains how to add scenes, and the method exits.
            If ChID <= 0 Then
                ToolTip1.SetToolTip(SJLScenes, "Use the Scene menu to add a scene." & vbCrLf &
                   "If the menu is greyed out, add one or more chapters to your project first.")
                ClearSceneList()
                ClearSceneDetails(True)
                Exit Sub
            Else
                ToolTip1.SetToolTip(SJLScenes, "")
            End If

            Dim Ch As clsChapter = cProject.ChapterByID(ChID)
            SJLScenes.BeginUpdate()
            SJLScenes.Items.Clear()
            ' Scene indexes within a chapter run from 1 to SceneCount; each row's key is the scene
            ' ID as text, which the ContainsKey check below looks up.
            For SceneIdx As Integer = 1 To Ch.SceneCount
                Dim ScID As Integer = Ch.SceneIDByIndex(SceneIdx)
                Dim sc As clsScene = cProject.SceneByID(ScID)
                Dim itm As New clsRow("", ScID.ToString)
                SJLScenes.Items.Add(itm, "", Nothing, Nothing)
                UpdateListItemFromSceneNew(itm, ScID, False)
            Next
            SJLScenes.DrawGrid()
            SJLScenes.EndUpdate()

            ' Selection order: the requested scene if its row exists, otherwise the chapter's
            ' first scene, otherwise cleared details. The default of -1 normally falls through to
            ' the first scene, so a caller passes ShowScID to keep its current scene selected
            ' after a refill.
            If SJLScenes.Items.ContainsKey(ShowScID.ToString) Then
                SelectSceneAndShowByID(ShowScID)
            ElseIf Ch.SceneCount > 0 Then
                SelectSceneAndShowByIndex(Ch, 1)
            Else
                ClearSceneDetails(True)
            End If
            ResetDraggingWhat()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the scene ID at the 1-based index within the chapter and selects it; any failure,
    ''' such as an index out of range, is silently ignored.
    ''' </summary>
    Private Sub SelectSceneAndShowByIndex(ByVal Ch As clsChapter, ByVal ScIDX As Integer)
        Try
            SelectSceneAndShowByID(Ch.SceneIDByIndex(ScIDX))
        Catch
        End Try
    End Sub

#End Region
#End Region
End Class
