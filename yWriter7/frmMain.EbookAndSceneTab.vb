' Handles main-form menu commands and fills the scene detail tabs, all working on the form-wide
' project, settings and status-strip objects. The commands email a backup, export to ebook, import
' older project formats, edit settings and the dictionary, strip blank lines, and make alternate
' backups. The ebook menu items build a clsEbookExportSettings and pass it to ExportToEbook, which
' may show the chapter picker before handing off to clsExportToEbook. On the scene side,
' UpdateSceneTab is the single entry point: it fills the title and icons, then fills only the tab
' that is currently selected, keyed on that tab's Tag.
Option Strict On
Option Explicit On

Imports System.Reflection

Imports LibLorbeto
Imports LibLorbeto.SJDate.modGlobals
Imports LibLorbeto.SJFile
Imports LibLorbeto.SJHTML
Imports LibLorbeto.SJMath.clsMath
Imports LibLorbeto.SJMail
Imports LibLorbeto.SJMail.modGlobals
Imports LibLorbeto.SJMail.clsSendMailDotNet

Imports LibLorbetoControls.CustomControls

Imports LibLinguist

Imports LibYW7
Imports LibYW7.clsProjectCollections
Imports LibYW7.interfaces

Imports LibLorbetoWin
Imports LibLorbetoWin.MainFormSubs.modFormState

Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.modShowError
Imports LibYW7.clsEbookExportSettings

Imports yWriter7.MainFormSubs

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Handles BackupToEmailToolStripMenuItem.Click
    Private Sub BackupToEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupToEmailToolStripMenuItem.Click

        ' Only the first configured server is used later, so at least one must exist before
        ' anything else is asked.
        If cSMTPServers.Servers.Count = 0 Then
            MsgBox("Please set up a mail server first")
            Exit Sub
        End If

        ' ConfigureEmail must succeed first; the destination comes from the EmailBackupAddr
        ' setting and defaults to an empty string.
        If ConfigureEmail() = True Then
            Dim strToAddr As String = cSettings.sGet("EmailBackupAddr", "")

            ' The empty branches are guards: nothing is sent for a blank project or when saving
            ' fails, so the backup is always of a freshly saved project.
            If cProject.NotBlank = False Then
            ElseIf SaveProject(True) = False Then
            Else
                Dim strBackupFilename As String

                Dim cBackup As New clsBackupProject

                Try


                    ' Mail goes out only after a successful backup, and the attachment is the file
                    ' that TodaysBackupFilename names for the project path, so both calls must
                    ' agree on that name.
                    If cBackup.BackupProject(cProject, cSettings.CurrentSettingsFile) Then
                        tssStatus.Text = "Sending email"
                        ' Lets the status label repaint before the send call blocks the UI thread.
                        cDelay.DoEvents()

                        ' The collection is read from index 1 here, which is the first entry; the
                        ' count check above guarantees that it exists.
                        Dim cServer As clsServer = cSMTPServers.Servers(1)

                        Dim cAttachments As New clsCollection(Of String)
                        strBackupFilename = cBackup.TodaysBackupFilename(cProject.FileWithPath, True)
                        cAttachments.Add(strBackupFilename, "", Nothing, Nothing)
                        Dim cSender As New clsSendMailDotNet

                        ' The author name and the same address are used as both sender and
                        ' recipient, and the subject and body both carry the current time. The
                        ' result only changes the status text, while exceptions fall through to
                        ' the Catch.
                        If cSender.SendMail(cServer.Address, CStr(cServer.Port), cServer.SSLRqd, cServer.Username, cServer.Password, cProject.AuthorName, strToAddr,
                           cProject.AuthorName, strToAddr, ProgName & " emailed backup of " & cProject.Title & " sent " & CStr(Now), "Autobackup of " & cProject.Title & " by " & cProject.AuthorName & " sent " & CStr(Now), cAttachments) = True Then
                            tssStatus.Text = "Email sent"
                        Else
                            tssStatus.Text = "Failed to send message"

                        End If
                        cDelay.DoEvents()
                    End If
                Catch ex As Exception
                    LogAndShow(ex, MethodBase.GetCurrentMethod())
                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles a send failure by showing it in the status strip and also in a message box.
    ''' </summary>
    Private Sub cSMTP_SendError(Message As String)
        tssStatus.Text = "Send email failed"

        MsgBox(Message)

    End Sub
    ''' <summary>
    ''' Copies progress messages from the mail sender into the status strip.
    ''' </summary>
    Private Sub cSMTP_Status(Message As String)

        tssStatus.Text = Message

    End Sub
    'Handles ToEBooktoChaptersToolStripMenuItem.Click
    Private Sub ToEbooktoChaptersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToEbooktoChaptersToolStripMenuItem.Click
        Try

            ' This local shadows the form-wide cSettings for the rest of the method and holds
            ' ebook export options only.
            Dim cSettings As New clsEbookExportSettings

            ' ToSingleFiles is the only option changed; everything else keeps the
            ' clsEbookExportSettings defaults.
            cSettings.ToSingleFiles = True

            ExportToEbook(cSettings)


            cDelay.DoEvents()
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    'Handles EditCustomExportersToolStripMenuItem.Click
    Private Sub EditCustomExportersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCustomExportersToolStripMenuItem.Click

        ' The presets dialog is modal and gets the current project; nothing is read back from it
        ' afterwards.
        Call (New frmPresets(cProject)).ShowDialog()

    End Sub
    ''' <summary>
    ''' Every importer follows the same order: suppress project events, close outside windows, clear
    ''' and show the empty project, convert the old file to XML text, load it, save it, then reload
    ''' it from disk. Because the flag is reset after the Try/Catch, events resume even when the
    ''' import throws.
    ''' </summary>
    Private Sub ImportYW2(Filename As String)
        IgnoreProjectEvents = True
        Try
            CloseExternalWindows()
            cProject.Clear(True, True)
            DisplayProject()

            Dim cImporter As New clsImportYW2
            Dim strProject As String = cImporter.YW2ToCurrent(Filename)
            ' The folder of the source file becomes the project's base path, and saving happens
            ' only if the XML loads.
            If cProject.LoadProjectFromXML(cFile.PathOnly(Filename), strProject) Then
                If SaveProject(True) Then
                    ' Reopens the saved file through the normal load routine, so the form shows
                    ' what was actually written.
                    LoadProject(cProject.FileWithPath, False)
                End If
            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
        IgnoreProjectEvents = False
    End Sub
    ''' <summary>
    ''' Same sequence as ImportYW2, but using clsImportYW3 for the conversion.
    ''' </summary>
    Private Sub ImportYW3(Filename As String)
        IgnoreProjectEvents = True
        Try
            CloseExternalWindows()
            cProject.Clear(True, True)
            DisplayProject()

            Dim cImporter As New clsImportYW3
            Dim strProject As String = cImporter.YW3ToCurrent(Filename)
            If cProject.LoadProjectFromXML(cFile.PathOnly(Filename), strProject) Then
                If SaveProject(True) Then
                    LoadProject(cProject.FileWithPath, False)
                End If
            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
        IgnoreProjectEvents = False
    End Sub
    ''' <summary>
    ''' Same sequence as ImportYW2, but using clsImportYW4 for the conversion.
    ''' </summary>
    Private Sub ImportYW4(Filename As String)
        IgnoreProjectEvents = True
        Try
            CloseExternalWindows()
            cProject.Clear(True, True)
            DisplayProject()

            Dim cImporter As New clsImportYW4
            Dim strProject As String = cImporter.YW4toCurrent(Filename)
            If cProject.LoadProjectFromXML(cFile.PathOnly(Filename), strProject) Then
                If SaveProject(True) Then
                    LoadProject(cProject.FileWithPath, False)
                End If
            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
        IgnoreProjectEvents = False
    End Sub
    'Handles ConfigureAlternativeBackupFolderToolStripMenuItem.Click
    Private Sub ConfigureAlternativeBackupFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigureAlternativeBackupFolderToolStripMenuItem.Click
        ' The setting key ends with the computer name, so each machine keeps its own alternate
        ' folder under one settings file.
        Dim strDefault As String = cSettings.sGet("AltBackupFolder_" & App.App.ComputerName, "")
        Dim strDir As String = InputBox("Please specify your alternate backup folder", "Alternative Backup Folder", strDefault)
        ' InputBox returns an empty string on Cancel, so cancelling or blanking the box leaves the
        ' stored folder unchanged.
        If strDir <> "" Then
            cSettings.sSet("AltBackupFolder_" & App.App.ComputerName, strDir)
        End If

    End Sub

    Private Sub SetMRUFolder(strFolder As String)

        cSettings.sSet("MRUFolder", strFolder)

    End Sub

    ''' <summary>
    ''' Returns the remembered folder, or My Documents when none has been stored yet.
    ''' </summary>
    Private Function MRUFolder() As String
        Dim strDefault As String

        strDefault = cSpecialFolders.MyDocsFolder

        MRUFolder = cSettings.sGet("MRUFolder", strDefault)

    End Function

    'Handles mnuChooseLang.Click
    Private Sub mnuChooseLang_Click(sender As Object, e As EventArgs) Handles mnuChooseLang.Click

    End Sub
    'Handles txtBody.TextChanged
    Private Sub txtBody_TextChanged(sender As Object, e As EventArgs) Handles txtBody.TextChanged

    End Sub
    'Handles ToTextIndividualScenesToolStripMenuItem.Click
    Private Sub ToTextIndividualScenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToTextIndividualScenesToolStripMenuItem.Click

        Dim cScenes As New clsExportIndividualScenesToText


        ' Failures here are only logged, with no message box, unlike most handlers in this class.
        Try
            cScenes.ExportToText(cProject)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    'Handles ctxRemoveSelectedChapters.Click
    Private Sub RemoveSelectedChaptersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxRemoveSelectedChapters.Click
        RemoveSelectedChapters()
    End Sub
    'Handles EditCustomDictionaryToolStripMenuItem.Click
    Private Sub EditCustomDictionaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCustomDictionaryToolStripMenuItem.Click
        Try
            ' Opens the dictionary with whatever program the system assigns to it, then waits for
            ' the user before reloading.
            cFile.RunFile(cSpell.CustomDictFile)
            ' The box has only an OK button, so the dictionary reloads whenever the box is
            ' dismissed.
            If MsgBox("Click OK when you're ready to reload the custom dictionary") = vbOK Then
                cSpell.ReloadCustomDict()
            End If
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    'Handles ToEbookchaptersBodyOnlyToolStripMenuItem.Click
    Private Sub ToEbookchaptersBodyOnlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToEbookchaptersBodyOnlyToolStripMenuItem.Click

        Try

            Dim cSettings As New clsEbookExportSettings

            cSettings.ToSingleFiles = True
            ' With BodyOnly added, the single-file export writes the body only.
            cSettings.BodyOnly = True
            ExportToEbook(cSettings)


            ' ExportToEbook catches its own errors and also returns quietly on cancel, so this
            ' status is shown in those cases too.
            tssProgress.Visible = False
            tssPrintProgress.Text = "Export Done"
            cDelay.DoEvents()
        Catch ex As Exception
            tssPrintProgress.Text = "Export Failed"
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    ''' <summary>
    ''' Merges the project and export settings into pick options, optionally lets the user choose
    ''' chapters and an exporter, then runs the export with batch and progress events wired to this
    ''' form.
    ''' </summary>
    Private Sub ExportToEbook(cExportSettings As clsEbookExportSettings, Optional ExporterName As String = "")
        Try
            Dim cPickOpts As New clsPickOpts
            cPickOpts.EnableAllPresets = True
            cPickOpts.ApplySettings(cProject, cExportSettings, ExporterName)
            ' The project flag is set before the picker opens.
            cProject.MobiEpubEnabled = True
            ' When DoNotShowForm is set, the picker is skipped and the exporter name passed in is
            ' used as given.
            If cExportSettings.DoNotShowForm = False Then
                Dim SceneSelect As New frmPickChapters(cProject, cPickOpts)
                If SceneSelect.ShowDialog <> DialogResult.OK Then
                    ' Cancelling the picker ends the method with no export and no change to the
                    ' status text.
                    Exit Sub
                End If
                ' The exporter chosen in the picker replaces any name that was passed in.
                ExporterName = SceneSelect.cmbEbookExporters.Text
                ' Calibre is not run when presets mode is selected and neither the epub nor the
                ' mobi override is ticked.
                If SceneSelect.optPresets.Checked AndAlso Not SceneSelect.ExportEpubOverride And Not SceneSelect.ExportMobiOverride Then
                    cPickOpts.RunCalibre = False
                End If
            End If

            Dim cExport As New clsExportToEbook
            ' The handlers are attached only for the duration of this export call and detached
            ' after it returns normally.
            AddHandler cExport.RunBat, AddressOf EbookBatchRunner
            AddHandler cExport.Progress, AddressOf PrintProgressBar
            cExport.ExportToEbook(cProject, cExportSettings, cPickOpts, ExporterName, DATAPATH)
            RemoveHandler cExport.Progress, AddressOf PrintProgressBar
            RemoveHandler cExport.RunBat, AddressOf EbookBatchRunner
            tssProgress.Visible = False
            tssPrintProgress.Text = "Export Done"

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Runs the script path raised by the exporter's RunBat event and waits for it to finish; a
    ''' missing file is skipped silently.
    ''' </summary>
    Private Sub EbookBatchRunner(BatchFileToRun As String)

        If cFile.FileExists(BatchFileToRun) Then
            ' Off Windows the script is a .sh without a run bit, so the shell is given it to read.
            cFile.RunFileWithWait(If(LibLorbeto.Compat.App.IsWindows(), BatchFileToRun, "/bin/sh " & cText.AddQuotes(BatchFileToRun)), "")
        End If

    End Sub
    'Handles CommandlineOptionsToolStripMenuItem.Click
    Private Sub CommandlineOptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CommandlineOptionsToolStripMenuItem.Click

        ' Describes the /EBOOK and /PRESET command-line switches.
        MsgBox("[path to ywriter]\yWriter7.exe [ywriter project file.ywX] /EBOOK [ExporterName] " &
               "will compile the specified project to ebook" & vbCrLf &
               "[path to ywriter]\yWriter7.exe [ywriter project file] /PRESET [presetname] " &
               "will export the project using the specified preset." & vbCrLf &
               "(Remember to enclose all paths, project files and exporter/preset names in double quotes)")

    End Sub
    'Handles ViewYWriter7SampleProjectZIPFileToolStripMenuItem.Click
    Private Sub ViewYWriter7SampleProjectZIPFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewYWriter7SampleProjectZIPFileToolStripMenuItem.Click

        ' Any failure while opening the sample zip is swallowed with no message.
        Try
            MsgBox("When you click Ok, a zip file will be opened. To use the sample project, extract all files in the zip to an empty folder.")
            cFile.RunFile(IO.Path.Combine(App.App.Path, "yW7 Sample Project.zip"))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Backs up to the per-machine alternate folder; both success and failure are logged only as
    ''' warnings, never shown to the user.
    ''' </summary>
    Private Sub MakeAltBackup()

        Try
            Dim cBackup As New clsBackupProject
            Dim strAltBackup As String = cSettings.sGet("AltBackupFolder_" & App.App.ComputerName, "")
            cBackup.BackupProjectToAltfolder(cProject, cSettings.CurrentSettingsFile, True, strAltBackup)
            cLog.AddWarning("Alternate backup succeeded", MethodBase.GetCurrentMethod())
        Catch ex As Exception
            cLog.AddWarning("Alternate backup failed", MethodBase.GetCurrentMethod())
        End Try

    End Sub
    'Handles AddChapterAfterSelectedToolStripMenuItem.Click
    Private Sub AddChapterAfterSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddChapterAfterSelectedToolStripMenuItem.Click
        Dim ChID As Integer

        ChID = FocusedChapterID()

        ' A focused chapter ID of zero or less means no chapter is selected, so nothing is
        ' inserted.
        If ChID > 0 Then
            cProject.InsertChapterAfter(ChID)
        End If
    End Sub
    'Handles tsmyWriterSettings.Click
    Private Sub ToolStripMenuItem1_Click_1(sender As Object, e As EventArgs) Handles tsmyWriterSettings.Click
        Dim fContent As New frmSettings
        ' After OK, the global includes and ebook paths are re-read and the theme is reapplied, so
        ' the new settings take effect on this form.
        If fContent.ShowDialog = DialogResult.OK Then

            INCLUDES_PATH = cSettings.sGet("IncludesPath", "")

            EBOOK_EXPORT_PATH = cSettings.sGet("EbookExportPath", "")

            cTheme.SetTheme(Me)

        End If

    End Sub
    'Handles ShowAllSpellingMistakesToolStripMenuItem.Click
    Private Sub ShowAllSpellingMistakesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowAllSpellingMistakesToolStripMenuItem.Click
        ' The form is created on first use and reused after that.
        If fSpellingMistakes Is Nothing Then
            fSpellingMistakes = New frmSpellingMistakes(cProject)
        End If
        Try
            'what if the form has been closed and disposed of without closing it first?
            fSpellingMistakes.Show()
        Catch ex As Exception
            ' If showing the stored form fails, a new instance replaces it; a second failure is
            ' ignored.
            Try
                fSpellingMistakes = New frmSpellingMistakes(cProject)
                fSpellingMistakes.Show()
            Catch ex2 As Exception

            End Try

        End Try

    End Sub
    'Handles fSpellingMistakes.FindFirst
    Private Sub fSpellingMistakes_FindFirst(strFind As String) Handles fSpellingMistakes.FindFirst
        ' Passes the spelling form's search request on to the main search.
        StartNewSearch(strFind, True, True, False)
    End Sub
    'Handles DisableDragOperationsToolStripMenuItem.Click
    Private Sub DisableDragOperationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisableDragOperationsToolStripMenuItem.Click
        ' The menu check state is toggled by hand, and the project's DragLocked follows it.
        DisableDragOperationsToolStripMenuItem.Checked = Not DisableDragOperationsToolStripMenuItem.Checked
        cProject.DragLocked = DisableDragOperationsToolStripMenuItem.Checked

    End Sub
    Private Sub ApplyTextDirection()

        ' The direction comes from the project's RightToLeft custom field; anything other than
        ' True means left to right.
        If cProject.cFields.Bool("RightToLeft") = True Then
            cTextDirection.SetTextDirection(Me, RightToLeft.Yes)
        Else
            cTextDirection.SetTextDirection(Me, RightToLeft.No)
        End If


    End Sub
    'Handles RemoveBlankLinesToolStripMenuItem.Click
    Private Sub RemoveBlankLinesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveBlankLinesToolStripMenuItem.Click

        ' Refuses to run while any scene is locked.
        If AnyScenesLocked(cProject) Then
            MsgBox("Please close all editor windows first")
            Exit Sub
        End If
        If MsgBox("This will remove ALL blank lines from your scene content. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim ConfirmUnusedScenes As Boolean = False
        ' The flag is the inverse of the answer: Yes leaves ConfirmUnusedScenes False, and No sets
        ' it True.
        If MsgBox("Remove lines from unused/other scenes as well?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then ConfirmUnusedScenes = True

        Try
            cProject.RemoveBlankLines(ConfirmUnusedScenes)

            ' These flags only mark the lists and the progressive count as stale, so they are
            ' refreshed later rather than now.
            ChapterListNeedsRefreshing = True
            ProgressiveNeedsRecount = True
            SceneListNeedsRefreshing = True
        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    Private Sub ExportContentRTFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportContentRTFToolStripMenuItem.Click

        Try

            ' Writes the content box's RTF into two files in the project temp folder and opens
            ' that folder; any error is swallowed.
            Dim strPath As String = cProject.TempFolder
            Dim strfilename As String = IO.Path.Combine(strPath, "ContentBox.rtf")

            cFile.WriteAsciiForced(strfilename, txtBody.Rtf)

            strfilename = IO.Path.Combine(strPath, "ContentBox.txt")
            cFile.WriteAsciiForced(strfilename, txtBody.Rtf)
            cFile.RunFile(strPath)

        Catch ex As Exception

        End Try
    End Sub

    'Handles TabControlScene.SelectedIndexChanged
    Private Sub TabControlScene_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControlScene.SelectedIndexChanged

        ' Switching tabs refills only the newly selected tab for the current scene.
        UpdateSceneTab(CurrentScID)

    End Sub

    Private Sub FillSceneCharacters(Scene As clsScene)

        Try


            ' Fills the characters-used list for this scene; errors are logged, not shown.
            cFill.FillPresent(cProject, eRecord.Characters, Scene.ID, SJLCharUsed, False, True, True)


        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub


    Private Sub FillSceneItems(Scene As clsScene)

        Try


            ' Same fill as for characters, but for items, with the fifth flag False.
            cFill.FillPresent(cProject, eRecord.Items, Scene.ID, SJLItemsUsed, False, False, True)


        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub


    Private Sub FillSceneLocations(Scene As clsScene)

        Try


            ' Same fill as for items, but into the locations list.
            cFill.FillPresent(cProject, eRecord.Locations, Scene.ID, SJLLocUsed, False, False, True)


        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub UpdateSceneTab(ScID As Integer)

        ' The refresh flag is cleared and the displayed ID recorded before anything else, so even
        ' a fill that fails counts as done for this scene.
        SceneTabsNeedRefresh = False

        Try
            TabDisplayedScID = ScID

            ' Clears the details for an ID of zero, a negative ID, or an ID that is no longer in
            ' the project's scenes, for example a deleted scene.
            If ScID <= 0 Or Not cProject.Scenes.Contains(ScID) Then

                ClearSceneDetails(True)
                Exit Sub

            Else

                Dim Scene As clsScene = cProject.SceneByID(ScID)

                FillSelectedSceneTitle(Scene)
                SetSceneTabIcons(Scene)

                ' Tabs whose Tag is not listed get only the title and icons.
                Select Case TabControlScene.SelectedTab.Tag.ToString
                    Case "Characters"
                        FillSceneCharacters(Scene)
                    Case "Locations"
                        FillSceneLocations(Scene)
                    Case "Items"
                        FillSceneItems(Scene)
                    Case "Content"
                        ' Content is not loaded here; starting the timer hands that work to its
                        ' tick.
                        TimerSceneTabUpdater.Start()
                    Case "Description"
                        FillSceneDescription(Scene)
                    Case "Goals"
                        FillSceneGoals(Scene)
                    Case "Notes"
                        FillSceneNotes(Scene)
                End Select
            End If

            cDelay.DoEvents()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    Private Sub FillSceneContentTab(Scene As clsScene)

        Try
            ' Layout is suspended while the box is cleared and refilled, and resumed on both the
            ' success and error paths.
            txtBody.SuspendLayout()
            txtBody.Clear()

            txtBody.Text = ""
            txtBody.ForeColor = cTheme.Colour(ColourNames.EditorFG)
            txtBody.BackColor = cTheme.Colour(ColourNames.EditorBG)

            Dim strRTFContent As String = ""

            Try
                ' If the RTF conversion fails, the content stays an empty string.
                strRTFContent = cProject.SceneContentAsRTF(Scene.ID, CurrentEditorFont)
            Catch ex As Exception

            End Try

            Try
                ' A scene with empty Markup shows empty text even if RTF was produced. If
                ' assigning the RTF throws, the scene's plain text is shown in the editor font
                ' instead.
                If Scene.Markup.Length > 0 Then
                    txtBody.Rtf = strRTFContent
                Else
                    txtBody.Text = ""
                End If
            Catch ex As Exception
                txtBody.Font = CurrentEditorWindowsFont()
                txtBody.Text = Scene.PlainText
            End Try
            ' Colours and formatting are applied after loading so they cover the new text.
            ApplyColoursToPreviewWindow()
            ApplyFormattingToPreviewWindow()

            txtBody.ResumeLayout()

        Catch ex As Exception
            txtBody.ResumeLayout()
            LogAndShow(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub


    Private Sub FillSelectedSceneTitle(Scene As clsScene)

        Try

            txtSceneTitle.Text = Scene.Title
            ' The loaded title is kept in Tag as well as in Text.
            txtSceneTitle.Tag = Scene.Title

            ' Locked scenes get a read-only title box.
            txtSceneTitle.ReadOnly = Scene.Locked

            If Scene.Type = ChapterOrSceneType.NotesScene Then
                txtSceneTitle.ForeColor = cTheme.Colour(ColourNames.Notes)
            Else
                If Scene.Type = ChapterOrSceneType.TodoScene Then
                    txtSceneTitle.ForeColor = cTheme.Colour(ColourNames.Todo)
                Else

                    txtSceneTitle.ForeColor = cTheme.Colour(ColourNames.TextFG)

                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub FillSceneDescription(Scene As clsScene)

        Try

            ' Clears the box before filling it, then moves the caret to the start so the
            ' description is shown from its first line.
            txtDesc.Text = ""
            txtDesc.Text = Scene.DescText
            txtDesc.Select(0, 0)
            txtDesc.ScrollToCaret()

            txtDesc.ReadOnly = Scene.Locked

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

End Class
