' Runs the editor form's read-aloud buttons, the date and time pickers for a scene, text
' highlighting, the spelling and edit menu states, the find window, marking of known characters,
' locations and items, the right-click menu and the clickable-link setting. Read-aloud state is
' the Talking flag together with which of tsbReadAloud and tsbStopReading is visible, and every
' start or stop path changes all three together. Edits that change the scene push True onto
' SceneDirty, and marking runs with SuppressSnapshot pushed around MarkObjects. The marking
' toggles wrap their Rtf rewrite in BeforeChanges and AfterChanges. Setting changes are saved
' through cSettings.sSet and then reported with an EditorDidSomething event that carries
' LocalScID.
Option Explicit On

Imports System.ComponentModel
Imports LibLorbeto
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbetoWin.PeldaTor
Imports LibLorbetoWin.PeldaTor.modAvailable
Imports LibYW7
Imports LibYW7.modGeneral
Imports LibYW7.SceneStates
Imports yWriter7.YWSubs

Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless speech is available and nothing is already being read. It reads the
    ''' selection, or everything from the caret to the end when nothing is selected; with the caret
    ''' at 100 in a 500-character scene, the last 400 characters are read.
    ''' </summary>
    Private Sub StartTalking()
        If SpeechAvailable() Then
            If Talking = False Then
                Try
                    Dim t As String
                    'now read aloud
                    If txtMain.SelectedText <> "" Then
                        t = txtMain.SelectedText
                    Else
                        ' With the caret at the very end this yields an empty string.
                        t = txtMain.Text.Substring(txtMain.SelectionStart)
                    End If


                    ' The text passes through RemoveRawCode and then the pronunciation dictionary.
                    ' ReadSettings runs before the text is stored and the voice is set, so the
                    ' engine starts with the current settings.
                    t = RemoveRawCode(t, True)
                    t = cDict.SetPronunciation(t)
                    SpeechEngine.ReadSettings()
                    SpeechEngine.StoreTextFileAndSetVoice(t)
                    SpeechEngine.Start()
                    ' These three steps come after Start, so if any earlier step throws, only the
                    ' warning is logged and the flag and buttons stay as they were.
                    Talking = True
                    tsbReadAloud.Visible = False
                    tsbStopReading.Visible = True
                Catch ex As Exception
                    cLog.AddWarning("Speech engine not initialised. Requires .Net Framework 3.0 or above.", System.Reflection.MethodBase.GetCurrentMethod())
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flag and button reset sits outside the Try, so the toolbar returns to its idle state
    ''' even when StopSpeaking fails or the engine reference is Nothing.
    ''' </summary>
    Private Sub StopTalking()
        If SpeechAvailable() Then
            If Talking Then
                Try
                    Dim se As clsTalker = SpeechEngine
                    If se IsNot Nothing Then
                        se.StopSpeaking()
                    End If
                Catch ex As Exception
                    cLog.AddWarning("Speech engine not initialised. Requires .Net Framework 4.7.2 or above.", System.Reflection.MethodBase.GetCurrentMethod())
                End Try
                tsbReadAloud.Visible = True
                tsbStopReading.Visible = False
                Talking = False
            End If
        End If
    End Sub

    Private Sub tsbStopReading_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbStopReading.Click
        StopTalking()
    End Sub

    Private Sub tsbSetupSpeech_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSetupSpeech.Click
        If Not SpeechAvailable() Then
        End If
    End Sub

    ''' <summary>
    ''' Restores the same idle state as StopTalking when reading finishes on its own, but without
    ''' calling into the engine.
    ''' </summary>
    Private Sub SpeechEngine_SpeakCompleted()
        If SpeechAvailable() Then
            tsbReadAloud.Visible = True
            tsbStopReading.Visible = False
            Talking = False
        End If
    End Sub
#Region "Date Selection"

    ''' <summary>
    ''' Shows the specific-date frame and saves that choice as the default. cmdSwitchDateMode2 does
    ''' the reverse and saves False.
    ''' </summary>
    Private Sub cmdSwitchDateMode1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSwitchDateMode1.Click
        ShowSpecificDateFrame()
        cSettings.sSet("DefaultToSpecificDate", True)
    End Sub

    ''' <summary>
    ''' Both frame switchers first move fraSpecificDateTime onto fraDHM's position, so the two
    ''' frames share one spot and exactly one is visible.
    ''' </summary>
    Private Sub ShowDHMFrame()
        fraSpecificDateTime.Left = fraDHM.Left
        fraSpecificDateTime.Top = fraDHM.Top
        fraDHM.Visible = True
        fraSpecificDateTime.Visible = False
    End Sub
    Private Sub cmdSwitchDateMode2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSwitchDateMode2.Click
        ShowDHMFrame()
        cSettings.sSet("DefaultToSpecificDate", False)
    End Sub

    Private Sub ShowSpecificDateFrame()
        fraSpecificDateTime.Left = fraDHM.Left
        fraSpecificDateTime.Top = fraDHM.Top
        fraDHM.Visible = False
        fraSpecificDateTime.Visible = True
    End Sub

    Private Sub lblSpecificDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSpecificDate.Click
        Try
            Dim mDate As Date
            Dim dInput As Date
            ' A stored date of Date.MinValue means no date was ever chosen, so the picker opens on
            ' the current date instead.
            dInput = cProject.MRUSpecificDate
            If dInput = Date.MinValue Then
                dInput = Now
            End If
            mDate = cGetDate.GetDate("Date of scene", dInput)
            ' A result equal to Date.FromOADate(0) is taken as no choice, and the label and stored
            ' date are left untouched.
            If mDate <> Date.FromOADate(0) Then
                lblSpecificDate.Text = CStr(mDate.Date)
                ' The stored value round-trips through the label text: CStr of the date part, then
                ' DateValue, so it keeps only the day, parsed in the current culture.
                cProject.MRUSpecificDate = DateValue(lblSpecificDate.Text)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub lblSpecificTime_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSpecificTime.Click
        Try
            Dim mDate As Date
            Dim dInput As Date
            dInput = cProject.MRUSpecificTime
            ' A stored time of exactly 00:00 counts as unset, so a midnight chosen earlier is
            ' replaced by the current time when the picker next opens.
            If dInput.Hour = 0 And dInput.Minute = 0 Then
                dInput = Now
            End If
            mDate = cGetTime.GetTime(dInput, False, "")
            If mDate <> Date.FromOADate(0) Then
                ' The HH:mm format drops seconds, and TimeValue parses the label back, so 14:05:37
                ' is stored as 14:05:00.
                lblSpecificTime.Text = Format(mDate, "HH:mm")
                cProject.MRUSpecificTime = TimeValue(lblSpecificTime.Text)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


#End Region

#Region "Highlights"

    Private Sub ClearImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearImageToolStripMenuItem.Click

        ' Clears both the stored image path and the displayed picture.
        txtImageFile.Text = ""
        Image2.Image = Nothing

    End Sub

    ''' <summary>
    ''' The new value is the inverse of the item's Checked state at the time of the click. It is
    ''' saved, ReadAllowTabsSetting applies it, and the event reports the setting change.
    ''' </summary>
    Private Sub AllowTABInEditorWindowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AllowTABInEditorWindowToolStripMenuItem.Click
        Try
            If AllowTABInEditorWindowToolStripMenuItem.Checked Then
                AllowTabsInEditor = False
            Else
                AllowTabsInEditor = True
            End If
            cSettings.sSet("AllowTabsInEditor", AllowTabsInEditor)
            ReadAllowTabsSetting()
            RaiseEvent EditorDidSomething(New EditorChangedSettingsEvent(LocalScID))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub ClearSelectedHighlightToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearSelectedHighlightToolStripMenuItem.Click
        ClearSelectedHighlight()
    End Sub

    ''' <summary>
    ''' Each colour menu item carries its ARGB value in Tag and its index in its name, so "colour_3"
    ''' gives the string "3", which is converted to the Integer index on the call. Any failure here
    ''' is ignored without logging.
    ''' </summary>
    Private Sub HighlightClicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim mnu As ToolStripMenuItem = sender
            Dim c As Color = Color.FromArgb(CInt(mnu.Tag))
            Dim cidx As String = Replace(mnu.Name, "colour_", "")
            ApplyHighlight(c, cidx)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ApplyHighlight(ByVal ColourIndex As Integer)
        Try
            ' ColourIndex is 1-based against the highlight drop-down, so index 1 takes its colour
            ' from item 0.
            Dim c As Color = Color.FromArgb(CInt(tsmHighlight.DropDownItems.Item(ColourIndex - 1).Tag))
            ApplyHighlight(c, ColourIndex)
            ' Afterwards the caret is placed just after the highlighted span with nothing
            ' selected.
            txtMain.Select(txtMain.SelectionStart + txtMain.SelectionLength, 0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ApplyHighlight(ByVal HLColour As Color, ByVal ColourIndex As Integer)
        Try
            ' The back colour is always set. Where highlights live in the text as tags, the
            ' selection is also wrapped in them, e.g. index 2 turns "word" into "[h2]word[/h2]".
            txtMain.SelectionBackColor = HLColour
            If AlignAndHighlightAsTags() Then
                Dim s As String, e As String
                s = "[h" & ColourIndex & "]"
                e = "[/h" & ColourIndex & "]"
                Dim sr As String = txtMain.SelectedText
                sr = s & sr & e
                sr = TidyMarkupTagFormatting(cRTF, sr, e)
                txtMain.SelectedText = sr
                If modVariables.CheckSpellOnSave Then
                End If
            End If
            ' The scene is marked dirty whether the highlight went in as back colour only or also
            ' as tags.
            SceneDirty.Push(True)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub ClearSelectedHighlightToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearSelectedHighlightToolStripMenuItem1.Click
        ClearSelectedHighlight()
    End Sub

    ''' <summary>
    ''' Works in one of two ways, matching how ApplyHighlight stored the highlight.
    ''' </summary>
    Private Sub ClearSelectedHighlight()
        Try
            If Not AlignAndHighlightAsTags() Then
                Dim sr As String = txtMain.SelectedRtf
                ' The first pattern also removes the single space that ends an RTF control word,
                ' so "\highlight3 word" becomes "word" with no stray space. The second catches
                ' control words with no trailing space.
                sr = System.Text.RegularExpressions.Regex.Replace(sr, "\\highlight\d+ ", "")
                sr = System.Text.RegularExpressions.Regex.Replace(sr, "\\highlight\d+", "")
                txtMain.SelectedRtf = sr
                ' Resets the selection's back colour to the editor's own background.
                txtMain.SelectionBackColor = txtMain.BackColor
            Else
                ' Here the highlight lives in [hN] tags, so the tags are removed instead of the
                ' colour.
                txtMain.SelectedText = StripMarkupHighlighting(cRTF, txtMain.SelectedText)
            End If
            SceneDirty.Push(True)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

#End Region

#Region "Spelling"


    Private Sub mnuSpellMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSpellMenu.Click

    End Sub

    ''' <summary>
    ''' Dictionary-dependent items are shown only when a dictionary is available. The install item
    ''' is shown in the other case and is never hidden by this handler.
    ''' </summary>
    Private Sub mnuSpellMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSpellMenu.DropDownOpening
        If cSpell.DictAvailable Then
            mnuClear.Visible = True
            mnuSpellingOn.Visible = True
            mnuCheckNow.Visible = True
            RealtimeSpellCheckingToolStripMenuItem.Visible = True
        Else
            mnuSpellingOn.Visible = False
            mnuClear.Visible = False
            mnuCheckNow.Visible = False
            mnuInstallDictionary.Visible = True
            RealtimeSpellCheckingToolStripMenuItem.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Each enable state is recomputed every time the menu opens, from the clipboard, the current
    ''' selection and the editor's undo and redo state.
    ''' </summary>
    Private Sub mnuEdit_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEdit.DropDownOpening
        If modMy.MyComputer.Clipboard.ContainsText = False Then
            mnuBarPaste.Enabled = False
        Else
            mnuBarPaste.Enabled = True
        End If
        If txtMain.SelectionLength = 0 Then
            mnuBarCopy.Enabled = False
        Else
            mnuBarCopy.Enabled = True
        End If
        If txtMain.CanUndo Then
            UndoCtrlZToolStripMenuItem.Enabled = True
        Else
            UndoCtrlZToolStripMenuItem.Enabled = False
        End If
        If txtMain.CanRedo Then
            RedoCtrlYToolStripMenuItem.Enabled = True
        Else
            RedoCtrlYToolStripMenuItem.Enabled = False
        End If
    End Sub

#End Region

#Region "Find Shows"

    ''' <summary>
    ''' ResetFind runs before the window is shown. One frmFind is reused until it is found disposed,
    ''' at which point a new one is created.
    ''' </summary>
    Private Sub ShowFind()
        ResetFind()
        Try
            Try
                If Find Is Nothing Then
                    Find = New frmFind
                End If
                If Find.IsDisposed Then
                    Find = New frmFind
                End If
            Catch ex As Exception
            End Try

            Find.WindowState = FormWindowState.Normal
            Find.Show()
            Find.BringToFront()
            ' Focus goes to the search box so the user can type at once.
            Find.cmbFind.Focus()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "Lists"

    ''' <summary>
    ''' Each list double-click passes its own list to the shared edit routine, so the used and all
    ''' lists behave the same way.
    ''' </summary>
    Private Sub ListLocUsed_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListLocUsed.MouseDoubleClick
        EditSelectedLocation(ListLocUsed)
    End Sub

    Private Sub ListLocAll_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListLocAll.MouseDoubleClick
        EditSelectedLocation(ListLocAll)
    End Sub

    Private Sub listItemsUsed_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListItemsUsed.MouseDoubleClick
        EditSelectedItem(ListItemsUsed)
    End Sub

    Private Sub ListItemsAll_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListItemsAll.MouseDoubleClick
        EditSelectedItem(ListItemsAll)
    End Sub


#End Region

    Private Sub txtMain_LinkClicked(ByVal sender As Object, ByVal e As LinkClickedEventArgs) Handles txtMain.LinkClicked
        ' In either full-screen mode the form may be TopMost. That is turned off first so the
        ' opened web page can appear above the editor; nothing here turns it back on.
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = False
        End If
        cWWW.WebSiteVisit(e.LinkText)

    End Sub

    Private Sub StatusRatingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StatusRatingsToolStripMenuItem.Click
        cLang.TransMsgBox("You can rate four aspects of this scene from 1 (low) to 10 (high). You can also set the scene's status. (Rename these variables on the Project Settings form.)")
    End Sub

    Private Sub tssStrikeThru_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tssStrikeThru.Click
        MarkSelectionStrikethrough()
    End Sub

    ''' <summary>
    ''' The toggle first strips the existing location colour from the whole text, then re-marks only
    ''' when the option is being turned on. The decision reads Checked before UpdateCheckedMenus
    ''' brings the menus in line with the new flag.
    ''' </summary>
    Private Sub mnuMarkKnownLocations_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMarkKnownLocations.Click
        BeforeChanges()
        txtMain.Rtf = ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Locations))
        If mnuMarkKnownLocations.Checked Then
            MarkKnownLocations = False
        Else
            MarkKnownLocations = True
            HighlightLocations()
        End If
        cSettings.sSet("HighlightLocations", MarkKnownLocations)
        UpdateCheckedMenus()
        AfterChanges(True)
        RaiseEvent EditorDidSomething(New EditorChangedSettingsEvent(LocalScID))
    End Sub

    ''' <summary>
    ''' Same toggle as for locations, but errors are ignored, so AfterChanges and the event still
    ''' run when marking fails.
    ''' </summary>
    Private Sub mnuMarkKnownItems_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMarkKnownItems.Click
        BeforeChanges()
        Try
            txtMain.Rtf = ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Items))
            If mnuMarkKnownItems.Checked Then
                MarkKnownItems = False
            Else
                MarkKnownItems = True
                HighlightItems()
            End If
            cSettings.sSet("HighlightItems", MarkKnownItems)
            UpdateCheckedMenus()
        Catch ex As Exception
        End Try
        AfterChanges(True)
        RaiseEvent EditorDidSomething(New EditorChangedSettingsEvent(LocalScID))
    End Sub

    ''' <summary>
    ''' Same toggle pattern, applied to character names.
    ''' </summary>
    Public Sub mnuMarkKnownChar_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuMarkKnownChar.Click
        BeforeChanges()
        txtMain.Rtf = ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Characters))
        If mnuMarkKnownChar.Checked Then
            MarkKnownCharacters = False
        Else
            MarkKnownCharacters = True
            HighlightCharacters()
        End If
        cSettings.sSet("HighlightChar", MarkKnownCharacters)
        UpdateCheckedMenus()
        AfterChanges(True)
        RaiseEvent EditorDidSomething(New EditorChangedSettingsEvent(LocalScID))
    End Sub

    ''' <summary>
    ''' Skipped once EditorDone is set. The three passes run inside one BeforeChanges/AfterChanges
    ''' pair, and each pass acts only if its own Mark flag is on.
    ''' </summary>
    Private Sub HighlightCharLocItems()
        If EditorDone Then Exit Sub
        Try
            BeforeChanges()
            HighlightCharacters()
            HighlightLocations()
            HighlightItems()
            AfterChanges(False)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())

        End Try
    End Sub

    ''' <summary>
    ''' Each of the three marking routines holds a pushed SuppressSnapshot value only for the
    ''' duration of its MarkObjects call.
    ''' </summary>
    Private Sub HighlightCharacters()
        Try
            If MarkKnownCharacters Then
                SuppressSnapshot.Push(True)
                MarkObjects(txtMain, cProject, eRecord.characters)
                SuppressSnapshot.Pop()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub HighlightLocations()
        Try
            If MarkKnownLocations Then
                SuppressSnapshot.Push(True)
                MarkObjects(txtMain, cProject, eRecord.locations)
                SuppressSnapshot.Pop()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub HighlightItems()
        Try
            If MarkKnownItems Then
                SuppressSnapshot.Push(True)
                MarkObjects(txtMain, cProject, eRecord.items)
                SuppressSnapshot.Pop()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Puts TopMost back after the right-click menu closes in a full-screen mode, undoing what
    ''' ctxRC_Opening cleared.
    ''' </summary>
    Private Sub ctxRC_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles ctxRC.Closed
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = True
        End If
    End Sub

    Private Sub ctxRC_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ctxRC.Opening
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = False
        End If
        ' Selection-based commands are enabled only when some text is selected.
        If txtMain.SelectionLength = 0 Then
            UpdateContextControls(False)
        Else
            UpdateContextControls(True)
        End If
    End Sub

    ''' <summary>
    ''' Besides setting enabled states, this rebuilds the alternate-name submenu every time the menu
    ''' opens: one entry per project character, named by its ID and labelled by its title. Any error
    ''' while rebuilding is ignored.
    ''' </summary>
    Private Sub UpdateContextControls(ByVal Enable As Boolean)
        ctxCharFromSelection.Enabled = Enable
        ctxItemFromSelection.Enabled = Enable
        ctxLocationFromSelection.Enabled = Enable
        ctxThesLookup.Enabled = Enable
        ctxDictLookup.Enabled = Enable
        ctxCutAsDesc.Enabled = Enable
        ctxCutAsTitle.Enabled = Enable
        ctxAddToDict.Enabled = Enable
        ctxCut.Enabled = Enable
        ctxCopy.Enabled = Enable
        Dim ChMnu As ToolStripMenuItem
        Try
            For Each ChMnu In AddAsAlternateToToolStripMenuItem.DropDownItems
                RemoveHandler tsmAddListItem.DropDownItemClicked, AddressOf AddAsAlt_Clicked
            Next
            AddAsAlternateToToolStripMenuItem.DropDownItems.Clear()

            For Each ch As clsCharacter In cProject.Chars

                Dim mnu As New ToolStripMenuItem
                mnu.Name = ch.ID
                mnu.Text = ch.Title
                AddHandler mnu.Click, AddressOf AddAsAlt_Clicked
                AddAsAlternateToToolStripMenuItem.DropDownItems.Add(mnu)
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub AddAsAlt_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' The character ID comes from the menu item's name, which UpdateContextControls set to the
        ' character's ID.
        Dim cID As Integer = CType(sender, ToolStripMenuItem).Name
        Dim s As String = txtMain.SelectedText
        ' A blank or whitespace-only selection is ignored, and only IDs above zero are acted on.
        If s.Trim = "" Then Exit Sub
        If cID > 0 Then
            Dim chr As clsCharacter = cProject.CharByID(cID)
            If IsNullOrWhiteSpace(chr.AKA) Then
                chr.AKA = s
            Else
                ' Aliases are a semicolon-separated list, e.g. "Bob" plus "Robert" gives
                ' "Bob;Robert". A selection is skipped only when it already matches a whole entry,
                ' so "Al" is still added alongside "Alice".
                If Not cProject.AKAContains(chr.AKAArray, s) Then
                    chr.AKA = chr.AKA & ";" & s
                End If
            End If
            ' Re-marks characters so the new alias is coloured at once, provided character marking
            ' is on.
            HighlightCharacters()
        End If
    End Sub

#Region "Help Shows"

    Private Sub KeyboardShortcutsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KeyboardShortcutsToolStripMenuItem.Click
        MsgBox("Ctrl+A = Select all, Ctrl+C = Copy, Ctrl+X = Cut, Ctrl+V = Paste" & vbCrLf _
           & "Ctrl+Z = Undo, Ctrl+Y = Redo" & vbCrLf _
           & "Ctrl+S = Save, Ctrl+W = Close window" & vbCrLf _
           & "Ctrl+E = Center justify, Ctrl+R = Right justify, Ctrl+L = Left justify" & vbCrLf _
           & "Ctrl+F = Find, Ctrl+H = Find & replace, F3 = Find Next" & vbCrLf _
           & "Ctrl+B = Bold, Ctrl+I = Italics, Ctrl+U = Underline" & vbCrLf _
           & "Ctrl+Comma (,) = «, Ctrl+Period (.) = »" & vbCrLf _
           & "Ctrl+1 = Single Spaced, Ctrl+2 = Double Spaced, Ctrl+5 = 1.5 Spaced" & vbCrLf _
           & "Ctrl+Shift+1 to Ctrl+Shift+6 = highlight selected, Ctrl+Shift+Minus to clear highlight" & vbCrLf _
           & "F11 = toggle full screen editor")

    End Sub

    ''' <summary>
    ''' Shows print progress text from cPC in the status strip as it arrives.
    ''' </summary>
    Private Sub PrintProgress(ByVal ProgressString As String) Handles cPC.PrintProgress
        tssPrintStatus.Text = ProgressString
    End Sub

#End Region

    Private Sub ClickableHyperlinksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClickableHyperlinksToolStripMenuItem.Click

        ' Both branches set the check mark and the saved setting by hand, then call
        ' ResetClickableHyperlinks, which reads the saved value back and applies it to the editor.
        If ClickableHyperlinksToolStripMenuItem.Checked Then
            ClickableHyperlinksToolStripMenuItem.Checked = False
            cSettings.sSet("ClickableHyperlinks", False)
            ResetClickableHyperlinks()
        Else
            ClickableHyperlinksToolStripMenuItem.Checked = True
            cSettings.sSet("ClickableHyperlinks", True)
            ResetClickableHyperlinks()
        End If
        RaiseEvent EditorDidSomething(New EditorChangedSettingsEvent(LocalScID))
    End Sub

    Private Sub ResetClickableHyperlinks()
        Try
            ' When the setting has never been saved the default is True, so links are detected.
            txtMain.DetectUrls = CBool(cSettings.sGet("ClickableHyperlinks", True))
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

End Class
