' These are main-form handlers that keep the location lists and scene rows in step after a
' location is saved, export or import characters, locations and items as XML in the project's
' export folder, and run HTML reports through DoReport, either with a tag picker or with a chapter
' picker. FillFTPDropDowns builds one backup submenu entry per configured FTP site, and
' BackupToFTP uses the clicked entry's Tag to pick the site. External RTF editing takes two steps:
' one handler flags the scene and launches the file, and the other reloads the scene only after
' that file is closed. The menu-opening handlers first disable every dropdown item, then re-enable
' items according to the project's contents and the current selection.
Imports LibLorbeto.XMLClasses
Imports LibLorbeto
Imports LibLorbeto.SJFile
Imports LibLorbeto.Globals
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.Globals.modGlobals
Imports LibYW7
Imports LibYW7.modGlobals
Imports LibYW7.modVariables
Imports LibLorbetoControls
Imports LibYW7.clsReportFormat
Imports System.Runtime.CompilerServices
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports LibLorbeto.Globals.modGlobals
Imports LibLorbetoControls.clsControls
Imports LibYW7.modGlobals.clsReportFormat
Imports LibLorbetoControls.Globals
Imports LibLorbetoWin.CoffeeCupScrivenerOptions
Imports yWriter7.MainFormSubs
Imports LibLorbetoWin.FTPUpload
Imports LibLorbetoWin.modShowError
Imports LibLorbeto.clsXML
Imports LibYW7.modGlobals.modTranslation
Imports LibLorbeto.clsShowError
Imports LibLorbeto.clsLogError
Imports LibLorbeto.clsMRU
Imports LibLorbeto.clsSettings
Imports LibLorbeto.clsValues

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes every on-screen view of a location after location ID has been saved. List rows are
    ''' keyed by the ID as a string, so ID 7 updates row "7". SJLLocUsed is checked for the key
    ''' before it is changed, but SJLLocAll is indexed directly, so it is expected to hold every
    ''' location. Column 1 shows the AKA text. Exceptions are logged, not shown.
    ''' </summary>
    Private Sub SavedLocation(ID As Integer)
        Try
            Dim cLoc As clsLocation = cProject.LocationByID(ID)
            Dim sKey As String = CStr(ID)
            If SJLLocUsed.Items.ContainsKey(sKey) Then
                SJLLocUsed.Items(sKey).Text = cLoc.Title
                SJLLocUsed.Items(sKey).Cells(1).Text = cLoc.AKA
            End If
            SJLLocAll.Items(sKey).Text = cLoc.Title
            SJLLocAll.Items(sKey).Cells(1).Text = cLoc.AKA
            Dim cScene As clsScene
            ' Each scene row's Key is a scene ID, and only scenes that reference this location are
            ' rebuilt. The grid is redrawn once after the loop instead of once per row.
            For Each row As clsRow In SJLScenes.Items
                cScene = cProject.SceneByID(CInt(row.Key))
                If cScene.ContainsLocID(ID) Then
                    UpdateListItemFromSceneNew(row, cScene.ID, False)
                End If
            Next
            SJLScenes.DrawGrid()
            ' The project location list is refilled only while its tab is selected. txtLocDesc.Tag
            ' holds the ID of the location whose description is being edited, which is how the
            ' check below finds out whether this location is open.
            If TabControlMain.SelectedIndex = TabProjectLoc.TabIndex Then FillProjectLocSJList()
            ' If it is currently being edited, get a new copy
            If CInt(txtLocDesc.Tag) = ID Then
                FillLocDescText(ID)
            End If
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the font-size dialog and, only when it returns OK, applies cUIFont.UIFont to every
    ''' form in Application.OpenForms, not just this one.
    ''' </summary>
    Private Sub SetUserInterfaceFontSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles mnuUIFontSize.Click
        Try
            Dim frm As New frmSetFontSize
            If frm.ShowDialog() = DialogResult.OK Then
                ' when changing the UI font size, all open forms are to be resized, since labels may have changed font size
                For Each f As Form In Application.OpenForms
                    cFormFont.SetFormFont(f, cUIFont.UIFont, True)
                Next
            End If
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the version label in the status strip starts an update check.
    ''' </summary>
    Private Sub tssVersion_Click(sender As Object, e As EventArgs) Handles tssVersion.Click
        CheckForUpdate(False, False)
    End Sub

    ''' <summary>
    ''' When the storyboard form raises ClosedForm, the main form disposes of its storyboard.
    ''' </summary>
    Sub StoryBoard_ClosedForm() Handles Storyboard.ClosedForm
        DisposeOfStoryBoard()
    End Sub

    ''' <summary>
    ''' MkMissingDir creates the export folder if needed before the XML file is written. On success
    ''' the folder is opened with RunFile so the user can see ExportedCharacters.xml. A False result
    ''' and an exception both end in a message box, and the exception text is shown rather than
    ''' logged.
    ''' </summary>
    Private Sub tsmExportChar_Click(sender As Object, e As EventArgs) Handles tsmExportChar.Click
        Try
            Dim sExportFolder As String = cProject.ExportFolder
            LibLorbetoWin.Globals.modGlobals.cFile.MkMissingDir(sExportFolder)
            Dim sFilepath As String = IO.Path.Combine(sExportFolder, "ExportedCharacters.xml")
            If ExportCharacters(cProject, sFilepath) Then
                LibLorbetoWin.Globals.modGlobals.cFile.RunFile(sExportFolder)
                MsgBox("Your characters have been exported to ExportedCharacters.xml")
            Else
                MsgBox("Export failed. Check the program's log file for more.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the character export, but for locations, and writes
    ''' ExportedLocations.xml in the project's export folder.
    ''' </summary>
    Private Sub tsmExportLocations_Click(sender As Object, e As EventArgs) Handles tsmExportLocations.Click
        Try
            Dim sExportFolder As String = cProject.ExportFolder
            LibLorbetoWin.Globals.modGlobals.cFile.MkMissingDir(sExportFolder)
            Dim sFilepath As String = IO.Path.Combine(sExportFolder, "ExportedLocations.xml")
            If ExportLocations(cProject, sFilepath) Then
                LibLorbetoWin.Globals.modGlobals.cFile.RunFile(sExportFolder)
                MsgBox("Your locations have been exported to ExportedLocations.xml")
            Else
                MsgBox("Export failed. Check the program's log file for more.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the other exports, but for items, writing ExportedItems.xml. This
    ''' handler has no Try block.
    ''' </summary>
    Private Sub tsmExportItems_Click(sender As Object, e As EventArgs) Handles tsmExportItems.Click
        Dim sExportFolder As String = cProject.ExportFolder
        LibLorbetoWin.Globals.modGlobals.cFile.MkMissingDir(sExportFolder)
        Dim sFilepath As String = IO.Path.Combine(sExportFolder, "ExportedItems.xml")
        If ExportItems(cProject, sFilepath) Then
            LibLorbetoWin.Globals.modGlobals.cFile.RunFile(sExportFolder)
            MsgBox("Your items have been exported to ExportedItems.xml")
        Else
            MsgBox("Export failed. Check the program's log file for more.")
        End If
    End Sub

    ''' <summary>
    ''' The file dialog opens in the export folder, so a file written by the matching export can be
    ''' picked straight away. An empty path means the user cancelled, and then nothing is imported.
    ''' </summary>
    Private Sub ImportCharactersToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles ImportCharactersToolStripMenuItem.Click
        Dim sFilepath As String = cFileSel.AskForFilename("Select the Characters file you want to import", cProject.ExportFolder, "*.xml")
        If sFilepath <> "" Then
            ImportCharacters(cProject, sFilepath)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the character import; only a non-empty path reaches ImportLocations.
    ''' </summary>
    Private Sub ImportLocationsToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles ImportLocationsToolStripMenuItem.Click
        Dim sFilepath As String = cFileSel.AskForFilename("Select the Locations file you want to import", cProject.ExportFolder, "*.xml")
        If sFilepath <> "" Then
            ImportLocations(cProject, sFilepath)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern again for items; an empty path from the dialog skips ImportItems.
    ''' </summary>
    Private Sub ImportItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles ImportItemsToolStripMenuItem.Click
        Dim sFilepath As String = cFileSel.AskForFilename("Select the Items file you want to import", cProject.ExportFolder, "*.xml")
        If sFilepath <> "" Then
            ImportItems(cProject, sFilepath)
        End If
    End Sub

    ''' <summary>
    ''' Prints scene titles and notes with default options. Passing True makes DoReport show the
    ''' chapter picker first.
    ''' </summary>
    Private Sub SceneTitlesNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles mnuPrintSceneNotes.Click
        Try
            Dim cReport As New clsPrintSceneNotes(cProject)
            DoReport(cReport, New clsPickOpts(), True)
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Shared front end for tag-based reports. An empty colTags throws, and LogAndShow reports it
    ''' with a message built from RecName; for example, RecName "scenes" gives "...for one or more
    ''' scenes.". If the user picks no tags the report is skipped without a message. The chapter
    ''' picker is not requested here.
    ''' </summary>
    Private Sub DoTagReport(cReport As IReport, colTags As clsCollection(Of String), RecName As String)
        Try
            If colTags.Count = 0 Then Throw New Exception("This report only works if you specify tags for one or more " + RecName + ".")
            Dim fTags As New frmPickTags(colTags)
            fTags.ShowDialog()
            If fTags.colPickedTags.Count = 0 Then Exit Sub
            Dim cOpts As New clsPickOpts
            cOpts.colTags = fTags.colPickedTags
            DoReport(cReport, cOpts, False)
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Shared runner for reports. The output file is the export folder plus the report name cleaned
    ''' by CleanStringF with ".html" added, so a report named "Scene Notes" goes to that name after
    ''' cleaning. When RequestChapters is True, any dialog result other than OK cancels the report
    ''' before Print is called.
    ''' </summary>
    Private Sub DoReport(cReport As IReport, cOpt As clsPickOpts, RequestChapters As Boolean)
        Try
            Dim sFilepath As String = IO.Path.Combine(cProject.ExportFolder, LibLorbetoWin.Globals.modGlobals.cFile.CleanStringF(cReport.ReportName) + ".html")
            cOpt.ReportFile = sFilepath
            cOpt.ShowSecondTabFirst = True
            If RequestChapters Then
                Dim fPickChaps As New frmPickChapters(cProject, cOpt)
                If fPickChaps.ShowDialog() <> DialogResult.OK Then Exit Sub
            End If
            ' PrintProgress is attached only while Print runs and is detached afterwards, so
            ' repeated reports do not stack extra handlers on the event.
            AddHandler cReport.PrintProgress, AddressOf PrintProgress
            cReport.Print(cOpt)
            RemoveHandler cReport.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles DeleteNoteToolStripMenuItem.Click
        DeleteSelectedNotes()
    End Sub

    ''' <summary>
    ''' After the FTP site setup dialog closes with OK, the backup submenu is rebuilt so it matches
    ''' the edited site list.
    ''' </summary>
    Private Sub ConfigureFTPSitesToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles ConfigureFTPSitesToolStripMenuItem.Click
        If cUploader.ShowMainForm = DialogResult.OK Then
            FillFTPDropDowns()
        End If
    End Sub

    ''' <summary>
    ''' Clears the submenu first so that rebuilding does not duplicate entries. Each site becomes
    ''' one item whose Text and Tag are both the site name. All items share the BackupToFTP handler,
    ''' which reads the Tag to tell which site was clicked.
    ''' </summary>
    Private Sub FillFTPDropDowns()
        Try
            BackupToFTPToolStripMenuItem.DropDownItems.Clear()
            Dim Sites As clsCollection(Of clsSite) = cUploader.FTPSites
            For Each s As clsSite In Sites
                Dim item As New ToolStripMenuItem
                item.Text = s.Name
                item.Tag = s.Name
                BackupToFTPToolStripMenuItem.DropDownItems.Add(item)
                AddHandler item.Click, AddressOf BackupToFTP
            Next
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub BackupToFTP(sender As Object, e As EventArgs)
        Try
            Dim sSiteName As String = CType(sender, ToolStripMenuItem).Tag.ToString()
            If cProject.NotBlank Then SaveProject(True)
            cSubs.BusyMouse()
            Dim backup As New clsBackupProject
            If Not backup.BackupProject(cProject, LibLorbetoWin.Globals.modGlobals.cSettings.CurrentSettingsFile) Then Exit Sub
            Dim sFilename As String = cProject.LastFullBackupFilename
            If cUploader.UploadFile(sSiteName, sFilename, False) Then
                LibLorbetoWin.Globals.modGlobals.cLang.TransMsgBox("@1@ successfully uploaded to FTP site @2@", MsgBoxStyle.ApplicationModal, "", sFilename, sSiteName)
            Else
                LibLorbetoWin.Globals.modGlobals.cLang.TransMsgBox("Upload to @1@ failed.", MsgBoxStyle.ApplicationModal, "", sSiteName)
            End If
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Disables every item in the chapter context menu, then re-enables items from the project
    ''' state, the clipboard and the focused chapter. Paste is enabled whenever the clipboard holds
    ''' any text.
    ''' </summary>
    Private Sub ctxChapters_Opening(sender As Object, e As CancelEventArgs) Handles ctxChapters.Opening
        Dim ChapterID As Integer = FocusedChapterID()
        Dim cMenu As LibLorbetoWin.clsMenuSubs = cMenuSubs
        cMenu.DisableDropdownItems(ctxChapters)

        ' Collect info on what is selected
        If Not cProject.IsEmpty Then
            ' There is a project open so New is always available
            ctxChapNew.Enabled = True
        End If
        If Clipboard.ContainsText Then
            tsmPasteChapters.Enabled = True
        End If
        ' The items below need a focused chapter. FocusedChapterID returns an ID greater than 0
        ' when a chapter has focus.
        If ChapterID > 0 Then
            ctxChapEdit.Enabled = True
            ' Selected Chapter
            Dim Chapter As clsChapter = cProject.ChapterByID(ChapterID)
            ChapterTypeToolStripMenuItem.Enabled = True
            mnuExportSelectedChapters.Enabled = True

            ctxSetChapterTypeNormal.Enabled = True
            ctxSetChapterTypeNotes.Enabled = True
            ctxSetChapterTypeTodo.Enabled = True
            ctxSetChapterTypeUnused.Enabled = True
            ctxSetChapterTypeNormal.Checked = False
            ctxSetChapterTypeNotes.Checked = False
            ctxSetChapterTypeTodo.Checked = False
            ctxSetChapterTypeUnused.Checked = False
            If Chapter.Type = ChapterOrSceneType.Notes Then
                ctxSetChapterTypeNotes.Checked = True
            ElseIf Chapter.Type = ChapterOrSceneType.ToDo Then
                ctxSetChapterTypeTodo.Checked = True
            ElseIf Chapter.Unused Then
                ctxSetChapterTypeUnused.Checked = True
            ElseIf Chapter.Type = ChapterOrSceneType.Normal Then
                ctxSetChapterTypeNormal.Checked = True
            End If

            ctxChapMarkStart.Enabled = True
            ctxChapMarkEnd.Enabled = True
            ctxChapMarkMiddle.Enabled = True
            ctxRemoveSelectedChapters.Enabled = True
            ctxCutChapters.Enabled = True
            tsmNewSection.Enabled = True
            ' The same menu item both sets and clears the end-of-frontmatter mark, so its caption
            ' shows which action clicking will take for this chapter.
            If cProject.EndFrontMatterChID = Chapter.ID Then
                ctxEndFrontmatter.Text = LibLorbetoWin.Globals.modGlobals.cLang.GetTranslation("Unmark as last chapter of frontmatter")
            Else
                ctxEndFrontmatter.Text = LibLorbetoWin.Globals.modGlobals.cLang.GetTranslation("Mark as last chapter of frontmatter")
            End If
            tsmMarkAs.Enabled = True
            ctxEndFrontmatter.Enabled = True
            ctxStartBackmatter.Enabled = True
            tsmCopyChapters.Enabled = True
            ' Paste into the chapter list is enabled only while a cut is pending and what was cut
            ' is chapters.
            If modMainCutPaste.Cutting And
                modMainCutPaste.CurrentCut = modMainCutPaste.CuttingWhat.Chapter Then
                ctxPasteChapters.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the scene shown in the editor tab in the system's default RTF program. It refuses
    ''' scenes that are locked or are already being edited externally. The scene is flagged before
    ''' the file is launched, which blocks it from being opened twice.
    ''' </summary>
    Private Sub OpenRTFWithDefaultEditorToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles OpenRTFWithDefaultEditorToolStripMenuItem.Click
        Try
            Dim ID As Integer = TabDisplayedScID
            Dim cScene As clsScene
            Dim sFilePath As String = ""
            If ID > 0 Then
                cScene = cProject.SceneByID(ID)
                If cScene.Locked Then
                    LibLorbetoWin.Globals.modGlobals.cLang.TransMsgBox("Scene Is already open in a yWriter editor.")
                    Exit Sub
                End If
                ' Scene must NOT already be open for external editing
                If cScene.EditingExternal Then
                    LibLorbetoWin.Globals.modGlobals.cLang.TransMsgBox("Scene Is already open in an external editor.")
                    Exit Sub
                End If
                ' So, mark this scene as being edited in an external editor
                cScene.MarkExternalEditing()
                ' and open the file in the default editor
                If cProject.LoadedProjectVersion = 5 Then
                    ' yWriter5 - open the existing RTF file
                    sFilePath = IO.Path.Combine(RTFPathV5(cProject.ProjectPath), cScene.RTFFilename)
                Else
                    ' yWriter6 - extract the RTF from Markup, write it to a temporary file, and open this
                    sFilePath = IO.Path.Combine(cProject.ExportFolder, "RTF_Temp_SCID_" & cScene.ID & ".rtf")
                    Dim strRTF As String = RTF_Handler.PassThroughRichTextBox(cProject.SceneContentAsRTF(cScene.ID, CurrentEditorFont))
                    LibLorbetoWin.Globals.modGlobals.cFile.WriteAsciiForced(sFilePath, strRTF)
                    ' Storing the path to the temp .rtf file allows us to get the contents of the file
                    ' before marking the externally edited file as not externally edited
                    cScene.TempRTFFile = sFilePath
                End If
                ' UpdateSceneListEntry runs after the launch so the scene list shows the
                ' external-editing state.
                LibLorbetoWin.Globals.modGlobals.cFile.RunFile(sFilePath)
                ' Change the scene list to show the scene is externally edited
                UpdateSceneListEntry(ID)
                ' The ShownExternalWarning setting records that the warning has been shown, so it
                ' appears only once per settings file. @1@ is replaced with vbNewLine to break the
                ' message into lines.
                If Not LibLorbetoWin.Globals.modGlobals.cSettings.sGet("ShownExternalWarning", False) Then
                    ' Only show this warning once
                    LibLorbetoWin.Globals.modGlobals.cLang.TransMsgBox("External Scene Editing Is Not RECOMMENDED.@1@" &
                                  "It's easy to lose data - e.g. by clicking 'Finished with external editor' " &
                                  "when you haven't.@1@" &
                                  "You must right-click the scene and click 'Finished with External Editor' " &
                                  "to reload the scene AFTER you close the external RTF editor",
                                  MsgBoxStyle.Exclamation, "", vbNewLine)
                    LibLorbetoWin.Globals.modGlobals.cSettings.sSet("ShownExternalWarning", True)
                End If
            End If
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Ends external editing of the scene shown in the tab. If the file is still open, the scene
    ''' stays flagged and only a message is shown, so the user can close the editor and try again.
    ''' </summary>
    Private Sub FinishedWithExternalEditorToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles FinishedWithExternalEditorToolStripMenuItem.Click
        Try
            ' Indicate to yWriter that the scene has been closed by the user
            ' and load the RTF file from the external editor to update the Scene content
            Dim ID As Integer = TabDisplayedScID
            Dim cScene As clsScene
            Dim bClosed As Boolean = False
            If ID > 0 Then
                cScene = cProject.SceneByID(ID)
                ' Always detect whether the RTF file edited is closed BEFORE
                ' markingthe scene as no longer edited!
                If cProject.LoadedProjectVersion = 5 Then
                    ' For version 5 projects the check uses the scene's RTFFilename. Other
                    ' versions check the temporary file path stored when editing began.
                    bClosed = LibLorbetoWin.Globals.modGlobals.cFile.FileIsClosed(cScene.RTFFilename)
                Else
                    bClosed = LibLorbetoWin.Globals.modGlobals.cFile.FileIsClosed(cScene.TempRTFFile)
                End If
                ' The flag is cleared only after the file is confirmed closed.
                If bClosed Then
                    cScene.MarkNotExternalEditing()
                    If cProject.LoadedProjectVersion = 5 Then
                        cScene.LoadRTFV5(cProject.ProjectPath)
                    Else
                        ' Read in the .rtf file and store in the markup string
                        Dim sTempRTF As String = ""
                        LibLorbetoWin.Globals.modGlobals.cFile.ReadAsciiForced(cScene.TempRTFFile, sTempRTF)
                        sTempRTF = LibLorbetoWin.Globals.modGlobals.cRTF.PassThroughRichTextBox(sTempRTF)
                        cScene.Markup = LibLorbetoWin.Globals.modGlobals.cRTF.RTFToMarkup(sTempRTF)
                    End If
                    ' The word count is forced because the content has changed. The scene is then
                    ' saved, and ProcessQueueIfIdle is called.
                    cScene.ForceWordcount()
                    cScene.Save()
                    ProcessQueueIfIdle()
                Else
                    MsgBox("The scene file is still open. Please ensure you close the file " &
                           "in your external editor before you try again.")
                End If
            End If
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Disables all Scene menu items, then enables them in stages: adding scenes needs a focused
    ''' chapter, project-wide scene tools need at least one scene, and renumbering needs rows in the
    ''' scene list.
    ''' </summary>
    Private Sub mnuScene_DropDownOpening(Sender As Object, e As EventArgs) Handles mnuScene.DropDownOpening
        ' Disable all
        Dim cMenu As LibLorbetoWin.clsMenuSubs = cMenuSubs
        cMenu.DisableDropdownItems(mnuScene)

        Try
            ' Next, enable those which should ne
            ' add new scene must have a chapter selected
            If FocusedChapterID() > 0 Then
                mnuAddScene.Enabled = True
                mnuAddMultiScenes.Enabled = True
            End If

            ' Must be at least one scene
            If cProject.SceneCount > 0 Then
                mnuCopyFirstLineToSceneTitle.Enabled = True
                mnuCopyFirstLineToDesc.Enabled = True
                tsmSceneReportsToolStripMenuItem.Enabled = True
                mnuPrintScene.Enabled = True
                mnuPrintSceneCards.Enabled = True
                ShowAllSpellingMistakesToolStripMenuItem.Enabled = True
                RemoveBlankLinesToolStripMenuItem.Enabled = True
                PrintsScenesPerTagToolStripMenuItem.Enabled = True
                mnuPrintSceneNotes.Enabled = True
                RemoveFormattingFromAllScenesToolStripMenuItem.Enabled = True
                PrintSceneListToolStripMenuItem.Enabled = True
            End If

            ' must be at least one scene in the list to renumber
            If SceneListItems() > 0 Then
                RenumberScenesToolStripMenuItem.Enabled = True
            End If

            ' selected scene
            Dim SceneID As Integer = CurrentScID
            ' Items that change the selected scene are enabled only when it is neither locked in a
            ' yWriter editor nor being edited externally. Combine also needs a non-empty selection
            ' from GetSelectedSceneIDs.
            If SceneID > 0 Then
                If (Not Locked(SceneID)) And (Not cProject.SceneByID(SceneID).EditingExternal) Then
                    mnuRemoveScene.Enabled = True
                    mnuEditScene.Enabled = True
                    mnuSetAllSceneFont.Enabled = True
                    DeleteDuplicateScenesToolStripMenuItem.Enabled = True
                    If modMainCutPaste.GetSelectedSceneIDs(Me).Count > 0 Then CombineSelectedScenesToolStripMenuItem.Enabled = True
                End If
            End If
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Counts the rows in the scene list grid, which can differ from cProject.SceneCount.
    ''' </summary>
    Private Function SceneListItems() As Integer
        Return SJLScenes.Items.Count
    End Function

    ''' <summary>
    ''' Counts the rows in the chapter list grid; mnuSearch_DropDownOpened uses it to decide whether
    ''' search is possible.
    ''' </summary>
    Private Function ChapterListItems() As Integer
        Return SJLChapters.Items.Count
    End Function

    ''' <summary>
    ''' The one-day worksheet stays enabled even when no project is loaded, because it is enabled
    ''' before the check for Nothing.
    ''' </summary>
    Private Sub mnuPrint_DropDownOpening(Sender As Object, e As EventArgs) Handles mnuPrint.DropDownOpening
        Dim cMenu As LibLorbetoWin.clsMenuSubs = cMenuSubs
        cMenu.DisableDropdownItems(mnuPrint)
        OneDayWritingWorksheetToolStripMenuItem.Enabled = True
        If cProject Is Nothing Then Exit Sub
        ' How we display the Daily Writing Target menu item depends on whether there is a daily writing target
        Try
            ' Only toolTipText if we have parameters for the DailyWritingTarget but none have been set
            If cProject.WordTarget > 0 AndAlso cProject.WordTargetEndDate.Day > 0 Then
                If cProject.WordTargetStartDate.Day > 0 Then
                    mnuDailyWritingTargetToolStripMenuItem.Enabled = True
                    mnuDailyWritingTargetToolStripMenuItem.ToolTipText = ""
                Else
                    mnuDailyWritingTargetToolStripMenuItem.ToolTipText = "Please click Tools - Daily Word Target to set up this item."
                End If
            End If

            ' Synopsis and report width need at least one chapter; the work schedule also needs at
            ' least one scene.
            If cProject.ChapterCount > 0 Then
                SynopsisToolStripMenuItem.Enabled = True
                SetReportWidthToolStripMenuItem.Enabled = True

                If cProject.SceneCount > 0 Then
                    mnuPrintWorkSched.Enabled = True

                End If
            End If
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Flips the checkmark by hand and saves the new state under LoadPreviousProjectOnStartup.
    ''' </summary>
    Private Sub LoadPreviousProjectOnStartupToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles tsmLoadPrevProject.Click
        If tsmLoadPrevProject.Checked Then
            tsmLoadPrevProject.Checked = False
        Else
            tsmLoadPrevProject.Checked = True
        End If
        LibLorbetoWin.Globals.modGlobals.cSettings.sSet("LoadPreviousProjectOnStartup", tsmLoadPrevProject.Checked)
    End Sub

    ''' <summary>
    ''' Flips the checkmark and saves the new state under AlwaysFullBackup.
    ''' </summary>
    Private Sub DailyBackupToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles DailyBackupToolStripMenuItem.Click
        If DailyBackupToolStripMenuItem.Checked Then
            DailyBackupToolStripMenuItem.Checked = False
        Else
            DailyBackupToolStripMenuItem.Checked = True
        End If
        LibLorbetoWin.Globals.modGlobals.cSettings.sSet("AlwaysFullBackup", DailyBackupToolStripMenuItem.Checked)
    End Sub

    ''' <summary>
    ''' Hides the external scene list and sets the field to Nothing, so a Nothing field means no
    ''' external list is showing.
    ''' </summary>
    Private Sub CloseSceneListIfOpen()
        If ExternalSceneList IsNot Nothing Then
            ExternalSceneList.Hide()
            ExternalSceneList = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Disables every Chapter menu item, then enables per-chapter items when a chapter has focus.
    ''' Reports, renumbering and proofing need at least one selected chapter. Combining needs two or
    ''' more, because one chapter gives nothing to combine.
    ''' </summary>
    Private Sub mnuChapters_DropDownOpening(Sender As Object, e As EventArgs) Handles mnuChapters.DropDownOpening
        Dim cMenu As LibLorbetoWin.clsMenuSubs = cMenuSubs
        cMenu.DisableDropdownItems(mnuChapters)

        ' Chapter reports have to have at least one chapter selected
        If FocusedChapterID() > 0 Then
            AddChapterAfterSelectedToolStripMenuItem.Enabled = True
            tsmExportSingleChapter.Enabled = True
            mnuEditChapter.Enabled = True
            mnuRemoveChapter.Enabled = True
        End If
        If modMainCutPaste.GetSelectedChapterIDs(Me).Count > 0 Then
            tsmChapterReportsToolStripMenuItem.Enabled = True
            mnuRenumber.Enabled = True
            ImportProofedChaptersMenuItem.Enabled = True
            ExportForProofingMenuItem.Enabled = True
            mnuPrintChapterNotes.Enabled = True
            mnuPrintSelectedChapters.Enabled = True
        End If
        If modMainCutPaste.GetSelectedChapterIDs(Me).Count > 1 Then CombineSelectedChaptersToolStripMenuItem.Enabled = True

        ' Creating chapters needs only an open, non-empty project, not a selection.
        If Not cProject.IsEmpty Then
            mnuChapterNew.Enabled = True
            mnuChapterMultiNew.Enabled = True
        End If
    End Sub

    Private Sub mnuScene_Click(sender As Object, e As EventArgs) Handles mnuScene.Click

    End Sub

    ''' <summary>
    ''' Search works on chapters, so with no chapter rows every search item is disabled. Otherwise
    ''' every item is enabled together, with no per-item checks.
    ''' </summary>
    Private Sub mnuSearch_DropDownOpened(Sender As Object, e As EventArgs) Handles mnuSearch.DropDownOpened
        If ChapterListItems() = 0 Then
            Dim cMenu As LibLorbetoWin.clsMenuSubs = cMenuSubs
            cMenu.DisableDropdownItems(mnuSearch)
            Exit Sub
        End If
        Dim cSubs As LibLorbetoWin.clsMenuSubs = cMenuSubs
        cSubs.EnableDropdownItems(mnuSearch)
    End Sub

    Private Sub mnuChapters_Click(sender As Object, e As EventArgs) Handles mnuChapters.Click

    End Sub

    Private Sub mnuChar_Click(sender As Object, e As EventArgs) Handles mnuChar.Click

    End Sub
End Class
