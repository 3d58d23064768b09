' Menu handlers for the main form: preset and repeat searches, global replace, importing and
' loading projects, language switching, the scene list window, new projects, printed reports and
' chapter removal. Each search preset goes through StartNewSearch, which stores its options in
' CurrentFind so that Find Previous can reuse them. Handlers that replace the open project first
' call SaveAndContinue and stop when it returns False. Reports are built the same way each time: a
' print object for cProject, a clsPickOpts describing what to include, then DoReport. Follow-up
' work is requested through shared flags such as CurrentSceneNeedsRefresh,
' ProgressiveNeedsRefreshing and ChapterListNeedsRefill rather than by refreshing directly.
Imports System.IO
Imports System.Reflection
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbeto.SJFind
Imports LibYW7
Imports LibLorbetoWin.Globals
Imports yWriter7.MainFormSubs
Imports yWriter7.YWSubs

Partial Friend Class frmMain
    Inherits Form

#Region "Find"

    ''' <summary>
    ''' Builds a fresh FindOptions for a plain downward find and makes it the shared CurrentFind, so
    ''' later repeat searches such as Find Previous use these options. cFind is prepared before
    ''' DoFind runs the first search.
    ''' </summary>
    Private Sub StartNewSearch(Searchstring As String, Sensitive As Boolean, WholeWord As Boolean, UseRegex As Boolean)

        ' Runs before CurrentFind is replaced, so the old search is reset first.
        ResetFind()

        CurrentFind = New FindOptions With {
            .EnteredSearchString = Searchstring,
            .WholeWord = WholeWord,
            .UseRegex = UseRegex,
            .Sensitive = Sensitive,
            .FindType = FindType.Find,
            .Direction = SearchDirection.Down
        }
        cFind.SetupSearch(CurrentFind, True)

        DoFind()

    End Sub


    Public Sub mnuFindAs_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindAs.Click
        ' The leading period and the spaces are part of the search text. Matching is
        ' case-sensitive and not whole-word, so "ing " also matches the end of any longer word
        ' followed by a space.
        StartNewSearch(". As ", True, False, False)
    End Sub

    Public Sub mnuFindIng_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindIng.Click
        StartNewSearch("ing ", True, False, False)
    End Sub

    Public Sub mnuFindLooked_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindLooked.Click
        StartNewSearch("looked", True, False, False)
    End Sub

    Public Sub mnuFindLy_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindLy.Click
        StartNewSearch("ly ", True, False, False)
    End Sub

    ''' <summary>
    ''' Reuses the options of the last search and only changes the direction, so CurrentFind must
    ''' already be set. Direction stays Up until StartNewSearch sets it back to Down.
    ''' </summary>
    Public Sub mnuFindPrev_Click(eventSender As Object, eventArgs As EventArgs) Handles ToolStripItemFindPrev.Click
        CurrentFind.Direction = SearchDirection.Up
        FindClicked()
    End Sub

    Public Sub mnuFindSuddenly_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindSuddenly.Click
        StartNewSearch("Suddenly", True, True, False)
    End Sub

    Public Sub mnuFindThen_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindThen.Click
        ' Among the presets here, only "then" is searched case-insensitively; all others pass
        ' Sensitive as True.
        StartNewSearch("then", False, True, False)
    End Sub

    Public Sub mnuFindMuttered_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindMuttered.Click
        StartNewSearch("muttered", True, True, False)
    End Sub

    Public Sub mnuFindTurned_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindTurned.Click
        StartNewSearch("turned", True, True, False)
    End Sub

    Public Sub mnuFindGlanced_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindGlanced.Click
        StartNewSearch("glanced", True, True, False)
    End Sub

    ''' <summary>
    ''' The dialog works directly on cProject. The refresh flag is set whatever the dialog result,
    ''' and errors are only logged, not shown.
    ''' </summary>
    Public Sub mnuGlobalReplace_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuGlobalReplace.Click
        Try
            Dim dlg As New frmGlobalReplace(cProject)
            dlg.ShowDialog()
            CurrentSceneNeedsRefresh = True
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Disables TimerUpdate before asking anything. An empty name from the file prompt means it was
    ''' cancelled, so nothing is imported and the recent list is not updated.
    ''' </summary>
    Public Sub mnuImportyWriter2_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuImportyWriter2.Click

        Try

            TimerUpdate.Enabled = False

            If SaveAndContinue("Are you sure you want to import a yWriter2 project? (If you proceed, your current project will be saved first.)") Then

                Dim fname = cFileSel.AskForFilename("Select your yWriter2 project", MyComputer.FileSystem.SpecialDirectories.MyDocuments, "*.yw2")

                If fname.Length > 0 Then
                    ImportYW2(fname)
                    UpdateRecent()
                End If

            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' The menu item's Tag holds the language index. After the language is set, every open form is
    ''' translated, not just this one, and then the menu tick is moved to the chosen item.
    ''' </summary>
    Public Sub mnuLanguage_Click(eventSender As Object, eventArgs As EventArgs)

        Try

            cSubs.BusyMouse()

            Dim ChosenLangIndex = CInt(CType(eventSender, ToolStripMenuItem).Tag)
            cLang.SetLanguage(ChosenLangIndex)
            For i = 0 To Application.OpenForms.Count - 1
                cLang.TranslateForm(Application.OpenForms(i))
            Next
            TickLangMenu(ChosenLangIndex)

            cSubs.NormalMouse()

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Unchecks every language item and checks the one whose Tag equals index. The setting "LangID"
    ''' stores the item's Text, not the index. If several items share the index, each is checked and
    ''' the last one's text is the one saved.
    ''' </summary>
    Private Sub TickLangMenu(index As Integer)

        Try
            For Each dropdownitem As ToolStripMenuItem In mnuChooseLang.DropDownItems
                dropdownitem.Checked = False
                If CInt(dropdownitem.Tag) = index Then
                    dropdownitem.Checked = True
                    cSettings.sSet("LangID", dropdownitem.Text)
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Keeps one shared scene list window. It is built with cProject on first use; later clicks
    ''' refill the existing window instead of creating another. A hidden window is shown and given a
    ''' DoEvents pass to draw, while a visible one is only brought to the front.
    ''' </summary>
    Public Sub mnuSceneList_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuSceneList.Click

        Try

            If ExternalSceneList Is Nothing Then
                ExternalSceneList = New frmSceneList(cProject)
            Else
                ExternalSceneList.FillList()
            End If

            If ExternalSceneList.Visible = False Then
                ExternalSceneList.Show()
                cDelay.DoEvents()
            Else
                ExternalSceneList.BringToFront()
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Opens the file prompt in the most recent folder and remembers the chosen folder. Because the
    ''' extension is lowercased, "Book.YW6" gives "yw6" and loads directly. Files of version 4 or
    ''' lower need the user to confirm before they are imported. UpdateRecent runs even when the
    ''' file prompt is cancelled.
    ''' </summary>
    Public Sub mnuLoadProj_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuLoadProj.Click

        Try

            If SaveAndContinue("") Then

                Dim fName = cFileSel.GetFile(MRUFolder(), "My Project.yw7", "Select a yWriter project file", "yWriter Projects|*.yw7;*.yw6;*.yw5;*.yw4;*.yw3;*.yw2")
                If fName <> "" Then

                    SetMRUFolder(cFile.PathOnly(fName))

                    Select Case cFile.ExtOnly(fName).ToLower
                        Case "yw7", "yw6", "yw5"
                            LoadProject(fName, True)
                        Case Else
                            If MsgBox("Importing an older project file means you'll need to save it as a YW7 project. Proceed?", vbYesNo) = vbYes Then
                                ' Only yw4, yw3 and yw2 have importers. Any other extension is
                                ' confirmed but then does nothing.
                                Select Case cFile.ExtOnly(fName).ToLower
                                    Case "yw4"
                                        ImportYW4(fName)
                                    Case "yw3"
                                        ImportYW3(fName)
                                    Case "yw2"
                                        ImportYW2(fName)
                                End Select
                            End If
                    End Select

                End If

                UpdateRecent()

            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Any error while opening help is ignored without logging.
    ''' </summary>
    Public Sub mnuManual_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuManual.Click
        Try
            cHelp.ShowHelp()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An ID of zero or less means no chapter has focus, so nothing changes. Setting the marker
    ''' only flags the progressive view for refresh, and ProcessQueueIfIdle decides when that work
    ''' runs.
    ''' </summary>
    Public Sub mnuMarkStartMiddle_Click(eventSender As Object, eventArgs As EventArgs) Handles ctxChapMarkMiddle.Click

        Try

            Dim ChapterID = GetFocusedChapterID()
            If ChapterID <= 0 Then Exit Sub

            cProject.StartMiddleChID = ChapterID
            ProgressiveNeedsRefreshing = True
            ProcessQueueIfIdle()

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Works the same way as the middle marker but sets StartEndChID.
    ''' </summary>
    Public Sub mnuMarkStartEnd_Click(eventSender As Object, eventArgs As EventArgs) Handles ctxChapMarkEnd.Click

        Try

            Dim ChapterID = GetFocusedChapterID()
            If ChapterID <= 0 Then Exit Sub

            cProject.StartEndChID = ChapterID
            ProgressiveNeedsRefreshing = True
            ProcessQueueIfIdle()


        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Flips Unused on each selected scene separately and saves each one right away. With one used
    ''' and one unused scene selected, the two swap states rather than both ending the same.
    ''' </summary>
    Public Sub mnuMarkScenesUnused_Click(eventSender As Object, eventArgs As EventArgs)

        Try

            Dim SelectedIDs = GetSelectedSceneIDs(Me)
            For Each ID As Integer In SelectedIDs
                cProject.SceneByID(ID).Unused = Not cProject.SceneByID(ID).Unused
                cProject.SceneByID(ID).Save()
            Next

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Sub mnuNewProj_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuNewProj.Click
        NewProj()
    End Sub

    ''' <summary>
    ''' Clears the current project, writes the empty project as XML to the new file and reads it
    ''' back with LoadProjV7. The display is refreshed only when both the write and the load
    ''' succeed. By then the old project has already been cleared either way.
    ''' </summary>
    Private Sub NewProj()

        Try

            If SaveAndContinue("") Then

                cProject.Clear(True, True)

                Dim fName = GetNewProjectFile("")

                Dim s = cProject.EntireProjectAsXML()
                If cFile.WriteUnicodeForced(fName, s) Then
                    If cProject.LoadProjV7(fName) Then
                        DisplayProject()
                    End If
                End If

            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' The eRecord value chooses which list PrintList prints: characters here, and items and
    ''' locations in the next two handlers.
    ''' </summary>
    Public Sub mnuPrintChar_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintChar.Click

        Try
            PrintList(cProject, eRecord.Characters)
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Sub mnuPrintItemList_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintItemList.Click

        Try
            PrintList(cProject, eRecord.Items)
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Sub mnuPrintLocationList_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintLocationList.Click

        Try
            PrintList(cProject, eRecord.Locations)
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Sends only the selected scenes to the report, through colPickedScIDs. Like the chapter and
    ''' status reports, it passes False to DoReport. The handlers that leave the selection to the
    ''' pick options pass True.
    ''' </summary>
    Public Sub mnuPrintScene_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintScene.Click

        Try

            Dim T As New clsPrintScene(cProject)
            Dim O As New clsPickOpts()

            Dim IDs = GetSelectedSceneIDs(Me)
            If IDs.Count > 0 Then
                For Each ID As Integer In IDs
                    O.colPickedScIDs.Add(ID, "", Nothing, Nothing)
                Next
                DoReport(T, O, False)
            Else
                MsgBox("Select one or more scenes first")
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Sub mnuPrintSummary_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintSummary.Click

        Try
            Dim T As New clsPrintSummary(cProject)
            ' Both the tag filter and the viewpoint filter are enabled, the same options the
            ' synopsis and whole-project reports use.
            Dim pickOpts As New clsPickOpts() With {.EnableTagFilter = True, .EnableVPFilter = True}
            DoReport(T, pickOpts, True)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves five status items. Each item's Tag gives the status number that the work
    ''' schedule is limited to.
    ''' </summary>
    Public Sub mnuPrintOnStatus_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintOnStatus0.Click, mnuPrintOnStatus1.Click, mnuPrintOnStatus2.Click, mnuPrintOnStatus3.Click, mnuPrintOnStatus4.Click

        Try
            Dim status = CInt(CType(eventSender, ToolStripMenuItem).Tag)
            Dim T As New clsPrintWorkSchedule(cProject)
            Dim pickOpts As New clsPickOpts() With {.OnlyThisStatus = status}
            DoReport(T, pickOpts, False)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Sub mnuPrintSynopsis_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintSynopsis.Click
        Dim T As New clsPrintBriefSynopsis(cProject)
        Dim pickOpts As New clsPickOpts() With {.EnableTagFilter = True, .EnableVPFilter = True}
        DoReport(T, pickOpts, True)
    End Sub

    ''' <summary>
    ''' Writes the pending log actions before and after the wizard, each in its own Try, so a
    ''' logging failure does not stop the wizard. The new project is built from the sample project's
    ''' XML at version 7. The wizard's author, title and path are then applied, and the result is
    ''' saved.
    ''' </summary>
    Public Sub mnuProjectGen_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuProjectWizard.Click
        Try
            Try
                cLog.WriteActionsToLog()
            Catch ex As Exception
                LogAndShow(ex, MethodBase.GetCurrentMethod())
            End Try
            If SaveAndContinue("") Then
                cLog.AddWarning("Running New Project Wizard")
                Dim dlgNewProject As New frmProjectWizard()
                If dlgNewProject.ShowDialog = DialogResult.Cancel Then
                    cLog.AddAction("Project wizard cancelled")
                Else
                    cLog.AddAction("Project wizard completed")
                    If CloseProject() Then
                        cLog.AddAction("Current project closed")
                        ' The file name comes from the title after CleanString. For a folder
                        ' "D:\Books" and a title that cleaning leaves as "My Book", the result is
                        ' "D:\Books\My Book.yw7".
                        Dim filename = dlgNewProject.txtProjTitle.Text
                        cFile.CleanString(filename)
                        Dim ext As String = ".yw7"
                        filename = Path.Combine(dlgNewProject.txtProjectpath.Text, filename & ext)
                        cLog.AddAction($"Attempting to create project {filename}")
                        ' Refuses any folder where a *.yw7 file is found. The current project has
                        ' already been closed at this point, so after a refusal no project is
                        ' open.
                        If cFile.FileExists(Path.Combine(cFile.PathOnly(filename), "*.yw7")) Then
                            cLog.AddAction("User tried to re-use an existing project folder. New Project Wizard cancelled.")
                            cLang.TransMsgBox("You can't create a project in that folder - there's already one there. Please try again.")
                        Else
                            cProject.UpdateFromXML(SampleProject().EntireProjectAsXML(), 7)
                            cProject.AuthorName = dlgNewProject.txtAuthor.Text
                            cProject.Title = dlgNewProject.txtProjTitle.Text
                            cProject.FileWithPath = filename
                            If SaveProject(True) = True Then
                                cLog.AddAction($"Saved new project {filename}")
                                cLang.TransMsgBox("Hint: start by adding one or more chapters, then add one or more scenes.")
                            Else
                                cLog.AddAction($"Error trying to save new project {filename}")
                            End If
                        End If
                    End If
                End If
            End If
            Try
                cLog.WriteActionsToLog()
            Catch ex As Exception
                LogAndShow(ex, MethodBase.GetCurrentMethod())
            End Try
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' The recent-file item's Tag holds the full project path, which is loaded only after the
    ''' current project has been saved or the user agrees to continue.
    ''' </summary>
    Public Sub mnuRecent_Click(eventSender As Object, eventArgs As EventArgs)
        Try
            If SaveAndContinue("") = False Then
                Exit Sub
            End If
            Dim fname As String = CStr(CType(eventSender, ToolStripMenuItem).Tag)
            LoadProject(fname, True)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' The chapter picker fills O. An empty path from SaveSynopsis means nothing was saved. If the
    ''' returned file exists, its folder is opened; if it does not, the user is told the save
    ''' failed.
    ''' </summary>
    Public Sub mnuSaveSynopsis_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuSaveSynopsis.Click

        Try

            Dim O As New clsPickOpts
            If New frmPickChapters(cProject, O).ShowDialog() = DialogResult.OK Then
                Dim Fn = SaveSynopsis(cProject, O)
                If Fn.Length > 0 Then
                    If cFile.FileExists(Fn) Then
                        cFile.RunFile(cFile.PathOnly(Fn))
                    Else
                        MsgBox("Failed to save synopsis. Ensure you have permission to save to the chosen folder.")
                    End If
                End If
            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Selected chapters go to colPickedChIDs, and cancelling the setup dialog prints nothing.
    ''' SceneTextOnly is the reverse of "include all": leaving that box unchecked prints only scene
    ''' text.
    ''' </summary>
    Public Sub mnuPrintSelectedChapters_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintSelectedChapters.Click
        Try

            Dim T As New clsPrintChapter(cProject)
            Dim O As New clsPickOpts()

            Dim IDs = GetSelectedChapterIDs(Me)
            If IDs.Count > 0 Then

                For Each ID As Integer In IDs
                    O.colPickedChIDs.Add(ID, "", Nothing, Nothing)
                Next

                Dim SetupForm As New frmChapterPrintSetup

                If SetupForm.ShowDialog() = DialogResult.OK Then
                    O.SceneTextOnly = Not SetupForm.chkIncludeAll.Checked
                    O.PrintSceneTitles = SetupForm.chkSceneTitles.Checked

                    DoReport(T, O, False)
                End If

            Else
                MsgBox("Select one or more chapters first.")
            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Public Sub mnuPrintProject_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintProject.Click

        Try

            Dim T As New clsPrintProject(cProject)
            Dim pickOpts As New clsPickOpts() With {.EnableTagFilter = True, .EnableVPFilter = True,
                                                      .SceneTextOnly = AskIfSceneTextOnly()}
            DoReport(T, pickOpts, True)

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Default pick options, with no filters switched on beforehand.
    ''' </summary>
    Public Sub mnuPrintSceneCards_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrintSceneCards.Click
        Try

            Dim T As New clsPrintSceneIndexCards(cProject)
            Dim pickOpts As New clsPickOpts

            DoReport(T, pickOpts, True)

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub mnuRemoveChapter_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuRemoveChapter.Click
        RemoveSelectedChapters()
    End Sub

    ''' <summary>
    ''' Takes a full backup after the user confirms, before reading the selection, so the backup is
    ''' made even when no chapter is selected. The project is saved and the chapter list flagged for
    ''' refill only when at least one chapter was removed.
    ''' </summary>
    Private Sub RemoveSelectedChapters()

        Try

            If cLang.TransMsgBox("This will remove the selected chapter(s) from your project, moving their scenes to the Trash chapter. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            DoCompleteBackup(True)
            Dim SelectedIDs = GetSelectedChapterIDs(Me)
            If SelectedIDs.Count > 0 Then
                For Each ID As Integer In SelectedIDs
                    ' Each selected chapter is deleted by ID, and its title is logged afterwards.
                    cProject.DeleteChapterANDScenesByID(ID)
                    cLog.AddAction($"Removed chapter {cProject.ChapterByID(ID).Title}")
                Next
                SaveProject(False)
                ChapterListNeedsRefill = True
            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

End Class
