' Partial main-form code that sets which menu items are enabled each time a top-level menu opens,
' and handles several menu and button actions. Each DropDownOpening handler first disables every
' item under its menu, then re-enables items based on the current state of cProject: whether a
' project is open, its scene, chapter, character, location and item counts, and CurrentScID. The
' other handlers run reports through DoReport, build a language template from the program's forms,
' export the selected scenes to a separate project file, import text files as scenes, and save
' scene fields from the side panel. All of them read and write the shared cProject through its own
' methods.
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals

Partial Class frmMain
    Inherits Form

    ''' <summary>
    ''' Because the whole dropdown is disabled first, items only come back on when their condition
    ''' holds at the moment the menu opens. No item keeps a stale enabled state from an earlier
    ''' project or selection.
    ''' </summary>
    Private Sub mnuChar_DropDownOpening(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuChar.DropDownOpening

        ' Any runtime error is logged and control resumes at the exit label. Items not yet
        ' re-enabled when the error happened stay disabled for this opening.
        On Error GoTo Err_mnuChar_DropDownOpening

        modGlobals.cMenuSubs.DisableDropdownItems(mnuChar)

        ' With no project open, the whole Characters menu stays disabled.
        If Not cProject.IsEmpty Then
            mnuEditChar.Enabled = True
            AddNewCharToolStripMenuItem.Enabled = True

            If cProject.SceneCount > 0 Then
                mnuWordsPerCharacter.Enabled = True
                mnuScenesPerCharacter.Enabled = True
                PrintScenesPerCharacterToolStripMenuItem.Enabled = True
            End If

            If cProject.ChapterCount > 0 Then
                mnuPrintChapterNotes.Enabled = True
            End If

            If cProject.CharCount > 0 Then
                tsmCharReportsToolStripMenuItem.Enabled = True
                mnuPrintChar.Enabled = True
                AutomaticallyAddCharactersToScenesToolStripMenuItem.Enabled = True
                PrintCharactersPerTagToolStripMenuItem.Enabled = True
            End If

            ' Adding a character to a scene needs a current scene; an ID of zero or less means
            ' none is selected.
            If CurrentScID > 0 Then
                mnuAddCharToScene.Enabled = True
            End If
        End If

Exit_mnuChar_DropDownOpening:
        Exit Sub

Err_mnuChar_DropDownOpening:
        modGlobals.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)

        Resume Exit_mnuChar_DropDownOpening

    End Sub

    Private Sub mnuLocations_Click(sender As Object, e As EventArgs) Handles mnuLocations.Click
    End Sub

    ''' <summary>
    ''' Same pattern as the Characters menu. Adding a location only needs an open project, while the
    ''' reports and the automatic scene assignment need at least one location to exist.
    ''' </summary>
    Private Sub mnuLocations_DropDownOpening(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuLocations.DropDownOpening

        On Error GoTo Err_mnuLocations_DropDownOpening

        modGlobals.cMenuSubs.DisableDropdownItems(mnuLocations)

        If Not cProject.IsEmpty Then
            AddNewLocToolStripMenuItem.Enabled = True
            mnuAddLocation.Enabled = True

            If cProject.LocationCount > 0 Then

                tsmLocReportsToolStripMenuItem.Enabled = True
                mnuPrintLocationList.Enabled = True
                PrintScenesPerLocationToolStripMenuItem.Enabled = True
                AutomaticallyAddLocationsToScenesToolStripMenuItem.Enabled = True
                PrintLocationsPerTagToolStripMenuItem.Enabled = True
            End If

            ' Adding to the current scene only makes sense when a scene is selected (ID above
            ' zero).
            If CurrentScID > 0 Then
                mnuAddLocToCurrentScene.Enabled = True
            End If
        End If

Exit_mnuLocations_DropDownOpening:
        Exit Sub

Err_mnuLocations_DropDownOpening:
        modGlobals.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)

        Resume Exit_mnuLocations_DropDownOpening

    End Sub

    Private Sub mnuItems_Click(sender As Object, e As EventArgs) Handles mnuItems.Click
    End Sub

    ''' <summary>
    ''' Mirrors the Locations handler for items. Creation needs an open project, the item reports
    ''' need ItemCount above zero, and attaching to a scene needs CurrentScID above zero.
    ''' </summary>
    Private Sub mnuItems_DropDownOpening(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuItems.DropDownOpening
        On Error GoTo Err_mnuItems_DropDownOpening

        modGlobals.cMenuSubs.DisableDropdownItems(mnuItems)

        If Not cProject.IsEmpty Then
            mnuAddItem.Enabled = True
            AddNewItemToolStripMenuItem.Enabled = True

            If cProject.ItemCount > 0 Then
                tsmItemReportsToolStripMenuItem.Enabled = True
                mnuPrintItemList.Enabled = True
                PrintScenesPerItemToolStripMenuItem.Enabled = True
                AutomaticallyAddItemsToScenesToolStripMenuItem.Enabled = True
                PrintItemsPerTagToolStripMenuItem.Enabled = True
            End If

            If CurrentScID > 0 Then
                mnuAddItemToCurrentScene.Enabled = True
            End If
        End If

Exit_mnuItems_DropDownOpening:
        Exit Sub

Err_mnuItems_DropDownOpening:
        modGlobals.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)

        Resume Exit_mnuItems_DropDownOpening

    End Sub

    Private Sub mnuProject_Click(sender As Object, e As EventArgs) Handles mnuProject.Click
    End Sub

    ''' <summary>
    ''' During a save or a load nothing in the Project menu is enabled, not even New or Open. This
    ''' keeps a second project operation from starting while one is still running.
    ''' </summary>
    Private Sub mnuProject_DropDownOpening(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuProject.DropDownOpening

        On Error GoTo Err_mnuproject_dropdownopening

        modGlobals.cMenuSubs.DisableDropdownItems(mnuProject)

        If Not cProject.Saving AndAlso Not cProject.Loading Then
            mnuNewProj.Enabled = True
            mnuLoadProj.Enabled = True
            mnuOpenRecent.Enabled = True
            mnuConfirmExit.Enabled = True
            tsmLoadPrevProject.Enabled = True
            ImportFileToolStripMenuItem.Enabled = True
            mnuProjectWizard.Enabled = True

            If Not cProject.IsEmpty Then

                DisableDragOperationsToolStripMenuItem.Enabled = True
                OpenProjectFolderToolStripMenuItem.Enabled = True
                ImportDataToolStripMenuItem.Enabled = True
                mnuSaveAs.Enabled = True
                mnuSaveProj.Enabled = True
                mnuCloseProject.Enabled = True
                mnuSettings.Enabled = True
                ApplyOutlineToolStripMenuItem.Enabled = True

                ' Exporting and printing work on chapters, so they wait until the project has at
                ' least one.
                If cProject.ChapterCount > 0 Then
                    ToEbookToolStripMenuItem.Enabled = True
                    mnuExportData.Enabled = True
                    mnuPrintProject.Enabled = True
                    tsbExportToLaTeX.Enabled = True
                    mnuExportProj.Enabled = True
                End If

                ' Exporting selected scenes is offered only when the scene list has a selection.
                ' The same selection source is used later by
                ' ExportSelectedScenesToolStripMenuItem_Click.
                If yWriter7.MainFormSubs.modMainCutPaste.GetSelectedSceneIDs(Me).Count > 0 Then
                    ExportSelectedScenesToolStripMenuItem.Enabled = True
                End If
            End If
        End If

Exit_mnuproject_dropdownopening:
        Exit Sub

Err_mnuproject_dropdownopening:
        modGlobals.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)

        Resume Exit_mnuproject_dropdownopening

    End Sub

    Private Sub mnuTools_Click(sender As Object, e As EventArgs) Handles mnuTools.Click
    End Sub

    ''' <summary>
    ''' Unlike the other menus, several Tools entries are enabled whether or not a project is open.
    ''' Only the project-dependent ones are gated on cProject.
    ''' </summary>
    Private Sub mnuTools_DropDownOpening(ByVal Sender As Object, ByVal e As EventArgs) Handles mnuTools.DropDownOpening

        On Error GoTo Err_mnuTools_DropDownOpening

        modGlobals.cMenuSubs.DisableDropdownItems(mnuTools)

        ' The scene grid entry is hidden by default and is only shown further down, for an open
        ' project while running in the IDE.
        mnuSceneGrid.Visible = False

        mnuDebugMenu.Enabled = True
        mnuUIFont.Enabled = True
        mnuUIFontSize.Enabled = True
        mnuCheckVersion.Enabled = True
        CheckForBETAVersionToolStripMenuItem.Enabled = True
        GlobalVariablesToolStripMenuItem.Enabled = True
        EditCustomDictionaryToolStripMenuItem.Enabled = True
        tsmyWriterSettings.Enabled = True
        ThemeToolStripMenuItem.Enabled = True
        EnableExtraLoggingToolStripMenuItem.Enabled = True

        ' The explanatory tooltip is set on every opening and is cleared only when the storyboard
        ' is actually enabled. A disabled storyboard therefore always tells the user why.
        mnuStoryboard.ToolTipText = "Your project must contain at least one scene and one character"

        If cProject.IsEmpty Then
            mnuCreateDebug.Enabled = False
        Else

            tsmDailyLog.Enabled = True
            mnuBackupMenu.Enabled = True
            mnuCreateDebug.Enabled = True
            ProjectVariablesToolStripMenuItem.Enabled = True

            If cProject.SceneCount > 0 Then
                ForceWordcountToolStripMenuItem.Enabled = True
                mnuChart.Enabled = True
                mnuSceneList.Enabled = True
                mnuSceneGrid.Enabled = True
                mnuWordUsageCount.Enabled = True

                'Characters and scenes must exist for StoryBoard to work
                If cProject.CharCount > 0 Then
                    mnuStoryboard.Enabled = True
                    mnuStoryboard.ToolTipText = ""
                End If
            End If

            If cProject.ChapterCount > 0 Then
                mnuWordTarget.Enabled = True
            End If

            ' Visibility here is separate from Enabled. Inside the IDE the grid entry appears, and
            ' it is usable only if SceneCount is above zero.
            If LibLorbetoWin.cSubs.InIDE() Then
                mnuSceneGrid.Visible = True
            End If
        End If

Exit_mnuTools_DropDownOpening:
        Exit Sub

Err_mnuTools_DropDownOpening:
        modGlobals.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)

        Resume Exit_mnuTools_DropDownOpening

    End Sub

    ''' <summary>
    ''' Loads the character, item and location lists from the project, one FillAll call per record
    ''' type. A failure is logged, and lists not yet filled when the exception happened are left as
    ''' they were.
    ''' </summary>
    Private Sub FillSceneCharItemLocLists()

        Try
            cFill.FillAll(cProject, LibYW7.eRecord.Characters, SJLCharAll, False, True, True)
            cFill.FillAll(cProject, LibYW7.eRecord.Items, SJLItemsAll)
            cFill.FillAll(cProject, LibYW7.eRecord.Locations, SJLLocAll)
        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub MainMenu1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MainMenu1.ItemClicked

    End Sub

    ''' <summary>
    ''' Builds the chapter notes report for the current project and hands it to DoReport with
    ''' default pick options and True as the last argument.
    ''' </summary>
    Private Sub mnuPrintChapterNotes_Click(sender As Object, e As EventArgs) Handles mnuPrintChapterNotes.Click

        Try

            Dim cReport As New LibYW7.clsPrintChapterNotes(cProject)
            DoReport(cReport, New LibYW7.clsPickOpts, True)

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the chapter notes report, except DoReport receives False as its last argument.
    ''' </summary>
    Private Sub DailyWritingTargetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuDailyWritingTargetToolStripMenuItem.Click

        Try

            Dim cReport As New LibYW7.clsPrintDailyWritingTarget(cProject)
            DoReport(cReport, New LibYW7.clsPickOpts, False)

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Collects total words, words per hour and a start time from the user into a clsPickOpts, then
    ''' passes them to DoReport for the one-day worksheet.
    ''' </summary>
    Private Sub OneDayWritingWorksheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OneDayWritingWorksheetToolStripMenuItem.Click

        Try

            Dim cReport As New LibYW7.clsPrintOneDayWorksheet(cProject)
            Dim uOpts As New LibYW7.clsPickOpts

            'Get total words
            Try
                uOpts.TotalWords = CInt(InputBox("How many words do you want to write today?", , "3000"))
                If uOpts.TotalWords = 0 Then
                    Exit Sub
                End If
            Catch ex As Exception

            End Try

            'Get words per hour
            Try
                uOpts.PerHour = CInt(InputBox("How many words per hour?", , "500"))
                If uOpts.PerHour = 0 Then
                    Exit Sub
                End If
            Catch ex As Exception

            End Try

            'Check total/per hour stuff
            If uOpts.TotalWords / uOpts.PerHour > 24 Then
                Throw New Exception("Words per hour x 24 is less than the words you want to write in one day. Please try again with a higher words per hour or a lower total words.")
            End If

            'Get start time
            Try
                uOpts.StartTime = modGlobals.cGetTime.GetTime(New Date(1, 1, 1, 9, 0, 0), False, "Starting time")
            Catch ex As Exception

            End Try

            DoReport(cReport, uOpts, False)

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the language template and then opens the languages folder so the user can see the
    ''' result.
    ''' </summary>
    Private Sub CreateTemplatetxtFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateTemplatetxtFileToolStripMenuItem.Click
        Me.CreateLanguageTemplateFile()
        modGlobals.cFile.RunFile(modGlobals.cLang.LanguagesFolder)
    End Sub

    ''' <summary>
    ''' The template is rebuilt first so that ForceConformLanguageFiles works against the current
    ''' set of form texts. The folder is then opened.
    ''' </summary>
    Private Sub RewriteAllLanguageFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RewriteAllLanguageFilesToolStripMenuItem.Click
        Me.CreateLanguageTemplateFile()
        modGlobals.cLang.ForceConformLanguageFiles()
        modGlobals.cFile.RunFile(modGlobals.cLang.LanguagesFolder)
    End Sub

    ''' <summary>
    ''' Gathers the text of the main form and many dialogs into Languages/Template.txt under the
    ''' application folder. The folder is created if it is missing.
    ''' </summary>
    Private Sub CreateLanguageTemplateFile()

        Try

            modGlobals.cFile.MkMissingDir(IO.Path.Combine(LibLorbetoWin.App.App.Path, "Languages"))
            Dim tpltPath As String = IO.Path.Combine(IO.Path.Combine(LibLorbetoWin.App.App.Path, "Languages"), "Template.txt")

            ' The main form is written using the default for the third argument, and every later
            ' form passes False. The main form's call is therefore the only one that differs, and
            ' it runs first.
            modGlobals.cLang.FormToTemplateFile(Me, tpltPath)
            modGlobals.cLang.FormToTemplateFile(New frmBackupViewer(cProject), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmChart(cProject), tpltPath, False)
            ' Dialogs are constructed with placeholder arguments (chapter "1", IDs 1 and 0, empty
            ' font names, a fresh pick options object) only so their controls exist to be read.
            ' None of them is shown.
            modGlobals.cLang.FormToTemplateFile(New frmEditChapter(cProject, "1"), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmEditCharacter(cProject, 1, 1), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmEditItem, tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmEditLocation, tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmEditor(cProject, 0), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmEditorSettings(), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmGlobalReplace(cProject), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmHighlightColours(), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmImportWIP(), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmListRecords(cProject, LibYW7.eRecord.Characters), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmStoryBoard(cProject), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmPickChapters(cProject, New LibYW7.clsPickOpts), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmPickFont("", ""), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmProblemWords, tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmProjectWizard(), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmProjectSettings(cProject), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmSceneList(cProject), tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmWordCount, tpltPath, False)
            modGlobals.cLang.FormToTemplateFile(New frmWordTarget(cProject), tpltPath, False)

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Produces a standalone .yw7 file that holds only the selected scenes and the characters,
    ''' locations and items they use. It works by cloning the whole current project into a new
    ''' project and deleting everything else from the clone. The open project itself is never
    ''' modified.
    ''' </summary>
    Private Sub ExportSelectedScenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportSelectedScenesToolStripMenuItem.Click

        ' The export is refused while editor windows are open. This is presumably so unsaved
        ' editor text is not missing from the XML snapshot taken below.
        If EditorWindowsOpenWarning() Then Exit Sub

        Dim newProj As New LibYW7.clsProject
        Dim pData As String = ""
        Dim expF As String = cProject.ExportFolder

        modGlobals.cFile.MkMissingDir(expF)

        Dim expFilePath As String

        ' Seeding from the current time gives a three-digit suffix from 000 to 099. For example,
        ' Rnd() returning 0.437 gives Int(43.7) = 43 and the name ExportedScenes_043.yw7.
        Randomize(Now.ToOADate)
        expFilePath = IO.Path.Combine(expF, "ExportedScenes_" & Format(Int(Rnd() * 100), "000") & ".yw7")

        Dim newLIDs As New LibLorbeto.clsCollection(Of Integer)
        Dim newPIDs As New LibLorbeto.clsCollection(Of Integer)
        Dim newCIDs As New LibLorbeto.clsCollection(Of Integer)

        Dim tmpID As Integer
        Dim sID As String = ""
        Dim selScIDs As LibLorbeto.clsCollection(Of Integer) = yWriter7.MainFormSubs.modMainCutPaste.GetSelectedSceneIDs(Me)

        ' The whole current project, serialized as XML, is the source of the clone. Every record
        ' starts out present in newProj.
        pData = cProject.EntireProjectAsXML

        newProj.FileWithPath = expFilePath
        ' The clone is tied to the export path before loading, and CriticalSave then writes it
        ' there. Pruning happens only when that first save reports success; otherwise the method
        ' ends without a message.
        newProj.LoadProjectFromXML(newProj.ProjectPath, pData)
        If newProj.CriticalSave Then

            ' Every chapter is dropped from the clone. The loop counts down so that removing entry
            ' i does not shift the indices still to be visited, which start at 1.
            For i As Integer = newProj.ChapterCount To 1 Step -1
                tmpID = newProj.Chapters.ByIndex(i).ID
                newProj.RemoveChapterOnlyByID(tmpID)
            Next

            ' Loop all the project Scene IDs. Remove any scenes that are not selected
            For i As Integer = newProj.SceneCount To 1 Step -1
                tmpID = newProj.Scenes.SceneByIndex(i).ID
                If Not selScIDs.Contains(tmpID) Then
                    newProj.DeleteSceneByID(tmpID)
                End If
            Next

            'Find which chars, locations, and items are used by kept scenes and delete the rest
            For Each sc As LibYW7.clsScene In newProj.Scenes
                For cI As Integer = 1 To sc.CharCount
                    sID = sc.CharIDByIndex(cI)
                    If Not newCIDs.Contains(sID) Then
                        newCIDs.Add(sID, sID)
                    End If
                Next

                For lI As Integer = 1 To sc.LocationCount
                    sID = sc.LocationIDByIndex(lI)
                    If Not newLIDs.Contains(sID) Then
                        newLIDs.Add(sID, sID)
                    End If
                Next

                For iI As Integer = 1 To sc.ItemCount
                    sID = sc.ItemIDByIndex(iI)
                    If Not newPIDs.Contains(sID) Then
                        newPIDs.Add(sID, sID)
                    End If
                Next
            Next

            ' Characters not in the collected set are removed, iterating from the end for the same
            ' index-stability reason as above.
            For i As Integer = newProj.CharCount To 1 Step -1
                tmpID = newProj.Chars.CharByIndex(i).ID
                If Not newCIDs.Contains(tmpID) Then
                    newProj.DeleteCharByID(tmpID)
                End If
            Next

            For i As Integer = newProj.LocationCount To 1 Step -1
                tmpID = newProj.Locations.ByIndex(i).ID
                If Not newLIDs.Contains(tmpID) Then
                    newProj.DeleteLocationByID(tmpID)
                End If
            Next

            For i As Integer = newProj.ItemCount To 1 Step -1
                tmpID = newProj.Items.ByIndex(i).ID
                If Not newPIDs.Contains(tmpID) Then
                    newProj.DeleteItemByID(tmpID)
                End If
            Next

            ' Word logs are cleared so the exported file carries no writing history. The pruned
            ' clone is then saved over the file written earlier.
            newProj.ClearWordLogs()
            newProj.CriticalSave()

            ' Both last-project settings are written with the open project's path, not the
            ' exported file's path. The next launch therefore reopens the project the user is
            ' working in.
            cSettings.sSet("LastProjectFileV7", cProject.FileWithPath)
            cSettings.sSet("LastProjectLoadedV7", cProject.FileWithPath)

            modGlobals.cLang.TransMsgBox("Your exported scenes are contained in this file: @1@You can now import this file into another project.",, , {expFilePath & vbCrLf})

        End If

    End Sub

    ''' <summary>
    ''' Thin wrapper that delegates to RefreshChapterListNew2.
    ''' </summary>
    Private Sub RefreshChapterList2()
        Me.RefreshChapterListNew2()
    End Sub

    ''' <summary>
    ''' Updates every row of the chapter list in place from its chapter's data and redraws the list
    ''' once at the end, rather than once per row.
    ''' </summary>
    Private Sub RefreshChapterListNew2()

        ' The pending-refresh flag is cleared before the update runs. It therefore stays cleared
        ' even if the loop below fails partway.
        yWriter7.MainFormSubs.modMainDisplay.ChapterListNeedsRefreshing = False

        Dim fcID As Integer

        Try
            For Each l As LibLorbetoControls.CustomControls.clsRow In SJLChapters.Items
                ' Each row's Tag holds the chapter ID used to look up the chapter's current data.
                fcID = l.Tag
                Me.UpdateListItemFromChapterNew(l, fcID)
            Next
            SJLChapters.RedrawBody()

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Writes the goal, conflict and outcome boxes into the scene currently displayed in the tabs
    ''' and saves it.
    ''' </summary>
    Private Sub cmdSaveGoals_Click(sender As Object, e As EventArgs) Handles cmdSaveGoals.Click

        Dim scID As Integer = TabDisplayedScID

        If scID <= 0 Then Exit Sub

        ' colEditors is keyed by scene ID. If an editor window holds this scene, nothing is
        ' written and the user is told why.
        If colEditors.Contains(scID) Then
            modGlobals.cLang.TransMsgBox("This scene is already being edited. Cannot save changes.")
            Exit Sub
        End If

        Dim cSc As LibYW7.clsScene = cProject.SceneByID(scID)
        ' A displayed ID that no longer matches a scene in the project causes a silent return.
        If cSc Is Nothing Then Exit Sub

        cSc.Goal = txtGoal.Text
        cSc.Conflict = txtConflict.Text
        cSc.Outcome = txtOutcome.Text
        cSc.Save()

    End Sub

    ''' <summary>
    ''' Same checks as cmdSaveGoals_Click, but only the scene notes field is written and saved.
    ''' </summary>
    Private Sub cmdSaveSceneNotes_Click(sender As Object, e As EventArgs)

        Dim scID As Integer = TabDisplayedScID

        If scID <= 0 Then Exit Sub

        If colEditors.Contains(scID) Then
            modGlobals.cLang.TransMsgBox("This scene is already being edited. Cannot save changes.")
            Exit Sub
        End If

        Dim cSc As LibYW7.clsScene = cProject.SceneByID(scID)
        If cSc Is Nothing Then Exit Sub

        cSc.Notes = txtSceneNotes.Text
        cSc.Save()

    End Sub

    ''' <summary>
    ''' Same checks again, saving only the scene description from txtDesc.
    ''' </summary>
    Private Sub cmdSaveSceneDesc_Click(sender As Object, e As EventArgs)

        Dim scID As Integer = TabDisplayedScID

        If scID <= 0 Then Exit Sub

        If colEditors.Contains(scID) Then
            modGlobals.cLang.TransMsgBox("This scene is already being edited. Cannot save changes.")
            Exit Sub
        End If

        Dim cSc As LibYW7.clsScene = cProject.SceneByID(scID)
        If cSc Is Nothing Then Exit Sub

        cSc.DescText = txtDesc.Text
        cSc.Save()

    End Sub

    Private Sub tabSceneNotes_Click(sender As Object, e As EventArgs) Handles tabSceneNotes.Click
    End Sub

    ''' <summary>
    ''' Makes the scene title, description, notes, goal, conflict and outcome boxes read-only. Of
    ''' the save buttons, only cmdSaveGoals is disabled here. Errors are logged and shown to the
    ''' user.
    ''' </summary>
    Private Sub LockSceneEdits()

        Try

            With Me

                txtSceneNotes.ReadOnly = True
                txtDesc.ReadOnly = True
                txtSceneTitle.ReadOnly = True
                txtGoal.ReadOnly = True
                txtConflict.ReadOnly = True
                txtOutcome.ReadOnly = True

                cmdSaveGoals.Enabled = False

            End With

        Catch ex As Exception
            modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub mnuLocalise_Click(sender As Object, e As EventArgs) Handles mnuLocalise.Click
    End Sub

    ''' <summary>
    ''' Imports each chosen .txt or .rtf file as a new scene appended to the chapter that has focus.
    ''' The file name becomes the scene title.
    ''' </summary>
    Private Sub ScenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScenesToolStripMenuItem.Click

        Try

            Dim chID As Integer = FocusedChapterID()
            ' A chapter must have focus because every imported scene is added to it. Zero or a
            ' negative ID means none is focused, and the user is asked to pick one.
            If chID <= 0 Then
                modGlobals.cLang.TransMsgBox("Select a chapter first")
                Exit Sub
            End If

            modGlobals.cLang.TransMsgBox("Select one or more txt/rtf files, and yWriter will add their content to the selected chapter as new scenes.",, , {vbCrLf})

            Dim cSc As LibYW7.clsScene
            Dim fileData As String = ""
            ' The file picker opens in the project folder and filters to TXT and RTF files.
            ' Returned paths are indexed from 1.
            Dim files As LibLorbeto.clsCollection(Of String) = modGlobals.cFileSel.GetFiles(cProject.ProjectPath, "Select one or more txt/rtf files", "*.TXT;*.RTF")
            Dim fp As String = ""
            If files.Count > 0 Then
                For i As Integer = 1 To files.Count
                    fp = files(i)
                    If Not fp = "" Then
                        cSc = New LibYW7.clsScene
                        ' The title is the bare file name, for example "notes/Opening.rtf" becomes
                        ' "Opening".
                        cSc.Title = modGlobals.cFile.FileOnly(modGlobals.cFile.FileWithoutExt(fp))
                        ' RTF is read as raw text, run through a rich text box, and then converted
                        ' into the program's markup. Any other file is read with automatic
                        ' encoding detection and stored as markup unchanged.
                        If fp.ToLower.EndsWith(".rtf") Then
                            fileData = modGlobals.cFile.ReadAsciiForcedF(fp)
                            fileData = modGlobals.cRTF.PassThroughRichTextBox(fileData)
                            cSc.Markup = modGlobals.cRTF.RTFToMarkup(fileData)
                        Else
                            modGlobals.cFile.ReadTextAuto(fp, fileData, False)
                            cSc.Markup = fileData
                        End If
                        ' The scene is attached to the project and chapter before it is saved.
                        cProject.AddSceneToProjectAndChapter(cSc, chID)
                        cSc.Save()
                    End If
                Next
                ' The word count log is updated once after all files are imported, not once per
                ' scene.
                cProject.UpdateWCLog()
            End If

        Catch ex As Exception
            modShowError.LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the key of the chapter list row at the given position.
    ''' </summary>
    Private Function ChapterListItemID(ListIndex As Integer) As Integer
        Return SJLChapters.Items.ByIndex(ListIndex).Key
    End Function

End Class
