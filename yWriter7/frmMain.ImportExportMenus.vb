' These are the main form's menu and toolbar handlers. They add chapters and scenes, back up and
' close the project, import outlines and older project files, export to text, RTF, HTML and other
' formats, and build a debug archive. Every handler works on the form-wide cProject. Most read the
' focused chapter or scene ID, call a project or library method, and refresh the chapter list or
' project view only when that call reports success. Imports first go through SaveAndContinue, then
' empty or close the project before filling it from the chosen file. Exports mostly let
' frmPickChapters fill a clsPickOpts, ask for a target file, and hand both to an exporter class.
Imports LibLorbeto
Imports LibLorbeto.SJFind
Imports LibLorbetoControls
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.modShowError
Imports LibYW7
Imports yWriter7.MainFormSubs
Imports yWriter7.YWSubs

Partial Friend Class frmMain
    Inherits Form

    '********** These events are in the main part, but reference controls from the designer file **********

#Region "Menu Handlers"

    ''' <summary>
    ''' Adds a batch of empty scenes to the focused chapter. A chapter ID of zero or below means
    ''' nothing usable is focused, so the user is told and nothing is added.
    ''' </summary>
    Public Sub mnuAddMultiScenes_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuAddMultiScenes.Click

        Try

            Dim ChID As Integer = GetFocusedChapterID()
            If ChID <= 0 Then
                cLang.TransMsgBox("Select a chapter first")
                Exit Sub
            End If

            ' Val reads only the leading number and returns 0 for text with no number, so bad
            ' input raises no exception here. CInt then rounds a fraction, so "3.6" becomes 4 and
            ' "25" is rejected by the limit below.
            Dim NumNewScenes As Integer = CInt(Val(InputBox("How many scenes would you like to add to this chapter?", , "5")))
            If NumNewScenes > 20 Then
                cLang.TransMsgBox("Please specify 20 scenes or less")
                Exit Sub
            End If

            ' The chapter list is rebuilt only when the project reports that scenes were actually
            ' added.
            If cProject.AddMultipleScenesToChapter(ChID, NumNewScenes) Then
                FillChapterList()
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' This handler is shared by the menu and the scene context menu. It prefers the focused
    ''' chapter and otherwise falls back to the first selected row of the chapter list, whose key
    ''' holds the chapter ID. The -1 arguments are passed through to CreateNewScene unchanged.
    ''' </summary>
    Public Sub mnuAddScene_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuAddScene.Click, ctxAddNewScene.Click
        Try

            Dim ChID As Integer = GetFocusedChapterID()
            If ChID > 0 Then
                CreateNewScene(ChID, -1, -1)
            Else
                If SJLChapters.SelectedItems.Count > 0 Then
                    ChID = CInt(SJLChapters.SelectedItems(0).Key)
                    If ChID > 0 Then CreateNewScene(ChID, -1, -1)
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub mnuAutobackups_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuAutobackups.Click
        ' The backup viewer is opened modally and works on the current project object.
        Dim frm As New frmBackupViewer(cProject)
        frm.ShowDialog()
    End Sub

    Public Sub mnuBackupProject_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuBackupProject.Click, tssBackupButton.ButtonClick
        Call DoCompleteBackup(False) 'show message
    End Sub

    ''' <summary>
    ''' Runs a full project backup. Silent is True when CloseProject calls it, so closing is never
    ''' held up by a dialog. On success it also makes the alternate backup and hides the toolbar
    ''' backup button. Every branch, including the exception path, restores the normal cursor before
    ''' any message can appear.
    ''' </summary>
    Private Sub DoCompleteBackup(Silent As Boolean)
        Try

            BusyMouse()
            Dim BackupObj As New clsBackupProject
            If BackupObj.BackupProject(cProject, cSettings.CurrentSettingsFile) Then
                Call MakeAltBackup()
                tssBackupButton.Visible = False
                NormalMouse()
                ' @1@ in the translated message is replaced by today's backup folder under the
                ' project path.
                If Not Silent Then cLang.TransMsgBox("Backup to @1@ complete.", MsgBoxStyle.ApplicationModal, "", BackupObj.TodaysBackupFolder(cProject.ProjectPath))
            Else
                NormalMouse()
                If Not Silent Then cLang.TransMsgBox("Backup failed. See the yWriter log file for details.")
            End If

        Catch ex As Exception
            NormalMouse()
            ' In silent mode an exception is only written to the log; otherwise it is logged and
            ' also shown to the user.
            If Not Silent Then
                LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Else
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End If
        End Try
    End Sub

    Public Sub mnuChart_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuChart.Click
        Dim frm As New frmChart(cProject)
        frm.ShowDialog()
    End Sub

    Public Sub mnuCheckVersion_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuCheckVersion.Click
        Try
            ' A non-blank project is saved before the update check, and the update timer is
            ' switched off.
            If cProject.NotBlank Then SaveProject(False)
            TimerUpdate.Enabled = False
            CheckForUpdate(False, False)
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub mnuCloseProject_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuCloseProject.Click
        Call CloseProject()
    End Sub
    ''' <summary>
    ''' Returns True only after the project has been saved, cleared and redisplayed as empty. It
    ''' returns False without clearing anything if editor windows are open, if the save fails, or if
    ''' an exception is raised. ImportWork relies on this to stop its import.
    ''' </summary>
    Private Function CloseProject() As Boolean
        Try
            CloseProject = False
            If EditorWindowsOpenWarning() Then
                cLog.AddWarning("Could not close project - editor windows open.")
                Exit Function
            End If
            'save the project
            If Not cProject.IsEmpty Then
                cLog.AddWarning("Saving current project " & cProject.FileWithPath)
                ' A failed save aborts the close, so an unsaved project is never cleared.
                If SaveProject(True, False) = False Then
                    Return False
                End If
                ' The silent backup is skipped when the program runs in any of its
                ' generate-and-quit or no-UI modes.
                If Not GenWithNoUI And Not GenEbookAndQuit And Not GenPresetAndQuit Then
                    DoCompleteBackup(True)
                End If

                CloseExternalWindows()

            End If

            'clean up the project
            tssBackupButton.Visible = False
            ' The IDs go back to -1, meaning nothing is shown, so no later display code looks up
            ' records in the cleared project.
            CurrentScID = -1
            TabDisplayedScID = -1
            ShowingChID = -1

            cLog.AddWarning("Emptying cProject class")
            ' Clear(True, True) is the same reset the import paths use when they discard a
            ' project.
            cProject.Clear(True, True)
            TabControlMain.SelectedTab = TabChapterScenes

            cLog.AddWarning("Displaying empty project")
            DisplayProject()
            Return True
        Catch ex As Exception
            CloseProject = False
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
    ''' <summary>
    ''' Exports the chosen chapters into one plain-text file. EnableAllPresets lets the pick form
    ''' offer every preset.
    ''' </summary>
    Public Sub mnuCombineFiles_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuCombineFiles.Click
        Dim PickOptions As New clsPickOpts()

        PickOptions.EnableAllPresets = True

        Dim frm As New frmPickChapters(cProject, PickOptions)
        If frm.ShowDialog() = DialogResult.OK Then


            ' The last argument is the inverse of the OverwriteExport setting, whose default is
            ' False, so it is True unless the user has turned overwriting on. An empty result
            ' means no file was chosen.
            Dim TargetFile As String = cFileSel.GetOutputFilename("Specify a .TXT file to export to", cProject.ExportFolder, "Exported Project.txt", "*.txt", Not cSettings.sGet("OverwriteExport", False))

            If TargetFile.Length > 0 Then

                'record the filename we settled on, since we may be saving the config file if this is an ebook
                PickOptions.OutputFilename = TargetFile
                ' ByChapter is forced to False whatever the pick form left, because a single
                ' output filename is used here.
                PickOptions.ByChapter = False
                Try

                    Dim clsProjectToText As New clsExportToText
                    clsProjectToText.ExportToText(cProject, PickOptions)
                    ' After the export, the export folder is opened rather than the file itself.
                    cFile.RunFile(cProject.ExportFolder)

                Catch ex As Exception
                    LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End If


        End If
    End Sub
    ''' <summary>
    ''' The program ends only when no editor windows block it.
    ''' </summary>
    Public Sub mnuConfirmExit_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuConfirmExit.Click
        Try
            If EditorWindowsOpenWarning() Then
                Exit Sub
            Else
                EndProgram()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' A cancelled prompt or non-numeric text makes CInt throw, and the Catch turns that into 0, so
    ''' the handler exits silently. Only 1 to 100 chapters are accepted: "12" adds twelve, while
    ''' "150" shows the limit message.
    ''' </summary>
    Public Sub mnuCreateChapters_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuChapterMultiNew.Click

        Dim NumNewChaps As Integer
        Try
            NumNewChaps = CInt(InputBox("How many chapters would you like to create?", , CStr(10)))
        Catch
            NumNewChaps = 0
        End Try

        If NumNewChaps <= 0 Then Exit Sub
        If NumNewChaps > 100 Then
            cLang.TransMsgBox("Please specify 100 chapters or less")
            Exit Sub
        End If

        If cProject.AddMultipleChaptersToProject(NumNewChaps) Then
            FillChapterList()
        End If

    End Sub
    ''' <summary>
    ''' Builds a zip for support. It saves the project, copies its file text with personal tag
    ''' contents replaced by placeholders, zips that copy, deletes the plain copy, and then adds the
    ''' settings file and the log to the same zip.
    ''' </summary>
    Public Sub mnuCreateDebug_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuCreateDebug.Click
        Dim clsBackup As New clsBackupProject
        Try

            Dim strPrjTxt As String = ""
            Dim strTagCollection As New Collection
            Dim colTagSaveErrors As New Text.StringBuilder

            If cProject.NotBlank Then SaveProject(True)

            cLog.AddWarning("Creating debug file")

            'remove any personal data from the debug file
            cFile.LoadTextFile(cProject.FileWithPath, strPrjTxt, False)
            ' ReplaceBetweenTags runs on the raw file text, so each tag pair is handled by its
            ' literal name and the saved project file itself is not changed.
            strPrjTxt = cHtml.ReplaceBetweenTags(strPrjTxt, "<desc>", "</desc>", "Description Removed")
            strPrjTxt = cHtml.ReplaceBetweenTags(strPrjTxt, "<title>", "</title>", "Title Removed")
            strPrjTxt = cHtml.ReplaceBetweenTags(strPrjTxt, "<bio>", "</bio>", "Bio Removed")
            strPrjTxt = cHtml.ReplaceBetweenTags(strPrjTxt, "<goals>", "</goals>", "Goals Removed")
            strPrjTxt = cHtml.ReplaceBetweenTags(strPrjTxt, "<wclog>", "</wclog>", "Goals Removed")
            strPrjTxt = cHtml.ReplaceBetweenTags(strPrjTxt, "<SceneContent>", "</SceneContent>", "Scene Content Removed")

            ' The debug text file sits next to the project file. A project named Novel.yw7 gives
            ' Novel_yw7.txt and then Novel_yw7.zip.
            Dim strDebugFile As String = cFile.FileWithoutExt(cProject.FileWithPath) & "_yw7.txt"
            Call cFile.WriteUnicodeForced(strDebugFile, strPrjTxt)

            cLog.AddWarning("Created debug file " & strDebugFile)

            Dim strZipfile As String = cFile.FileWithoutExt(strDebugFile) & ".zip"

            'do we have a problem with the original file?
            If Not clsBackup.BackupThisFile(strDebugFile, strZipfile, cFile.PathOnly(strDebugFile)) Then

                ' If zipping fails, the handler exits before the delete below, so the sanitised
                ' text file stays on disk for the user to send.
                cLang.TransMsgBox("Unable to zip the debug file. However, you can still zip and send @1@ manually.", MsgBoxStyle.ApplicationModal, "", strDebugFile)
                Exit Sub

            End If


            'delete the debug file (the zip file is the file to send to get help)
            cFile.EraseFile(strDebugFile)

            ' Once the zip exists, the settings file and the log are appended to the same archive
            ' with an empty path argument.
            cLog.AddWarning("Zipped debug file to " & strZipfile)

            'put in the config file (but we don't really need to - it's just extra security)
            clsBackup.BackupThisFile(cSettings.CurrentSettingsFile, strZipfile, "")
            cLog.AddWarning("Added " & cFile.FileOnly(cSettings.CurrentSettingsFile))

            'include the log 
            clsBackup.BackupThisFile(cLog.CurrentLogFilename, strZipfile, "")

            'Tell the user
            cLang.TransMsgBox("Your debug info has been stored in @1@ Note - all descriptions and notes have been removed from the debug file, and no scene content has been included.", MsgBoxStyle.ApplicationModal, "", strZipfile & vbCrLf)

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    ''' <summary>
    ''' Forwards to EditSelectedScene with no checks of its own.
    ''' </summary>
    Private Sub mnuEditSelectedScene_Click()
        Call EditSelectedScene()
    End Sub
    ''' <summary>
    ''' Follows the same pick-options, filename and exporter sequence as the text export, but with
    ''' the RTF exporter. Nothing is opened afterwards.
    ''' </summary>
    Public Sub mnuExportToRTF_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuExportToRTF.Click


        Dim PickOptions As New clsPickOpts()

        PickOptions.EnableAllPresets = True

        Dim frm As New frmPickChapters(cProject, PickOptions)
        If frm.ShowDialog() = DialogResult.OK Then

            Dim TargetFile As String = cFileSel.GetOutputFilename("Specify an .rtf file to export to", cProject.ExportFolder, "Exported Project.rtf", "*.rtf", Not cSettings.sGet("OverwriteExport", False))

            If TargetFile.Length > 0 Then
                PickOptions.OutputFilename = TargetFile
                PickOptions.ByChapter = False

                Try

                    Dim clsExport As New clsExportToRTFNew
                    clsExport.ExportToRTF(cProject, PickOptions)

                Catch ex As Exception
                    LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            End If

        End If

    End Sub
    Public Sub mnuGoogleGroup_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuGoogleGroup.Click
        ' Opens the project's public discussion group page through cWWW.
        cWWW.WebSiteVisit("http://groups.google.com/group/ywriter")
    End Sub
    ''' <summary>
    ''' Turns a .txt or .rtf outline into a new project. SaveAndContinue both asks the user and
    ''' saves. The current project is then cleared before the file picker opens, so cancelling the
    ''' picker returns with cProject empty.
    ''' </summary>
    Public Sub mnuImportSceneFile_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuImportSceneFile.Click

        Try

            'Are we ok to do this? If yes, close the current project. This will automatically save
            If SaveAndContinue("Importing an outline will save the current project and create a new one. Are you sure?") = False Then Exit Sub

            'Clear the current project
            cProject.Clear(True, True)

            '1. Get input filename
            Dim strTextFile As String = cFileSel.GetFile(MyComputer.FileSystem.SpecialDirectories.MyDocuments, "*.txt;*.rtf")
            If strTextFile = "" Then Exit Sub


            '3. Add file path to new project, with no chapters or scenes
            Dim strNewProject As String = GetNewProjectFile("")
            ' The new project file path comes from GetNewProjectFile. If CreateEmptyProject fails,
            ' the handler simply ends.
            If cProject.CreateEmptyProject(strNewProject) Then


                Dim strText As String = ""
                Dim isText As Boolean

                ' RTF is read as raw text and passed through a RichTextBox to get plain text.
                ' isText tells ImportOutlineToScenes which of the two sources the text came from.
                If strTextFile.ToLower.EndsWith(".rtf") Then
                    'if it is an rtf file, read it then convert
                    strText = cFile.ReadAsciiForcedF(strTextFile)
                    strText = cRTF.PassThroughRichTextBox(strText)

                    isText = False
                Else
                    Call cFile.ReadTextAuto(strTextFile, strText, False)
                    isText = True
                End If

                ' On failure, CloseProject saves whatever was built if the project is not empty,
                ' then clears it and shows the empty view.
                If ImportOutlineToScenes(cProject, strText, isText) Then
                    DisplayProject()
                Else
                    CloseProject()
                End If

            End If

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Releases the project lock only when ProjectIsLocked reports one. Any error here is logged
    ''' and never shown.
    ''' </summary>
    Private Sub UnlockProject()
        Try
            If ProjectIsLocked(cProject, cProject.FileWithPath) Then modLockUnlock.UnlockProject(cProject, cProject.FileWithPath)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Imports an older .yw3 project after the save prompt. The file picker starts in the most
    ''' recent folder with Project.yw3 as the suggested name, and the recent-files list is updated
    ''' after the import.
    ''' </summary>
    Public Sub mnuImportyWriter3_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuImportyWriter3.Click

        Try

            'Are we ok to do this? If yes, close the current project. This will automatically save
            TimerUpdate.Enabled = False
            If SaveAndContinue("Are you sure you want to import a yWriter3 project? (If you proceed, your current project will be saved first.)") = False Then Exit Sub
            Dim strProjFile As String
            strProjFile = cFileSel.GetFile(MRUFolder(), "Project.yw3", "Select the YW3 project you want to import", "*.yw3")
            If strProjFile = "" Then Exit Sub
            Call ImportYW3(strProjFile)
            UpdateRecent()


        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as the yw3 import, but the picker accepts both .yw4 and .ywc4 files.
    ''' </summary>
    Public Sub mnuImportyWriter4_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuImportyWriter4.Click

        Try

            'Are we ok to do this? If yes, close the current project. This will automatically save
            TimerUpdate.Enabled = False
            If SaveAndContinue("Are you sure you want to import a yWriter4 project? (If you proceed, your current project will be saved first.)") = False Then Exit Sub

            Dim strProjFile As String
            strProjFile = cFileSel.GetFile(MRUFolder(), "Project.yw4", "Select the YW4 project you want to import", "*.yw4;*.ywc4")
            If strProjFile = "" Then Exit Sub

            Call ImportYW4(strProjFile)
            UpdateRecent()

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub mnuRemoveScene_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuRemoveScene.Click, ctxRemoveSelected.Click
        RemoveSelectedScenes()
    End Sub
    ''' <summary>
    ''' Deletes every selected scene after confirmation. It needs a focused chapter and a current
    ''' scene above zero. Afterwards it saves the focused chapter, selects its first listed scene,
    ''' refreshes the scene display, flags a recount and quick-saves the project.
    ''' </summary>
    Private Sub RemoveSelectedScenes()
        Try
            Dim ChID As Integer = GetFocusedChapterID()
            If ChID <= 0 Then Exit Sub

            Dim ScID As Integer = CurrentScID
            If ScID <= 0 Then
                cLang.TransMsgBox("Select a scene first")
                Exit Sub
            End If

            If cLang.TransMsgBox("Remove selected scene(s) from your project?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            ' The IDs come from the list selection, so several scenes can be removed at once even
            ' though only CurrentScID was checked above.
            Dim colIDs As clsCollection(Of Integer) = GetSelectedSceneIDs(Me)

            For Each ScID In colIDs
                ' If the displayed scene is being deleted, CurrentScID is reset so
                ' DisplayCurrentScene does not look up a deleted scene.
                If CurrentScID = ScID Then CurrentScID = -1
                ' List rows are removed by their string key, and only when the newer scene list
                ' control is in use.
                If UseNewSceneList Then SJLScenes.Items.RemoveByKey(ScID.ToString)
                cProject.DeleteSceneByID(ScID) ' unused ScIDs are okay because everything's linked via ID now, not collection index
            Next

            cProject.ChapterByID(ChID).Save()

            ' Index 1 selects the first scene in the chapter, and only when the list still has
            ' any.
            If NumberScenesInList() > 0 Then SelectSceneAndShowByIndex(cProject.ChapterByID(ChID), 1)

            CurrentSceneNeedsRefresh = True
            DisplayCurrentScene()

            ProgressiveNeedsRecount = True

            cProject.QuickSave()
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub mnuEditChapter_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuEditChapter.Click, ctxChapEdit.Click
        Call EditSelectedChapter()
    End Sub

    ''' <summary>
    ''' Prints the full synopsis report with the tag and VP filters offered in the options.
    ''' </summary>
    Public Sub mnuFullSynopsis_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintFullSynopsis.Click
        Try
            Dim oPrintFullSynopsis As New clsPrintFullSynopsis(cProject)
            Dim vbwOptions As New clsPickOpts
            vbwOptions.EnableTagFilter = True
            vbwOptions.EnableVPFilter = True
            DoReport(oPrintFullSynopsis, vbwOptions, True)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' After the export, the project folder is opened.
    ''' </summary>
    Public Sub mnuExportNano_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuExportNano.Click
        Dim colRecs As New LibLorbeto.clsCollection(Of Integer)
        Dim PickOptions As New clsPickOpts
        Dim frm As New frmPickChapters(cProject, PickOptions)
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                LibYW7.modExportToNano.ExportNano(cProject, PickOptions)
                cFile.RunFile(cProject.ProjectPath)
            Catch ex As Exception
                LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try


        End If
    End Sub

    Public Sub mnuImportProject_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuImportProject.Click
        ImportWork()
    End Sub
    ''' <summary>
    ''' Imports a manuscript as a new project. The order is: confirm and save, close external
    ''' windows, close the project (stop if that fails), then ask frmImportWIP for the file, chapter
    ''' header and scene divider. The text is read according to the file extension and split into
    ''' chapters and scenes.
    ''' </summary>
    Private Sub ImportWork()
        Try
            'this is a wip

            Dim clsImport As New clsImportWorkInProgress

            Dim bSuccess As Boolean

            bSuccess = False    'we've not created it yet

            'save and close the current project
            If SaveAndContinue("Importing a work in progress will save the current project and create a new one. Are you sure?") = False Then Exit Sub

            CloseExternalWindows()
            If CloseProject() = False Then Exit Sub

            Dim frm As New frmImportWIP
            If frm.ShowDialog() = DialogResult.Cancel Then Exit Sub

            Dim strFile As String = frm.strImportFile
            Dim strChapterHeader As String = frm.strChapterHeader
            Dim strSceneDivider As String = frm.strSceneDivider

            Dim strText As String = ""

            ' The extension is lowercased, so "TXT" and "txt" both match. Any extension other than
            ' txt, rtf or docx leaves bSuccess False, and the project is cleared below.
            If cFile.ExtOnly(strFile).ToLower = "txt" Then

                cFile.ReadTextAuto(strFile, strText, False)
                bSuccess = clsImport.ExtractWorkInProgressFromText(cProject, strText, strChapterHeader, strSceneDivider)

            ElseIf cFile.ExtOnly(strFile).ToLower = "rtf" Then
                strText = cFile.ReadAsciiForcedF(strFile)
                strText = cRTF.PassThroughRichTextBox(strText)
                bSuccess = clsImport.ExtractWorkInProgressFromRTF(cProject, strText, strChapterHeader, strSceneDivider)
            ElseIf cFile.ExtOnly(strFile).ToLower = "docx" Then
                ' A .docx file is read into markup first, then split by the markup extractor.
                Dim clsReadDocX As New DocX.clsReadDocX
                strText = clsReadDocX.ReadFileToMarkup(strFile)

                bSuccess = clsImport.ExtractWorkInProgressFromMarkup(cProject, strText, strChapterHeader, strSceneDivider)
            End If

            If bSuccess Then

                ' If saving the imported project fails, the import is thrown away so an unsaved
                ' project is not shown.
                If SaveProject(True) = False Then cProject.Clear(True, True)
                DisplayProject()  'make sure we close all views
            Else
                cProject.Clear(True, True)  'make sure we close all views
                DisplayProject()
            End If


        Catch ex As Exception
            ' Any exception also discards the half-built project and redisplays it, so the views
            ' never show partial data.
            cProject.Clear(True, True)  'make sure we close all views
            DisplayProject()
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub mnuEditChar_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuEditChar.Click


        Call AddEditChars(cProject, True)

    End Sub
    Public Sub mnuEditScene_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuEditScene.Click, ctxEditSelected.Click
        EditCurrentScene()
    End Sub
    ''' <summary>
    ''' The editor tab is reset to -1 before opening, and a scene is edited only when a scene ID
    ''' above zero is focused.
    ''' </summary>
    Private Sub EditCurrentScene()
        cProject.CurrentEditorTab = -1
        Dim ScID As Integer = GetFocusedSceneId()
        If ScID > 0 Then EditScene(ScID, Nothing)
    End Sub
    Public Sub mnuExportDesc_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuExportDesc.Click
        Try
            Dim PickOptions As New clsPickOpts

            Dim frm As New frmPickChapters(cProject, PickOptions)
            If frm.ShowDialog() = DialogResult.OK Then
                ' The exporter returns the written file's path. An empty string means nothing was
                ' written, so nothing is opened.
                Dim strFile As String = ExportDescriptionsByChapter(cProject, PickOptions)
                If strFile.Length > 0 Then cFile.RunFile(strFile)
            End If
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub mnuExportHTML_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuExportHTML.Click
        Dim PickOpts As New clsPickOpts

        'the new export form will override this...
        PickOpts.EnableComments = True
        Dim pickForm As New frmPickChapters(cProject, PickOpts)
        If pickForm.ShowDialog() = DialogResult.OK Then
            ' An empty filename ends the handler before any export runs.
            Dim strFname As String = cFileSel.GetOutputFilename("Enter a filename", cProject.ExportFolder, "Exported Project.html", "*.HTML;*.HTM;*.YBHTM", Not cSettings.sGet("OverwriteExport", False))
            If strFname = "" Then Exit Sub
            PickOpts.OutputFilename = strFname

            Dim ExportHTM As New LibYW7.clsExportToHTML
            ExportHTM.ExportToHTML(cProject, PickOpts)
        End If

    End Sub
    Public Sub mnuExportOutline_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuExportOutline.Click
        Call LibYW7.modExportOutline.ExportOutline(cProject)
    End Sub

    ''' <summary>
    ''' Exports a timeline for the chosen characters. The key of each selected row is a character ID
    ''' and is collected into colRecs. Nothing is exported if the dialog is cancelled or no rows are
    ''' selected.
    ''' </summary>
    Public Sub mnuExportTimeline_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuExportTimeline.Click
        MsgBox("Select the character(s) you want to include in the timeline (Ctrl+click for multiple selection)")
        Dim colRecs As New LibLorbeto.clsCollection(Of Integer)

        Dim frmList As New frmListRecords(cProject, eRecord.ercharacter)
        Dim bOK As DialogResult = frmList.ShowDialog(False, eRecord.ercharacter)


        If bOK = DialogResult.OK Then
            If frmList.SJL.SelectedItems.Count > 0 Then
                For Each sjRow As clsRow In frmList.SJL.SelectedItems
                    colRecs.Add(CInt(sjRow.Key), "", Nothing, Nothing)
                Next
                LibYW7.modExportTimeline.ExportTimeline(cProject, colRecs)
            End If
        End If

    End Sub

    Public Sub mnuFileNew_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuChapterNew.Click, ctxChapNew.Click
        Try

            ' The new chapter gets its sort position and a quick save before the edit dialog
            ' opens, so it already exists in the project while being edited.
            Dim ChID As Integer = cProject.AddNewChapter
            UpdateChapterSortOrder(cProject)
            cProject.QuickSave()

            'need to edit BEFORE saving, because edit can be cancelled creating a blank chapter
            EditChapter(cProject, ChID, 0)
            SaveProject(False)

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region
#Region "Find"


    Public Sub ToolStripItemFindNext_Click(eventSender As Object, eventArgs As EventArgs) Handles ToolStripItemFindNext.Click
        ' Find Next always searches forward before running the shared find step.
        CurrentFind.Direction = SearchDirection.FindNext
        FindClicked()
    End Sub


    Public Sub ToolStripItemFind_Click(eventSender As Object, eventArgs As EventArgs) Handles ToolStripItemFind.Click
        ShowFind()
    End Sub
#End Region
End Class
