' Handles the scene editor's toolbar buttons, context menus and list events, and keeps its combos
' and thing lists in step with changes made elsewhere in the project. Setup routines fill the
' field, time, status and highlight controls, and click handlers pass the real work to routines
' such as SwitchScene, SaveChanges and EditSelectedCharacter. The shared SuppressComboChange flag
' is raised around code-driven combo and list changes so that selection-changed handlers return
' early. EditorDone, set by save-and-exit, stops the previous and next buttons from moving. The
' AddedNew and SavedScene routines refill combos and lists after project edits, then restore the
' earlier selection by ID.
Imports yWriter7.YWRichTextBox
Imports System.ComponentModel
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbetoWin
Imports yWriter7.YWRichTextBox.Globals.modMarkup
Imports LibLorbetoControls.CustomControls
Imports System.Drawing.Drawing2D
Imports LibYW7.Globals
Imports LibLorbetoWin.Globals


Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the four field combos and labels into arrays in slot order and stores each slot
    ''' number 0 to 3 in Tag, so code that is handed only the control can read back which slot it
    ''' is.
    ''' </summary>
    Private Sub SetupControlArrays()
        Try
            cLog.AddWarning("Setting up control arrays", System.Reflection.MethodBase.GetCurrentMethod)

            cmbFieldVal = New ComboBox() {cmbField0, cmbField1, cmbField2, cmbField3}
            lblFieldTitle = New Label() {lblField0, lblField1, lblField2, lblField3}
            For i As Integer = 0 To 3
                lblFieldTitle(i).Tag = i
                cmbFieldVal(i).Tag = i
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the hour combos with 0 to 23 and the minute combos with 00 to 59, but only while they
    ''' are empty, so repeated calls add no duplicates. SuppressComboChange stays raised until both
    ''' blocks finish, so setting SelectedIndex to 0 does not trigger change handling. Because each
    ''' block has its own Try, a failure in the hours still lets the minutes fill.
    ''' </summary>
    Private Sub FillTimeCombos()
        SuppressComboChange = True

        Try
            ' Only cmbHour is tested, and cmbLastsHours is cleared and refilled along with it, so
            ' the pair is expected to fill together.
            If cmbHour.Items.Count = 0 Then
                cmbHour.Items.Clear()
                cmbLastsHours.Items.Clear()
                For i As Integer = 0 To 23
                    cmbHour.Items.Add(CStr(i))
                    cmbLastsHours.Items.Add(CStr(i))
                Next i
                cmbHour.SelectedIndex = 0
                cmbLastsHours.SelectedIndex = 0
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            If cmbMinute.Items.Count = 0 Then
                cmbMinute.Items.Clear()
                cmbLastsMinutes.Items.Clear()
                For i As Integer = 0 To 59
                    ' Minutes are padded to two digits, so 5 becomes "05"; hours are added
                    ' unpadded.
                    cmbMinute.Items.Add(Format(i, "00"))
                    cmbLastsMinutes.Items.Add(Format(i, "00"))
                Next i
                cmbMinute.SelectedIndex = 0
                cmbLastsMinutes.SelectedIndex = 0
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        SuppressComboChange = False
    End Sub

    ''' <summary>
    ''' The highlight dropdown keeps two fixed entries at its end. Everything ahead of them is
    ''' removed, then one entry per HighlightColors element is inserted before them. If nothing was
    ''' added, a single yellow entry is inserted so the menu offers at least one highlight.
    ''' </summary>
    Private Sub FillHighlightMenu()
        Try
            ' Removes the item at index 0 repeatedly until only the two trailing entries are left.
            Do While tsmHighlight.DropDownItems.Count > 2
                tsmHighlight.DropDownItems.RemoveAt(0)
            Loop
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            For i As Integer = 0 To HighlightColors.Length - 1
                AddHighlightTSM(HighlightColors(i), i)
            Next i
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' A count of two or less means the loop added nothing, either because the array was
            ' empty or because every add failed.
            If tsmHighlight.DropDownItems.Count <= 2 Then
                AddHighlightTSM(Color.Yellow, 0)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a menu item whose Tag holds the colour as an ARGB integer, with a 16x16 swatch as its
    ''' image and HighlightClicked as its click handler. When only the two fixed entries exist, the
    ''' item goes to index 0; otherwise it goes to Count - 2, just ahead of them, so colours stay in
    ''' array order. For example, with colours A and B already present (count 4), C is inserted at
    ''' index 2, after B.
    ''' </summary>
    Private Sub AddHighlightTSM(NewColour As Color, Index As Integer)
        Try
            Dim NewTSM As New ToolStripMenuItem
            With NewTSM
                .Tag = NewColour.ToArgb

                Dim TSMIcon As Bitmap
                TSMIcon = New Bitmap(16, 16, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

                Dim Temp As Graphics = Graphics.FromImage(TSMIcon)
                Temp.Clear(NewColour)
                .Image = TSMIcon
                ' Only the Graphics object is disposed; the bitmap stays in use as the item's
                ' image.
                Temp.Dispose()

                ' The label number comes from the count before insertion minus the two fixed
                ' entries plus one. The first colour, added at count 2, is "Highlight 1" and the
                ' next is "Highlight 2". The name instead uses Index + 1, so the yellow fallback
                ' with index 0 is named "colour_1".
                .Text = "Highlight " & tsmHighlight.DropDownItems.Count - 1
                .Name = "colour_" & (Index + 1).ToString
            End With

            If tsmHighlight.DropDownItems.Count = 2 Then
                tsmHighlight.DropDownItems.Insert(0, NewTSM)
            Else
                tsmHighlight.DropDownItems.Insert(tsmHighlight.DropDownItems.Count - 2, NewTSM)
            End If

            AddHandler NewTSM.Click, AddressOf HighlightClicked

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Starts at 1, so StatusNames(0) is left out and combo index i shows the translation of
    ''' StatusNames(i + 1). The flag is lowered outside the Try, so a failure does not leave it
    ''' raised.
    ''' </summary>
    Private Sub FillStatusCombo()
        Try
            SuppressComboChange = True

            cmbStatus.Items.Clear()

            For i As Integer = 1 To StatusNames.Length - 1
                cmbStatus.Items.Add(cLang.GetTranslation(StatusNames(i)))
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        SuppressComboChange = False
    End Sub

    Private Sub tsbBold_Click(sender As Object, e As EventArgs) Handles tsbBold.Click
        MarkSelectionBold()
    End Sub

    Private Sub tsbItalic_Click(sender As Object, e As EventArgs) Handles tsbItalic.Click
        MarkSelectionItalic()
    End Sub

    Private Sub tsbUnderline_Click(sender As Object, e As EventArgs) Handles tsbUnderline.Click
        MarkSelectionUnderline()
    End Sub

    ''' <summary>
    ''' WhichSJListClicked works out which list the menu was opened over, and the matching editor
    ''' runs for a character, location or item list. A list that matches none of the six does
    ''' nothing.
    ''' </summary>
    Private Sub tsmEditListItem_Click(sender As Object, e As EventArgs) Handles tsmEditListItem.Click
        Try
            Dim ClickedList As SJList

            ClickedList = YWSubs.WhichSJListClicked(sender)

            If ClickedList.Equals(ListCharUsed) Then
                EditSelectedCharacter(ListCharUsed)
            ElseIf ClickedList.Equals(ListCharAll) Then
                EditSelectedCharacter(ListCharAll)
            ElseIf ClickedList.Equals(ListLocUsed) Then
                EditSelectedLocation(ListLocUsed)
            ElseIf ClickedList.Equals(ListLocAll) Then
                EditSelectedLocation(ListLocAll)
            ElseIf ClickedList.Equals(ListItemsUsed) Then
                EditSelectedItem(ListItemsUsed)
            ElseIf ClickedList.Equals(ListItemsAll) Then
                EditSelectedItem(ListItemsAll)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListCharUsed_DoubleClick(sender As Object, e As EventArgs) Handles ListCharUsed.MouseDoubleclick
        EditSelectedCharacter(ListCharUsed)
    End Sub

    ''' <summary>
    ''' Shows the character picked in the used-characters list unless the change came from code
    ''' while SuppressComboChange was raised.
    ''' </summary>
    Private Sub ListCharPresent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCharUsed.SelectedIndexChanged
        If SuppressComboChange Then
            Exit Sub
        End If

        DisplayCharacter(SelectedID(ListCharUsed))
    End Sub

    ''' <summary>
    ''' One context menu serves all the lists. Tag 0 marks the used-characters list and 1 marks any
    ''' other list. Edit and copy are enabled only when the list has items.
    ''' </summary>
    Private Sub ctxListsRC_Opening(sender As Object, e As CancelEventArgs) Handles ctxListsRC.Opening
        Try
            Dim SenderList As SJList

            SenderList = YWSubs.WhichSJListClicked(sender)

            'Is this a used list
            If SenderList.Equals(ListCharUsed) Then
                tsmEditListItem.Tag = 0
            Else
                tsmEditListItem.Tag = 1
            End If

            If SenderList.Items.Count <> 0 Then
                'Populated list for selecting an item to edit
                tsmEditListItem.Enabled = True

                'Populated list for copy to other scenes
                ctxCopyObjects.Enabled = True
            Else
                'Empty list
                tsmEditListItem.Enabled = False
                ctxCopyObjects.Enabled = False
            End If

            If Clipboard.ContainsText Then
                ctxPasteObjects.Enabled = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the lookup URL template from settings, falling back to a default, and writes it
    ''' straight back so the key is stored after first use and can be edited there. WordLookup then
    ''' uses that template.
    ''' </summary>
    Private Sub ctxThesLookup_Click(sender As Object, e As EventArgs) Handles ctxThesLookup.Click
        Dim ThesaurusPath As String

        ThesaurusPath = cSettings.sGet("ThesaurusURL", "http://www.thesaurus.com/browse/@@@")

        cSettings.sSet("ThesaurusURL", ThesaurusPath)

        WordLookup(ThesaurusPath)
    End Sub

    Private Sub ctxDictLookup_Click(sender As Object, e As EventArgs) Handles ctxDictLookup.Click
        Dim DictionaryPath As String

        DictionaryPath = cSettings.sGet("DictionaryURL", "http://www.dictionary.com/browse/@@@")

        cSettings.sSet("DictionaryURL", DictionaryPath)

        WordLookup(DictionaryPath)
    End Sub

    ''' <summary>
    ''' Strips punctuation and then surrounding spaces from the selection before adding it to the
    ''' custom dictionary, so "word, " is stored as "word". The selection is then collapsed and the
    ''' spell check run again with True. Unlike most handlers here, errors are also shown to the
    ''' user.
    ''' </summary>
    Private Sub ctxAddToDict_Click(sender As Object, e As EventArgs) Handles ctxAddToDict.Click
        Try
            Dim CleanWord As String = txtMain.SelectedText

            CleanWord = cSpell.CleanPunctuationF(CleanWord)

            CleanWord = Trim(CleanWord)
            cSpell.AddWordToCustomDict(CleanWord)

            'Set text length to reset possible prior selection
            txtMain.SelectionLength = 0

            'Recheck spelling
            SpellCheck(True)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the description with the selected text rather than appending to it, then deletes
    ''' the selection from the main text. Nothing happens when no text is selected.
    ''' </summary>
    Private Sub ctxCutAsDesc_Click(sender As Object, e As EventArgs) Handles ctxCutAsDesc.Click
        Try
            If txtMain.SelectionLength > 0 Then
                Dim CutText = txtMain.SelectedText
                txtDesc.Text = CutText
                txtMain.SelectedText = ""
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a multi-line selection into a one-line title. Running the double-space removal after
    ''' the line-break conversion also collapses any runs of spaces that the conversion leaves, so
    ''' "The" and "End" on two lines become "The End".
    ''' </summary>
    Private Sub ctxCutAsTitle_Click(sender As Object, e As EventArgs) Handles ctxCutAsTitle.Click
        Try
            If txtMain.SelectionLength > 0 Then
                Dim CutText = txtMain.SelectedText

                'Convert line breaks to spaces
                CutText = cText.CRLFToSpaces(CutText)

                'Remove double spaces
                CutText = cText.RemoveDblSpaces(CutText)

                txtTitle.Text = CutText
                txtMain.SelectedText = ""
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ctxPaste_Click(sender As Object, e As EventArgs) Handles ctxPaste.Click
        PasteClipboardToWindow()
    End Sub

    Private Sub ctxCopy_Click(sender As Object, e As EventArgs) Handles ctxCopy.Click
        CopySelectedToClipboard()
    End Sub

    ''' <summary>
    ''' Copies the selection to the clipboard, deletes it and pushes True onto SceneDirty to mark
    ''' the scene as changed. With nothing selected, no dirty mark is pushed.
    ''' </summary>
    Private Sub ctxCut_Click(sender As Object, e As EventArgs) Handles ctxCut.Click
        Try
            'Only save to the stack if there is something there to save
            If txtMain.SelectedText <> "" Then
                CopySelectedToClipboard()

                'Delete the content
                txtMain.SelectedText = ""

                SceneDirty.Push(True)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the scene and form settings, then clears ChangeStack so that Ctrl-Z and Ctrl-Y cannot
    ''' step back past the save.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            SaveChanges(True)
            SaveFormSettings()

            'Clear the history of Ctrl-Z and Ctrl-Y
            ChangeStack.Clear()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' EditorDone is set first so that auto-save and the previous and next handlers hold back while
    ''' the form closes. The timers are stopped and the controls disabled before SaveChanges(False)
    ''' runs, then ExitForm closes the form.
    ''' </summary>
    Private Sub cmdSaveAndExit_Click(sender As Object, e As EventArgs) Handles cmdSaveAndExit.Click
        Try
            'Signal to auto-save it needs to hold back
            EditorDone = True

            SaveFormSettings()
            StopWCTimer()
            StopBackupTimer()

            'Disable all buttons etc.
            DisableControls()

            'Save the content to the scene
            SaveChanges(False)

            'Close this form and return
            ExitForm()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Ignores the click once save-and-exit has started.
    ''' </summary>
    Private Sub cmdPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click
        If EditorDone Then
            Exit Sub
        End If

        ClickedPrev()
    End Sub

    ''' <summary>
    ''' Ignores the click once save-and-exit has started.
    ''' </summary>
    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        If EditorDone Then
            Exit Sub
        End If

        ClickedNext()
    End Sub

    ''' <summary>
    ''' With Ctrl held, jumps to the project's next scene with the same viewpoint; -1 means there is
    ''' none, so the editor stays put. Otherwise it moves to the next scene in the combo. At the
    ''' last scene it advances the chapter combo, wrapping from the last chapter to the first. For
    ''' example, scene 3 of 3 in the final chapter leads to chapter index 0.
    ''' </summary>
    Private Sub ClickedNext()
        If MyComputer.Keyboard.CtrlKeyDown Then
            Dim NewScID As Integer

            NewScID = cProject.NextSceneWithSameViewpoint(LocalScID)
            If NewScID <> -1 Then
                CloseAndSwitchTo(NewScID)
            End If
        Else
            'Change the scene
            'Need to handle the index out of bounds state
            Try
                'If the scene combo has more items, go to the next one
                If cmbScene.SelectedIndex < cmbScene.Items.Count - 1 Then
                    ' The flag stops the SelectedIndex change from running the combo's own change
                    ' handling, so SwitchScene is called here exactly once.
                    SuppressComboChange = True
                    cmbScene.SelectedIndex += 1
                    SwitchScene()
                    SuppressComboChange = False
                Else
                    'No more scenes - go to the first scene in the next chapter or back to the beginning
                    SuppressComboChange = True
                    ' Layout of both combos is held back while the chapter changes, and resumed
                    ' after SwitchChapter has refilled them.
                    cmbChapter.SuspendLayout()
                    cmbScene.SuspendLayout()

                    'Don't add a chapter event, just change chapter combo
                    If cmbChapter.SelectedIndex < cmbChapter.Items.Count - 1 Then
                        cmbChapter.SelectedIndex += 1
                    Else
                        'No more chapters - go back to the beginning
                        cmbChapter.SelectedIndex = 0
                    End If

                    ' The flag is lowered before SwitchChapter, so that call runs with change
                    ' handling active. True here and False in ClickedPrev match the first-scene
                    ' and last-scene targets described in the comments above.
                    SuppressComboChange = False
                    SwitchChapter(True)
                    cmbChapter.ResumeLayout()
                    cmbScene.ResumeLayout()
                End If
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirrors ClickedNext. With Ctrl held, it jumps to the previous scene with the same viewpoint.
    ''' Otherwise it steps the scene combo back, and at the first scene it moves to the previous
    ''' chapter, wrapping from the first chapter to the last.
    ''' </summary>
    Private Sub ClickedPrev()
        If MyComputer.Keyboard.CtrlKeyDown Then
            Dim NewScID As Integer

            NewScID = cProject.PrevSceneWithSameViewpoint(LocalScID)
            If NewScID <> -1 Then
                CloseAndSwitchTo(NewScID)
            End If
        Else
            'Change the scene
            'Need to handle the index out of bounds state
            Try
                If cmbScene.SelectedIndex > 0 Then
                    SuppressComboChange = True
                    cmbScene.SelectedIndex -= 1
                    SwitchScene()
                    SuppressComboChange = False
                Else
                    'At the first scene - go to the last scene in the previous chapter or to the end
                    SuppressComboChange = True
                    If cmbChapter.SelectedIndex > 0 Then
                        cmbChapter.SelectedIndex -= 1
                    Else
                        'No more chapters, go to the end
                        cmbChapter.SelectedIndex = cmbChapter.Items.Count - 1
                    End If
                    SuppressComboChange = False
                    SwitchChapter(False)
                End If
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Remembers the caret, selects the whole text, sets the control font and collapses the
    ''' selection. The caret is restored outside the Try, so it comes back even if creating the font
    ''' fails.
    ''' </summary>
    Private Sub SetFont(RTFBox As RichTextBox, Fontname As String, FontSize As Single)
        Dim InsPosition = RTFBox.SelectionStart

        Try
            RTFBox.Select(0, RTFBox.Text.Length)
            RTFBox.Font = New Font(Fontname, FontSize)
            RTFBox.Select(0, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        RTFBox.SelectionStart = InsPosition
    End Sub

    ''' <summary>
    ''' Resets the text colours, then reapplies the indent to txtMain.
    ''' </summary>
    Private Sub CleanRTF()
        Try
            ResetFontColourNew()

            SetIndent(txtMain)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ID of the selected viewpoint, or -1 when none is selected, as happens when the
    ''' project has no viewpoints. If the cast or conversion throws, the error is swallowed and the
    ''' 0 set at the start is returned.
    ''' </summary>
    Private Function CurrentVPID() As Integer
        Try
            CurrentVPID = 0

            'May be nothing selected if there are no viewpoints
            If cmbViewpoint.SelectedIndex >= 0 Then
                CurrentVPID = CInt(DirectCast(cmbViewpoint.SelectedItem, clsComboItem).ID)
            Else
                CurrentVPID = -1
            End If
        Catch ex As Exception

        End Try
    End Function

    Private Sub ListCharAll_DoubleClick(sender As Object, e As EventArgs) Handles ListCharAll.MouseDoubleclick
        EditSelectedCharacter(ListCharAll)
    End Sub

    ''' <summary>
    ''' Same as the used-list handler, but any error is logged.
    ''' </summary>
    Private Sub ListCharAll_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListCharAll.SelectedIndexChanged
        If SuppressComboChange Then
            Exit Sub
        End If

        Try
            DisplayCharacter(SelectedID(ListCharAll))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Records the ID of the selected chapter, refills the chapter combo and reselects that chapter
    ''' by ID with events suppressed. OldChID stays 0 when nothing was selected, and then
    ''' reselection is skipped.
    ''' </summary>
    Private Sub AddedNewChapter(ID As Integer)
        Dim OldChID As Integer

        'Preserve the current chapter selection before adding a new one in the combo
        Try
            If cmbChapter.SelectedIndex >= 0 Then
                OldChID = CInt(DirectCast(cmbChapter.Items(cmbChapter.SelectedIndex), clsComboItem).ID)
            End If

            FillChapterCombo()

            SuppressComboChange = True
            If OldChID > 0 Then
                cCombo.FindIDinCombo(OldChID, cmbChapter)
            End If
            SuppressComboChange = False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Refills the list of all characters and the viewpoint combo, since a new character can serve
    ''' as a viewpoint, then reapplies the highlighting.
    ''' </summary>
    Private Sub AddedNewChar(ID As Integer)
        Try
            cFill.FillAll(cProject, eRecord.Charlist, ListCharAll)
            FillVPCombo(True)
            HighlightCharLocItems()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AddedNewLocation(ID As Integer)
        Try
            cFill.FillAll(cProject, eRecord.Locationlist, ListLocAll)
            HighlightCharLocItems()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Refills the list of all items and reapplies the highlighting; any error is dropped without
    ''' being logged.
    ''' </summary>
    Private Sub AddedNewItem(ID As Integer)
        Try
            cFill.FillAll(cProject, eRecord.Itemlist, ListItemsAll)
            HighlightCharLocItems()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns early when the new scene belongs to a different chapter from the scene being edited.
    ''' Otherwise it refills the scene combo and reselects LocalScID with events suppressed, so the
    ''' editor stays on the same scene.
    ''' </summary>
    Private Sub AddedNewScene(ID As Integer)
        Dim NewSceneBelongsToChID As Integer
        Dim OldScID As Integer

        cLog.AddWarning("Project: New scene added", System.Reflection.MethodBase.GetCurrentMethod)
        Try
            NewSceneBelongsToChID = cProject.SceneByID(ID).BelongsToChID

            If NewSceneBelongsToChID <> cProject.SceneByID(LocalScID).BelongsToChID Then
                Exit Sub
            End If

            FillSceneCombo()
            SuppressComboChange = True

            OldScID = LocalScID
            cCombo.FindIDinCombo(OldScID, cmbScene)

            SuppressComboChange = False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Replaces the main text's RTF inside the BeforeChanges and AfterChanges(False) pair.
    ''' ResumeLayout runs outside the Try, so it happens even on failure.
    ''' </summary>
    Private Sub CopyTextBoxToMain(RTF As RichTextBox)
        Try
            BeforeChanges()
            txtMain.Rtf = RTF.Rtf
            AfterChanges(False)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        txtMain.ResumeLayout()
    End Sub

    ''' <summary>
    ''' A LocalScID of 0 marks an editor that has already closed, so the event is only logged.
    ''' </summary>
    Private Sub SavedScene(ID As Integer)
        Dim NewTitle As String
        Dim SCItem As clsComboItem

        If LocalScID = 0 Then
            'The yWriter.ScenesSaved event was seen by sceneEditors that were closed some time ago
            'So use this as a check to see if there are any open that we can remove from the list
            cLog.Add("A closed scene editor caught a SavedScene event.")
            Exit Sub
        End If

        ' Renames the matching scene combo entry, then refreshes the combo so the new title is
        ' drawn.
        Try
            'Update the scene title in the scene combo
            'This will catch scenes in new chapters as well
            For Each cmbItem As clsComboItem In cmbScene.Items
                SCItem = cmbItem

                If SCItem.ID = ID Then
                    NewTitle = cProject.SceneByID(ID).Title
                    SCItem.Title = NewTitle

                    Exit For
                End If
            Next

            cmbScene.Refresh()

            ' For the scene being edited, refills the viewpoints, refills the chapter combo if the
            ' scene's chapter no longer matches the one selected, and reloads the lists of things
            ' in the scene.
            If ID = LocalScID Then
                'Fill the viewpoint combos to pick up a new viewpoint if the user created one or changed one to the
                'viewpoint for this scene
                FillVPCombo(False)

                'If the saved scene was added to a chapter while the besd was open
                SCItem = DirectCast(cmbChapter.SelectedItem, clsComboItem)

                If SCItem IsNot Nothing Then
                    ' The chapter IDs are compared as numbers after both sides are converted.
                    If cProject.SceneByID(ID).BelongsToChID <> CDbl(SCItem.ID) Then
                        FillChapterCombo()
                    End If

                    'Scene things may have changed while the besd was open
                    'This works in the later besd version that can edit the list of scenes in an event
                    FillThingsInSceneLists(ID)
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Each list is filled in its own Try, so a failure in one does not stop the others.
    ''' </summary>
    Private Sub FillAllThingsLists()
        'Fill all the characters, locations and items because we may not have opened the list view
        'using the tabs, and we need to be able to choose a thing to write about
        Try
            cFill.FillAll(cProject, eRecord.Charlist, ListCharAll, False)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            cFill.FillAll(cProject, eRecord.Locationlist, ListLocAll)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            cFill.FillAll(cProject, eRecord.Itemlist, ListItemsAll)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' After the used characters are filled, the first one is selected and the list redrawn so that
    ''' its details show. An empty list calls DisplayCharacter with -1, the value used here for no
    ''' character.
    ''' </summary>
    Private Sub FillThingsInSceneLists(ScID As Integer)
        'Fill all the characters, locations and items used in the scene
        Try
            cFill.FillPresent(cProject, eRecord.Charlist, ScID, ListCharUsed)
            If ListCharUsed.Items.Count > 0 Then
                ListCharUsed.Items.Item(0).Selected = True
                ListCharUsed.RedrawBody()
            Else
                DisplayCharacter(-1)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            cFill.FillPresent(cProject, eRecord.Locationlist, ScID, ListLocUsed)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            cFill.FillPresent(cProject, eRecord.Itemlist, ScID, ListItemsUsed)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Class
