' Implements the main form's text search across every scene, several menu and keyboard handlers,
' and the export of selected chapters to one RTF file. DoFind walks chapters and scenes from a
' stored position (SearchChapterIndex, SearchSceneIndex) in the chosen direction and hands each
' scene's plain text to cFind. On a match it refocuses the chapter and scene lists, then shows the
' match in the scene tab; the stored indices persist so the next call continues from there. The
' RTF export assembles one document in an off-screen RichTextBox by pasting RTF fragments for
' headings, scene separators and converted scene markup, then writes it to disk. The remaining
' members wrap saving, progress display, the splash form and the tag reports.
Imports LibLorbeto
Imports LibLorbeto.SJFile
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.modGlobals
Imports LibYW7
Imports yWriter7.MainFormSubs

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns early while IgnoreFocusChange is set (DoFind sets it while switching chapters),
    ''' while Shift is held, or when several scenes are selected, so range selection does not refill
    ''' the scene tab on each step. Or evaluates every operand, so GetSelectedSceneIDs runs even
    ''' when the flag is already set.
    ''' </summary>
    Private Sub ListScenes_SelectedIndexChanged(sender As Object, e As EventArgs)
        If IgnoreFocusChange Or MyComputer.Keyboard.ShiftKeyDown Or GetSelectedSceneIDs(Me).Count > 1 Then Exit Sub
        cLog.AddIfTrue(EXTRALOGGING, Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' While the mouse is still down on the list the focus is not final yet, so the tab is
            ' not updated.
            If MouseHeldOnSceneList Then
                cLog.AddIfTrue(EXTRALOGGING, "Mouse held down. Skipping.")
                Exit Sub
            End If
            CurrentScID = GetFocusedSceneId()
            UpdateSceneTab(CurrentScID)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


    ''' <summary>
    ''' With nothing entered yet there is nothing to search for, so the find dialog opens instead.
    ''' </summary>
    Private Sub FindClicked()
        Try
            If CurrentFind.EnteredSearchString = "" Then 'no entered search string
                ShowFind()
            Else
                DoFind()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub DoFind()
        ' An empty parsed pattern also falls back to the dialog rather than scanning with nothing.
        If CurrentFind.SearchStringParsed = "" Then
            ShowFind()
            Exit Sub
        End If
        cLog.AddIfTrue(EXTRALOGGING, "DoFind looking for = " & CurrentFind.SearchStringParsed)
        ' Holds the ID of the chapter being scanned; after a match it identifies the chapter that
        ' contains it.
        Dim FoundID As Integer = -1
        Dim Ch As clsChapter
        Dim Sc As clsScene
        Dim ChIndex As Integer
        Dim ScIndex As Integer
        Dim Found As Boolean
        Dim SStr As String
        Dim Ptr As Integer = 0
        Dim Last As Integer = 0
        Dim [Step] As Integer
        Dim MatchValue As String = ""
        If CurrentFind.Direction = SJFind.SearchDirection.Backward Then
            [Step] = -1
        Else
            [Step] = 1
        End If
        cLog.AddIfTrue(EXTRALOGGING, "DoFind Stepping = " & [Step].ToString)
        ' Keeps the starting scene index as it was before the defaults below, so only that scene
        ' resumes from cFind's current position. Forward with an unset position leaves it at -1,
        ' so scene 0 is then searched from its start.
        Dim initsearch As Integer = SearchSceneIndex
        ' Cleared so that a miss leaves no stale scene ID behind.
        SearchSceneID = -1
        ' -1 means no position yet: backward starts at the last chapter, forward at the first.
        If SearchChapterIndex = -1 Then 'default search position
            If CurrentFind.Direction = SJFind.SearchDirection.Backward Then
                SearchChapterIndex = ChapterListItems() - 1
            Else
                SearchChapterIndex = 0
            End If
        End If
        ' Clamps a stored index that is now past the end of the chapter list for backward
        ' searches.
        If SearchChapterIndex >= ChapterListItems() AndAlso CurrentFind.Direction = SJFind.SearchDirection.Backward Then
            SearchChapterIndex = ChapterListItems() - 1
        End If
        ' A backward -1 scene index is resolved per chapter below, once that chapter's scene count
        ' is known.
        If SearchSceneIndex = -1 AndAlso CurrentFind.Direction <> SJFind.SearchDirection.Backward Then
            SearchSceneIndex = 0
        End If
        Try
            ' A For loop evaluates its end value once on entry, so reusing Last for the scene
            ' bound inside the loop does not move the chapter loop's end.
            If CurrentFind.Direction = SJFind.SearchDirection.Backward Then
                Last = 0
            Else
                Last = ChapterListItems() - 1
            End If
            For ChIndex = SearchChapterIndex To Last Step [Step]
                Found = False
                FoundID = ChapterListItemID(ChIndex)
                Ch = cProject.ChapterByID(FoundID)
                If CurrentFind.Direction = SJFind.SearchDirection.Backward Then
                    Last = 0
                Else
                    Last = Ch.SceneCount - 1
                End If
                If CurrentFind.Direction = SJFind.SearchDirection.Backward Then
                    ' Backward, -1 means the chapter's last scene; an index past the end is pulled
                    ' back to the last scene as well.
                    If SearchSceneIndex = -1 Then
                        SearchSceneIndex = Ch.SceneCount - 1
                    ElseIf SearchSceneIndex >= Ch.SceneCount Then
                        SearchSceneIndex = Ch.SceneCount - 1 'ignore if user changed chapter
                    End If
                End If
                ' Scene indices here are zero-based while SceneIDByIndex is one-based, hence the
                ' +1: ScIndex 0 reads scene 1.
                For ScIndex = SearchSceneIndex To Last Step [Step]
                    Sc = cProject.SceneByID(Ch.SceneIDByIndex(ScIndex + 1))
                    SStr = Sc.PlainText
                    cLog.AddIfTrue(EXTRALOGGING, "DoFind looking in chapter " & Ch.Title & " scene #" & ScIndex + 1)
                    ' Scenes with no text are skipped and leave Ptr at -1.
                    If SStr.Length > 0 Then
                        cFind.SetText(SStr)
                        ' Only the starting scene in the starting chapter continues from the
                        ' previous match (Find(False)); every other scene is searched from its
                        ' first character.
                        If ChIndex = SearchChapterIndex AndAlso ScIndex = initsearch Then
                            Ptr = cFind.Find(False)
                        Else
                            Ptr = cFind.Find(True) 'find from start of scene
                        End If
                        SStr.IndexOf(CurrentFind.EnteredSearchString, StringComparison.CurrentCultureIgnoreCase)
                        ' A hit records the matched text and scene ID and leaves the scene loop;
                        ' Found then ends the chapter loop as well.
                        If Ptr <> -1 Then
                            MatchValue = cFind.MatchValue
                            SearchSceneID = Sc.ID
                            Found = True
                            cLog.AddIfTrue(EXTRALOGGING, "DoFind match")
                            Exit For
                        End If
                        MatchValue = ""
                    Else
                        Ptr = -1
                    End If
                Next ScIndex
                ' After a chapter is exhausted, the next one starts at its last scene backward
                ' (resolved above from -1) or at its first scene forward.
                If Found Then
                    Exit For
                ElseIf CurrentFind.Direction = SJFind.SearchDirection.Backward Then
                    SearchSceneIndex = -1 'go to end of previous chapter, last scene
                Else
                    SearchSceneIndex = 0 'go to start of next chapter, first scene
                End If
            Next ChIndex

            ' Saves the position for the next call. On a miss the loop variables end one step past
            ' their bounds: forward over 3 chapters leaves ChIndex at 3, so a further forward call
            ' runs no iterations; backward leaves -1, which the default-position check treats as
            ' unset.
            SearchChapterIndex = ChIndex
            SearchSceneIndex = ScIndex


            If Found Then
                Dim SwitchChapters As Boolean
                ' Decides whether the chapter list must change focus: no focused chapter, or a
                ' different one, means switching; the old selection is cleared first.
                If FocusedChapter() Is Nothing Then
                    SwitchChapters = True
                ElseIf FocusedChapterIDNew2() = FoundID Then
                    SwitchChapters = False
                Else
                    SJLChapters.FocusedItem.Selected = False
                    SJLChapters.RedrawBody()
                    SwitchChapters = True
                End If

                ' Switching is bracketed by IgnoreFocusChange so the list's own selection handlers
                ' do not react halfway through the change.
                If SwitchChapters Then
                    'selecting Chapter changes the scene list
                    IgnoreFocusChange = True
                    cLog.AddIfTrue(EXTRALOGGING, "Dofind switching chapters")
                    SJLChapters.FocusedItem = SJLChapters.Items.Item(CStr(FoundID))
                    SJLChapters.FocusedItem.Selected = True
                    SJLChapters.EnsureVisibleByRow(SJLChapters.FocusedItem)
                    IgnoreFocusChange = False
                    cLog.AddIfTrue(EXTRALOGGING, "Dofind filling scene list")

                    ' Refilling the scene list for the shown chapter also selects the found scene.
                    FillSceneListNew(ShowingChID, SearchSceneID)
                Else
                    'ensure that the find scene is selected
                    SelectSceneAndShowByID(SearchSceneID)
                End If
                ' Stopped before the direct fill below, so the timed scene-tab refresh does not
                ' run as a separate update.
                TimerSceneTabUpdater.Stop()
                Sc = cProject.SceneByID(SearchSceneID)
                FillSceneContentTab(Sc) 'force refresh otherwise it goes into next scene with a find that spreads over two scenes
                cLog.AddIfTrue(EXTRALOGGING, "Dofind displaying search result")
                ' Ptr is the match position within the scene's plain text, as returned by cFind.
                DisplaySearchResult(MatchValue, Ptr)
            Else
                ' On a miss the selection collapses and the caret goes to the start (backward) or
                ' the end (forward) of the body text.
                txtBody.SelectionLength = 0
                If CurrentFind.Direction = SJFind.SearchDirection.Backward Then
                    txtBody.SelectionStart = 0
                    cLang.TransMsgBox("No more matches")
                Else
                    txtBody.SelectionStart = txtBody.TextLength
                    cLang.TransMsgBox("No more matches")
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Returns the focused row's key as an Integer, or -1 when no row is focused or the key fails
    ''' to convert to an Integer.
    ''' </summary>
    Private Function GetIDFromFocusedNew2(SelectedList As SJList) As Integer
        Try
            Dim FocusedItem As clsRow = SelectedList.FocusedRow
            If FocusedItem IsNot Nothing Then Return CInt(FocusedItem.Key)
            Return -1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Sub OpenSettingsFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenSettingsFolderToolStripMenuItem.Click
        cFile.RunFile(DATAPATH)
    End Sub


    ''' <summary>
    ''' Tag holds the last committed title, so the scene and its list row are only updated when the
    ''' text really changed. SceneID of 0 or less means no scene is shown.
    ''' </summary>
    Private Sub txtSceneTitle_LostFocus(Sender As Object, e As EventArgs) Handles txtSceneTitle.LostFocus
        Dim SceneID As Integer = TabDisplayedScID
        If SceneID <= 0 Then Exit Sub
        Dim Sc As clsScene = cProject.SceneByID(SceneID)
        If CStr(txtSceneTitle.Tag) = txtSceneTitle.Text Then Exit Sub
        Sc.Title = txtSceneTitle.Text
        txtSceneTitle.Tag = txtSceneTitle.Text
        UpdateListItemFromSceneNew(SJLScenes.Items(SceneID.ToString), SceneID, True)
    End Sub

    Private Sub SetReportWidthToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetReportWidthToolStripMenuItem.Click
        Dim Value As Integer = cSettings.sGet("ReportWidth", 790)
        Dim Result As Integer = 0
        Try
            ' InputBox returns a string; cancel or non-numeric text makes the conversion throw,
            ' which leaves Result at 0.
            Result = InputBox("Enter the new report width in pixels. Min 600, Max 1800, Default 790.", ProgName, Value)
        Catch ex As Exception

        End Try

        ' 0 or anything outside 600 to 1800 keeps the old setting: for example 2000 is ignored and
        ' 800 is stored.
        If Result >= 600 And Result <= 1800 Then
            cSettings.sSet("ReportWidth", Result)
        End If
    End Sub

    ''' <summary>
    ''' Errors from Dispose are swallowed, and the reference is cleared in every case.
    ''' </summary>
    Private Sub DisposeOfStoryBoard()
        Try
            If Storyboard IsNot Nothing Then Storyboard.Dispose()
        Catch ex As Exception

        End Try
        Storyboard = Nothing
    End Sub

    Private Sub CloseExternalWindows()
        DisposeOfStoryBoard()
        CloseSceneListIfOpen()
    End Sub

    ''' <summary>
    ''' Returns True only when the project is blank or was saved. It returns False when the
    ''' editor-window check stops it, when the user cancels, when saving fails or on an exception.
    ''' An empty WarningMessage skips the confirmation. TimerUpdate is stopped first and is not
    ''' restarted here.
    ''' </summary>
    Private Function SaveAndContinue(WarningMessage As String) As Boolean
        SaveAndContinue = False
        TimerUpdate.Stop()
        If EditorWindowsOpenWarning() Then Exit Function
        Try
            If cProject.NotBlank() Then
                If WarningMessage.Length > 0 Then
                    If cLang.TransMsgBox(WarningMessage, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Function
                End If
                If SaveProject(False) Then
                    CloseExternalWindows()
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Asks for confirmation before scanning the whole project.
    ''' </summary>
    Private Sub AutomaticallyAddItemsToScenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutomaticallyAddItemsToScenesToolStripMenuItem.Click
        Dim Result As Integer = cLang.TransMsgBox("This will scan every scene in the project and automatically attach items to the scenes where they're mentioned. Proceed?", MsgBoxStyle.YesNo)
        If Result = vbNo Then Exit Sub
        AutoAttachItems(cProject)
    End Sub
    Private Sub AutomaticallyAddLocationsToScenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutomaticallyAddLocationsToScenesToolStripMenuItem.Click
        Dim Result As Integer = cLang.TransMsgBox("This will scan every scene in the project and automatically attach locations to the scenes where they're mentioned. Proceed?", MsgBoxStyle.YesNo)
        If Result = vbNo Then Exit Sub
        AutoAttachLocations(cProject)
    End Sub

    Private Sub txtSceneTitle_TextChanged(sender As Object, e As EventArgs) Handles txtSceneTitle.TextChanged
    End Sub


    Private Sub AutomaticallyAddCharactersToScenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutomaticallyAddCharactersToScenesToolStripMenuItem.Click
        Dim Result As Integer = cLang.TransMsgBox("This will scan every scene in the project and automatically attach characters to the scenes where they're mentioned. Proceed?", MsgBoxStyle.YesNo)
        If Result = vbNo Then Exit Sub
        AutoAttachCharacters(cProject)
    End Sub

    Private Sub ToYWriter5FormatToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Builds the export in rtbContent and uses rtbBody as a scratch box: text is set there,
    ''' formatted, and its Rtf is pasted into rtbContent at the current selection.
    ''' </summary>
    Private Sub ToRTFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToRTFToolStripMenuItem.Click
        Dim ChapterList As clsCollection(Of Integer) = GetSelectedChapterIDs(Me)
        If ChapterList.Count = 0 Then
            MsgBox("Please select one or more chapters first")
            Exit Sub
        End If
        Dim cParse As New clsParseScene(cProject)
        Dim Scene As clsScene
        Dim rtbBody As New RichTextBox
        Dim rtbContent As New RichTextBox
        Dim FinalDocument As String
        Dim Chapter As clsChapter
        Dim Scenes As Integer
        Dim FontName As String = cSettings.sGet("EditorFontName", "Segoe UI")
        Dim FontSize As Single = cSettings.sGet("EditorFontSize", 10.0F)
        Dim BlankFilename As String = "SelectedChapters.rtf"
        Dim NewFilename As String
        ' A single chapter's title becomes the suggested filename; if stripping characters leaves
        ' only the extension, a fixed untitled name is used instead.
        If ChapterList.Count = 1 Then
            NewFilename = cFile.StripBadFileChar(cProject.ChapterByID(ChapterList.Item(1)).Title) & ".rtf"
            If NewFilename <> ".rtf" Then BlankFilename = NewFilename Else BlankFilename = "UntitledChapter.rtf"
        End If
        Dim ExportFile As String = cFileSel.GetOutputFilename("Specify your chapter file", cProject.ExportFolder, BlankFilename, "*.rtf", Not cSettings.sGet("OverwriteExport", False))

        Dim ChapterCounter As Integer = 0
        Dim SceneCounter As Integer = 0

        Dim Markup As String
        ' An empty name means the file dialog was cancelled.
        If ExportFile = "" Then Exit Sub
        Try
            For Each Chid As Integer In ChapterList
                Chapter = cProject.ChapterByID(Chid)
                ' Non-regular chapters are skipped and are not counted, so the page break first
                ' appears before the second regular chapter.
                If Chapter.RegularChapter = False Then Continue For
                ChapterCounter += 1
                SceneCounter = 0
                rtbBody.Text = vbCrLf & vbCrLf & vbCrLf & Chapter.Title & vbCrLf & vbCrLf

                ' A page break is placed at the start of every heading after the first exported
                ' chapter.
                If ChapterCounter > 1 Then
                    'insert a page break
                    rtbBody.Select(0, 0)
                    rtbBody.SelectedRtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang3081\uc1 \pard \page \widowctrl \par }"
                End If
                rtbBody.SelectAll()
                rtbBody.SelectionAlignment = HorizontalAlignment.Center
                rtbBody.SelectionFont = New Font(FontName, FontSize + 2, FontStyle.Bold)
                ' The paste point is placed just before the last character of what has been built
                ' so far.
                If rtbContent.TextLength > 0 Then rtbContent.Select(rtbContent.TextLength - 1, 0)
                rtbContent.SelectedRtf = rtbBody.Rtf
                Scenes = Chapter.SceneCount
                For CSceneIndex As Integer = 1 To Scenes
                    Scene = cProject.SceneByID(Chapter.SceneIDByIndex(CSceneIndex))
                    ' Scenes marked for conditional export without the RTF flag, and unused
                    ' scenes, are skipped. They do not increment SceneCounter, so they add no
                    ' separator.
                    If (Scene.ExportCondSpecific And Scene.ExportWhenRTF = False) OrElse Scene.Unused Then Continue For
                    rtbContent.Select(rtbContent.TextLength - 1, 0)
                    'add scene break
                    If SceneCounter >= 1 Then
                        ' The centred "* * *" separator goes only between exported scenes and is
                        ' left out when a scene continues the previous one.
                        If Not Scene.AppendToPrevious Then
                            rtbBody.Text = vbCrLf & "* * *" & vbCrLf & vbCrLf
                            rtbBody.SelectAll()
                            rtbBody.SelectionAlignment = HorizontalAlignment.Center
                            rtbBody.SelectionFont = New Font(FontName, FontSize)
                            rtbContent.SelectedRtf = rtbBody.Rtf
                        End If
                    End If

                    ' Scene markup with variables parsed for RTF is converted to RTF, then its
                    ' paragraphs are reformatted before pasting.
                    Markup = cParse.MarkupWithParsedVars(Scene, New clsCollection(Of String), eFinalExportType.ForRTF, "")

                    Markup = cRTF.MarkupToRTF(Markup)
                    Markup = modRTFSubs.ReformatRTFParaF(cRTF, Markup)
                    ' If the control rejects the generated RTF, the string is inserted as plain
                    ' text instead.
                    Try
                        rtbContent.SelectedRtf = Markup
                    Catch ex As Exception
                        rtbContent.SelectedText = Markup 'add body
                    End Try
                    SceneCounter += 1
                Next
            Next

            ' Nothing is written when no text was collected; otherwise the folder of the saved
            ' file is opened.
            If rtbContent.TextLength > 0 Then
                cFile.WriteAsciiForced(ExportFile, rtbContent.Rtf)
                cFile.RunFile(cFile.PathOnly(ExportFile))
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Shortcuts act only when Ctrl and Shift are both held, and not while the project is empty. X
    ''' exports to LaTeX through a chapter picker, E edits the current scene, S saves, B backs up
    ''' and M triggers the ebook menu item. Only those combinations are marked Handled.
    ''' </summary>
    Private Sub frmMain_KeyUp(Sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        'shortcut functionality from here
        Dim Manual As Boolean
        If cProject.IsEmpty Then Exit Sub

        Try
            If e.Control And e.Shift Then Manual = True
            If e.KeyCode = Keys.X Then
                If Manual Then
                    e.Handled = True
                    Try
                        Dim Options As New clsPickOpts
                        Options.EnableLatexSelect = True
                        Dim form As New frmPickChapters(cProject, Options)
                        If form.ShowDialog() = DialogResult.OK Then
                            ' Export returns the output path, and it is opened only when the path
                            ' is not empty.
                            Dim Result = (New clsExportToLaTeX()).Export(cProject, Options)
                            If Result.Length > 0 Then cFile.RunFile(Result)
                        End If
                    Catch ex As Exception
                        LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod())
                    End Try
                End If
            ElseIf e.KeyCode = Keys.E Then
                If Manual Then
                    e.Handled = True
                    EditCurrentScene()
                End If

            ElseIf e.KeyCode = Keys.S Then
                If Manual Then
                    e.Handled = True
                    If cProject.NotBlank() Then
                        Try
                            SaveProject(True, True)
                        Catch ex As Exception
                            LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod())
                        End Try
                    End If
                End If
            ElseIf e.KeyCode = Keys.B Then
                If Manual Then
                    e.Handled = True
                    DoCompleteBackup(False)
                End If
            ElseIf e.KeyCode = Keys.M Then
                If Manual Then
                    e.Handled = True
                    ToEbookToolStripMenuItem.PerformClick()
                End If


            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Each tag report pairs a report object with its tag list and the noun shown by DoTagReport.
    ''' </summary>
    Private Sub PrintsScenesPerTagToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintsScenesPerTagToolStripMenuItem.Click

        Dim rpt As New clsPrintScenesPerTag(cProject)
        Dim Tags As clsCollection(Of String) = SceneTags(cProject, False)
        DoTagReport(rpt, Tags, "scenes")
    End Sub

    Private Sub PrintCharactersPerTagToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintCharactersPerTagToolStripMenuItem.Click
        Dim rpt As New clsPrintCharPerTag(cProject)
        Dim Tags As clsCollection(Of String) = CharTags(cProject)
        DoTagReport(rpt, Tags, "characters")
    End Sub

    Private Sub PrintLocationsPerTagToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintLocationsPerTagToolStripMenuItem.Click
        Dim rpt As New clsPrintLocPerTag(cProject)
        Dim Tags As clsCollection(Of String) = LocationTags(cProject)
        DoTagReport(rpt, Tags, "locations")
    End Sub

    Private Sub PrintItemsPerTagToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintItemsPerTagToolStripMenuItem.Click
        Dim rpt As New clsPrintItemPerTag(cProject)
        Dim Tags As clsCollection(Of String) = ItemTags(cProject)
        DoTagReport(rpt, Tags, "items")
    End Sub

    ''' <summary>
    ''' DoEvents lets the status strip repaint during long-running loops.
    ''' </summary>
    Private Sub PrintProgress(ProgressString As String)
        tssPrintProgress.Text = ProgressString
        cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' Maximum is set before Value so Value is checked against the new range. A Count outside 0 to
    ''' Max throws and is swallowed, and the text is still updated.
    ''' </summary>
    Private Sub PrintProgressBar(ProgressString As String, Count As Integer, Max As Integer)
        Try
            tssProgress.Minimum = 0
            tssProgress.Maximum = Max
            tssProgress.Value = Count
            tssProgress.Visible = True
        Catch
        End Try
        tssPrintProgress.Text = ProgressString
        cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' Relays project loading progress to the splash form only while one exists.
    ''' </summary>
    Private Sub ProjectProgress(ProgressString As String) Handles cProject.Progress
        Try
            If Splash IsNot Nothing Then Splash.UpdateSplash(ProgressString)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The splash form is created once and reused on later calls.
    ''' </summary>
    Private Sub CreateProjectSplash()
        Try
            If Splash Is Nothing Then Splash = New frmSplash(SplashImage())
            Splash.Show()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' A failure here, including when no splash was ever created, is logged rather than raised.
    ''' </summary>
    Private Sub HideProjectSplash()
        Try
            Splash.Hide()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub BackupToFTPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackupToFTPToolStripMenuItem.Click
        cLang.TransMsgBox("Please configure an FTP site.")
    End Sub

End Class
