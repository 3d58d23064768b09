' Moves one scene's data between the project model and the editor's controls. DataToForm looks up
' a scene by ID and fills every tab from it, and FormToData copies the control values back into a
' scene. The helpers around them cover spell-check colouring, colour resets, undo and redo, word
' lookup, find and replace, backups and rotating tips. Loading raises SuppressComboChange so
' handlers ignore programmatic changes, then clears SceneDirty at the end, while edits push onto
' SceneDirty. Operations that rewrite the editor's RTF are bracketed by BeforeChanges and
' AfterChanges.
Imports LibLorbeto
Imports LibLorbeto.SJSpell
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports LibYW7.clsScene
Imports yWriter7.YWSubs

Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the selected scene combo item's Title in step with the typed title, but returns early
    ''' while SuppressComboChange is set, so DataToForm loading a title does not rename the item;
    ''' any exception is swallowed.
    ''' </summary>
    Private Sub txtTitle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTitle.TextChanged
        Try
            If SuppressComboChange Then Return
            Dim Item As clsComboItem = CType(cmbScene.SelectedItem, clsComboItem)
            If Item IsNot Nothing Then
                Item.Title = txtTitle.Text
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Any key pressed in the title, including navigation keys, marks the scene dirty; the
    ''' TextChanged handler does not.
    ''' </summary>
    Private Sub txtTitle_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyDown
        SceneDirty.Push(True)
    End Sub


    ''' <summary>
    ''' The options are copied into CurrentFind first so later find commands reuse them; a single
    ''' replace that succeeds moves on to the next match, while replace-all is wrapped in
    ''' BeforeChanges/AfterChanges as one change.
    ''' </summary>
    Private Sub Find_DoReplace(Options As SJFind.FindOptions) Handles Find.ReplaceEvent
        CurrentFind.CopyFrom(Options)
        If Options.FindType = SJFind.FindType.ReplaceOne Then
            If DoReplace(Find, cFind, txtMain, Options) Then DoFind()
        ElseIf Options.FindType = SJFind.FindType.ReplaceAll Then
            BeforeChanges()
            DoReplaceAll(Find, cFind, txtMain, Options)
            AfterChanges(True)
        End If
    End Sub

    ''' <summary>
    ''' Marks the editor done, stops the font, word-count and backup timers and any speech, then
    ''' raises a finished event carrying this editor's scene ID; failures are logged, not rethrown.
    ''' </summary>
    Private Sub ExitForm()
        Try
            EditorDone = True
            TimerFillFontCombo.Stop()
            StopWCTimer()
            StopBackupTimer()
            If Talking Then StopTalking()
            RaiseEvent EditorDidSomething(New EditorFinishedEvent(LocalScID))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Sends the current RTF, title and scene ID to the backup store; ForceIt is passed straight
    ''' through, and any failure is swallowed so editing carries on.
    ''' </summary>
    Private Sub AutoBackup(ByVal ForceIt As Boolean)
        Try
            EditorBackups.AutoBackup(cProject, Me.txtMain.Rtf, txtTitle.Text, LocalScID, ForceIt)
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' d persists between calls and is advanced before the tip is chosen, wrapping above 5, so tips
    ''' cycle 1 to 5; with d at 5 the next call sets it to 6, wraps it to 1 and returns the first
    ''' tip.
    ''' </summary>
    Private Function NextReminder() As String
        Dim TheTip As String = ""
        d += 1
        If d > 5 Then d = 1

        Select Case d
            Case 1 : TheTip = "Enclose comments in your scenes between /* these programming-style markers */ and they won't be included in the wordcount."
            Case 2 : TheTip = "Sometimes it's quicker to rewrite a short scene from scratch than to keep editing it."
            Case 3 : TheTip = "Use all five senses: taste, touch, smell, hearing and sight."
            Case 4 : TheTip = "Break long scenes into smaller pieces to make rewriting easier. You can join them up again later."
            Case 5 : TheTip = "Take a 5-10 minute break every hour. Walk, exercise, make a drink."
        End Select

        NextReminder = TheTip
    End Function

    Private Sub SpellCheck(ByVal Force As Boolean)

        ' The navigation buttons are reset to the plain colour first, so they only show the
        ' spelling colour when this run finds errors.
        DisableSpellingButtons()
        If (Not cSpell.DictAvailable) Then Exit Sub
        If txtMain.SelectionLength > 0 Then Exit Sub
        ' When not forced and neither check-on-save nor realtime spelling is on, only the include
        ' markers are refreshed.
        If (Not Force) AndAlso ((Not CheckSpellOnSave) And (Not RealtimeSpelling)) Then
            MarkIncludes(txtMain)
            Exit Sub
        End If
        ' Guards against re-entry while a check is already running.
        If AlreadySpellChecking Then Exit Sub
        AlreadySpellChecking = True
        Try

            BeforeChanges()
            Try
                ' Previous spelling highlights are cleared before re-marking, so corrected words
                ' lose their colour.
                txtMain.Rtf = ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Spelling))
                Dim resultsXX = SpellCheckPlainText(txtMain.Text)
                If resultsXX.Count > 0 Then
                    ApplyColourToRTB(txtMain, resultsXX, cTheme.Colour(ColourNames.Spelling))
                    EnableSpellingButtons()
                End If

                MarkIncludes(txtMain)

            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            AfterChanges(True)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        ' Reset after both Try blocks, so an exception cannot leave spell checking permanently
        ' blocked.
        AlreadySpellChecking = False

    End Sub


    ''' <summary>
    ''' The navigation buttons' colour signals whether the last check found errors: the scenes
    ''' colour here, the spelling colour below.
    ''' </summary>
    Private Sub DisableSpellingButtons()
        tsbNextError.ForeColor = cTheme.Colour(ColourNames.Scenes)
        tsbPrevError.ForeColor = cTheme.Colour(ColourNames.Scenes)
    End Sub


    Private Sub EnableSpellingButtons()
        tsbNextError.ForeColor = cTheme.Colour(ColourNames.Spelling)
        tsbPrevError.ForeColor = cTheme.Colour(ColourNames.Spelling)
    End Sub


    Private Sub ResetFontColourNew()

        ' Without a colour table the RTF has no colours to reset, so the rewrite is skipped.
        If Not txtMain.Rtf.Contains("\colortbl ") Then Return

        BeforeChanges()
        Try
            txtMain.Rtf = ResetAllTextColours(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.EditorFG))
        Catch ex As Exception
        End Try
        AfterChanges(False)

    End Sub

    ''' <summary>
    ''' The scene is marked dirty before undoing, even if there is nothing to undo.
    ''' </summary>
    Private Sub Undo()
        Try
            SceneDirty.Push(True)
            Me.txtMain.Undo()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub Redo()
        txtMain.DebugList()
        Try
            SceneDirty.Push(True)
            Me.txtMain.Redo()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Url is a template whose "@@@" is replaced by the selected word; a selection of " dog "
    ''' becomes "dog" after trimming, while "red dog" is rejected because it contains a space.
    ''' Punctuation is cleaned and the word trimmed again before the file is run.
    ''' </summary>
    Private Sub WordLookup(ByVal Url As String)
        Try
            Dim Word As String
            Word = Compat.CompatStd.Trim(txtMain.SelectedText)
            If Word = vbNullString Then
                cLang.TransMsgBox("Please select a word")
                Exit Sub
            End If
            If Compat.CompatStd.Instr(Word, " ", Compat.CompatStd.CompareMethod.Text) > 0 Then
                cLang.TransMsgBox("Please select a single word")
                Exit Sub
            End If
            Word = cSpell.CleanPunctuationF(Word)
            Word = Compat.CompatStd.Trim(Word)
            cFile.RunFile(Compat.CompatStd.Replace(Url, "@@@", Word))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the form from scene ScID; TextToo decides whether the editor body is reloaded or only
    ''' its undo history cleared. The markup tab's mode is set before the ID is checked, so it
    ''' changes even for an unknown ID.
    ''' </summary>
    Public Sub DataToForm(ScID As Integer, TextToo As Boolean)

        Dim i As Integer
        Dim Scene As clsScene = cProject.SceneByID(ScID)

        If cProject.PlainTextMode Then
            tabMarkup.Text = "RTF Preview"
            cmdStore.Visible = False
            lblRawMarkup.Visible = False
            rtbMarkup.ReadOnly = True
        Else
            tabMarkup.Text = "Raw Markup"
            lblRawMarkup.Visible = True
            cmdStore.Visible = True
            rtbMarkup.ReadOnly = False
        End If

        ' An unknown ID is reported and logged, and the rest of the form keeps its previous
        ' contents.
        If Scene Is Nothing Then
            MsgBox("Scene ID " & ScID & " not part of this project")
            cLog.Add("Scene ID " & ScID & " not part of this project")
            Exit Sub
        End If

        AlreadySpellChecking = False
        ' The title stays read-only during loading and is made editable again near the end.
        txtTitle.ReadOnly = True
        Dim pChap As LibYW7.clsChapter = cProject.ChapterThatOwns(ScID)
        lblUnusedIndicator.Text = ""
        ' Colours are reset first, then an unused type-0 scene or a non-regular owning chapter
        ' turns them on; when both apply, the chapter message replaces the scene message.
        ResetUnusedColours()
        If Scene.Type = 0 And Scene.Unused Then
            SetUnusedColours()
            lblUnusedIndicator.Text = "UNUSED SCENE"
        End If

        Try
            tssChaptername.Text = pChap.Title
            If Not pChap.RegularChapter Then
                tssChaptername.Text &= " **UNUSED/INFO** "
                lblUnusedIndicator.Text = "Scene within UNUSED/INFO Chapter"
                SetUnusedColours()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' Index 1 is the first scene in its chapter, which has no previous scene to append to,
            ' so the box is cleared and disabled.
            If cProject.ChapterThatOwns(ScID).SceneIndex(ScID) = 1 Then
                chkAppendToPrev.Enabled = False
                chkAppendToPrev.Checked = False
            Else
                chkAppendToPrev.Enabled = True
                chkAppendToPrev.Checked = Scene.AppendToPrevious
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' -1 cannot match any real text length.
        WordCountTextlength = -1
        Try
            txtTitle.Text = Scene.Title
            txtDesc.Text = Scene.DescText
            txtConflict.Text = Scene.Conflict
            txtGoal.Text = Scene.Goal
            txtOutcome.Text = Scene.Outcome
            txtNotes.Text = Scene.Notes
            SetNoteIcon(Scene)
            ' Each tab shows its icon only when the scene has entries of that kind.
            If Scene.CharCount = 0 Then
                Me.TabCharacters.ImageKey = ""
            Else
                Me.TabCharacters.ImageKey = "New_Ico_Char_Secondary_Sml.png"
            End If

            If Scene.LocationCount = 0 Then
                Me.TabLocations.ImageKey = ""
            Else
                Me.TabLocations.ImageKey = "New_Ico_Location_Sml.png"
            End If

            If Scene.ItemCount = 0 Then
                Me.TabItems.ImageKey = ""
            Else
                Me.TabItems.ImageKey = "New_Ico_Item_Sml.png"
            End If

            Try
                Me.txtMain.Focus()
            Catch
            End Try

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        FillAllCombos(Scene, False)

        SetupLists()
        FillAllThingsLists()
        FillThingsInSceneLists(ScID)

        ' Held True until near the end so change handlers ignore the values set while loading.
        SuppressComboChange = True
        Try
            chkExporterTagPresent.Checked = Scene.UseExporterTags

            Dim tag As String
            ListAllTags.Items.Clear()
            For Each tag In cProject.AllRecipeTags
                ListAllTags.Items.Add(tag)
            Next

            ListActiveTags.Items.Clear()
            For Each tag In Scene.ActiveExporterTags
                ListActiveTags.Items.Add(tag)
            Next

            optConditions.Checked = Scene.ExportCondSpecific
            ' If the conditions option is not set, Always is checked, so one of the pair is always
            ' selected.
            If Not optConditions.Checked Then optAlways.Checked = True

            chkWhenHTML.Checked = Scene.ExportWhenHTML
            chkWhenText.Checked = Scene.ExportWhenText
            chkWhenRTF.Checked = Scene.ExportWhenRTF
            chkWhenRTFChapters.Checked = Scene.ExportWhenRTFChapters
            chkWhenLatex.Checked = Scene.ExportWhenLaTeX

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' When reloading text, snapshots are suppressed, the box is cleared, and indent and font
        ' are set before content goes in: plain text mode loads the markup as text, otherwise it
        ' is converted to RTF; empty markup skips conversion.
        If TextToo Then
            SuppressSnapshot.Push(True)
            txtMain.Clear()
            txtMain.Text = ""
            Try
                Me.txtMain.Focus()
            Catch
            End Try
            SetIndent(txtMain)
            Try
                txtMain.Font = CurrentEditorWindowsFont()
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            If Scene.Markup.Length = 0 Then
                txtMain.Text = ""
            Else
                If cProject.PlainTextMode Then
                    txtMain.Text = Scene.Markup
                Else
                    txtMain.Rtf = MarkupToEditorRTF(Scene.Markup)
                End If
            End If

            CleanRTF()
            Try
                Me.txtMain.Focus()
            Catch
            End Try

            SetForeColour(cTheme.Colour(ColourNames.EditorFG))
        Else
            Me.txtMain.ClearUndo()
        End If

        If Scene.ReactionScene Then
            optReaction.Checked = True
        Else
            optAction.Checked = True
        End If

        SetGoalsLabels()

        If Scene.SubPlot Then
            optSubplot.Checked = True
        Else
            optPlot.Checked = True
        End If

        Try
            ' Field values are one-based and combo indexes zero-based: Field(2) = 3 selects index
            ' 2. A value of 0 gives -1, which falls back to the first entry, while a value past
            ' the list throws, is logged and ends the loop.
            For i = 1 To 4
                cmbFieldVal(i - 1).SelectedIndex = Scene.Field(i) - 1
                If cmbFieldVal(i - 1).SelectedIndex = -1 Then cmbFieldVal(i - 1).SelectedIndex = 0
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try


        txtTags.Text = Scene.Tags
        txtDay.Text = Scene.Day_Renamed
        cmbHour.SelectedIndex = Scene.Hour_Renamed
        cmbMinute.SelectedIndex = Scene.Minute_Renamed

        Try
            ' Three cases: a specific date shows date and 24-hour time (for example 14:05),
            ' all-zero day, hour and minute use the saved date-mode setting, and anything else
            ' shows the day/hour/minute frame.
            If Scene.SpecificDateMode Then
                ShowSpecificDateFrame()
                lblSpecificDate.Text = Scene.SpecificDateTime.Date
                lblSpecificTime.Text = Compat.CompatStd.Format(Scene.SpecificDateTime, "HH:mm")
            ElseIf Scene.Day_Renamed = 0 And Scene.Hour_Renamed = 0 And Scene.Minute_Renamed = 0 Then
                ReadDateModeSetting()
            Else
                ShowDHMFrame()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' Zero or negative durations are shown as 0.
            txtLastsDays.Text = IIf(Scene.LastsDays > 0, Scene.LastsDays, 0)
            cmbLastsHours.SelectedIndex = IIf(Scene.LastsHours > 0, Scene.LastsHours, 0)
            cmbLastsMinutes.SelectedIndex = IIf(Scene.LastsMinutes > 0, Scene.LastsMinutes, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            Me.txtMain.Focus()
        Catch
        End Try

        ShowSceneWordCount()

        ReadFontBarSetting()

        ReadAllowTabsSetting()

        DisplayTextRighttoleftToolStripMenuItem.Checked = cProject.cFields.Bool("RightToLeft")
        ApplyTextDirection()

        txtImageFile.Text = Scene.ImageFile
        ' The image tab gets an icon only when the file name is not blank.
        If Compat.CompatStd.Trim(txtImageFile.Text) = vbNullString Then
            tabImage.ImageKey = ""
        Else
            tabImage.ImageKey = "New_Ico_Palette_Sml.png"
        End If

        ProjectImageFolder = cProject.ImagesFolder
        DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, tabImage)


        AddCharsEtcToCustomDict()

        Try
            Me.txtMain.Focus()
        Catch
        End Try

        HighlightCharLocItems()

        SetLineSpacingInRTF()

        ' The title becomes editable and suppression ends only after every control is filled.
        txtTitle.ReadOnly = False

        SuppressComboChange = False

        ' The undo history is cleared so the user cannot undo the load itself; DoEvents then lets
        ' pending events run before SceneDirty is cleared, so changes raised by loading do not
        ' leave the scene dirty.
        txtMain.ClearUndo()

        cDelay.DoEvents()
        SceneDirty.Clear()

    End Sub


    ''' <summary>
    ''' Copies every control back into cScene. The word-count and backup timers are stopped at the
    ''' start and restarted at the end; an exception is logged and shown, and skips the restart.
    ''' </summary>
    Private Sub FormToData(ByVal cScene As clsScene)
        Dim i As Integer
        Dim vpID As Integer
        Try

            StopWCTimer()
            StopBackupTimer()

            cProject.CurrentEditorTab = TabControlMain.SelectedIndex

            ' With no viewpoint selected, vpID stays 0 and only a warning is logged before it is
            ' applied.
            If cmbViewpoint.SelectedIndex >= 0 Then
                vpID = CType(cmbViewpoint.SelectedItem, clsComboItem).ID
            Else
                cLog.AddWarning("Viewpoint not set", System.Reflection.MethodBase.GetCurrentMethod)
            End If

            ' A character already in the scene becomes the viewpoint only if it differs from the
            ' current one; otherwise the viewpoint is set by ID.
            If cScene.ContainsCharID(vpID) Then
                If Not cScene.ViewPointID() = vpID Then
                    cScene.ChangeViewpointByID(vpID)
                End If
            Else
                cScene.SetViewpointByID(vpID)
            End If

            cScene.Title = txtTitle.Text
            cScene.DescText = txtDesc.Text
            cScene.Goal = txtGoal.Text
            cScene.Conflict = txtConflict.Text
            cScene.Outcome = txtOutcome.Text
            cScene.Notes = txtNotes.Text

            cScene.UseExporterTags = chkExporterTagPresent.Checked
            cScene.ClearActiveExporterTags()
            For Each tag As String In ListActiveTags.Items
                cScene.AddToActiveExporterTags(tag)
            Next tag

            cScene.ExportCondSpecific = optConditions.Checked
            cScene.ExportWhenHTML = chkWhenHTML.Checked
            cScene.ExportWhenText = chkWhenText.Checked
            cScene.ExportWhenRTF = chkWhenRTF.Checked
            cScene.ExportWhenRTFChapters = chkWhenRTFChapters.Checked
            cScene.ExportWhenLaTeX = chkWhenLatex.Checked

            cScene.AppendToPrevious = chkAppendToPrev.Checked

            SetNoteIcon(cScene)

            ' A visible day/hour/minute frame turns specific-date mode off. Otherwise a parsable
            ' date turns it on, a bad time becomes "00:00", and seconds are dropped, so a date
            ' with "14:05" is stored at 14:05:00. If neither applies, the mode is left unchanged.
            If fraDHM.Visible Then
                cScene.SpecificDateMode = False
            ElseIf Compat.CompatStd.IsDate(Me.lblSpecificDate.Text) Then
                If Not Compat.CompatStd.IsDate(Me.lblSpecificTime.Text) Then lblSpecificTime.Text = "00:00"
                cScene.SpecificDateMode = True
                Dim SpecificTime As Date = TimeValue(lblSpecificTime.Text)
                cScene.SpecificDateTime = DateValue(Me.lblSpecificDate.Text).Add(New TimeSpan(SpecificTime.Hour,
                                                                                              SpecificTime.Minute,
                                                                                              0))
            End If


            If cProject.PlainTextMode Then
                cScene.Markup = txtMain.Text
            Else
                cScene.Markup = cRTF.RTFToMarkup(txtMain.Rtf)
            End If

            ' Version 5 projects also have the scene's RTF saved under the project path.
            If cProject.LoadedProjectVersion = 5 Then
                cScene.SaveRTFV5(cProject.ProjectPath)
            End If

            ' Inverse of the mapping in DataToForm: index 2 is stored as Field 3.
            For i = 1 To 4
                cScene.Field(i) = cmbFieldVal(i - 1).SelectedIndex + 1
            Next

            ' Status is one-based too; no selection (-1) stores 0.
            cScene.Status = cmbStatus.SelectedIndex + 1

            If optAction.Checked = True Then
                cScene.ReactionScene = False
            Else
                cScene.ReactionScene = True
            End If

            If optPlot.Checked = True Then
                cScene.SubPlot = False
            Else
                cScene.SubPlot = True
            End If

            cScene.Tags = txtTags.Text
            ' Val reads only the leading number, so "12abc" gives 12 and empty text gives 0.
            cScene.Day_Renamed = CInt(Compat.CompatStd.Val(txtDay.Text))
            cScene.Hour_Renamed = CInt(Compat.CompatStd.Val(cmbHour.Text))
            cScene.Minute_Renamed = CInt(Compat.CompatStd.Val(cmbMinute.Text))
            cScene.LastsDays = CInt(Compat.CompatStd.Val(txtLastsDays.Text))
            cScene.LastsHours = CInt(Compat.CompatStd.Val(cmbLastsHours.Text))
            cScene.LastsMinutes = CInt(Compat.CompatStd.Val(cmbLastsMinutes.Text))
            cScene.ImageFile = txtImageFile.Text

            StartWCTimer()
            StartBackupTimer()

        Catch ex As Exception
            modShowError.LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try


    End Sub

    ''' <summary>
    ''' Reads txtNotes rather than Scene.Notes, so callers must fill the notes box first; non-empty
    ''' notes get the to-do icon for type-2 scenes and the note icon otherwise.
    ''' </summary>
    Private Sub SetNoteIcon(Scene As clsScene)
        Try
            If txtNotes.Text.Length = 0 Then
                TabNotes.ImageKey = ""
            ElseIf Scene.Type = 2 Then
                TabNotes.ImageKey = "New_Ico_Todo_Sml.png"
            Else
                TabNotes.ImageKey = "New_Ico_Note_Sml.png"
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
