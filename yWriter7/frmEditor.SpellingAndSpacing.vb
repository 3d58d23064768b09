' Supplies the editor form's handlers for line and paragraph spacing, text direction, spelling
' dictionaries, spelling-error navigation, the markup tab, the description pane, record copy and
' paste, and dragging export tags between two lists. Most settings handlers follow one pattern:
' change a form-level value such as CurrentParaSpacing or RealtimeSpelling, persist it with
' cSettings.sSet or a cProject field, apply it to txtMain, then raise EditorDidSomething with an
' EditorChangedSettingsEvent for LocalScID. The spelling path needs a fixed order: cSpell.InitDict
' reloads the dictionaries, then AddCharsEtcToCustomDict adds the project's character, item and
' location names, and only then does SpellCheck run. The Active and All tag lists cooperate
' through drag effects: Copy adds a tag to the active list, and Move removes it from there.
Option Strict On
Option Explicit On
Imports System.Text.RegularExpressions
Imports LibLorbeto
Imports LibLorbeto.SJSpell
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.ControlExtensions
Imports LibYW7
Imports LibYW7.FileVersion
Imports LibYW7.modYW8
Imports yWriter7.modEditorSubs
Imports yWriter7.modVariables
Imports yWriter7.YWSubs.modSubs
Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

#Region "Methods and procedures"

#Region "Font and line spacing"

    ''' <summary>
    ''' Rewrites each line-spacing control word in txtMain's RTF to the twip value for
    ''' EditorLineSpacing. 240 is single spacing and 480 is double. The pattern needs a trailing
    ''' backslash, so "\sl360\slmult1" becomes "\sl240\slmult1" for Single, while "\sl360 " followed
    ''' by a space is not matched. If EditorLineSpacing matches none of the four cases, the RTF is
    ''' left alone, but BeforeChanges and AfterChanges still run.
    ''' </summary>
    Private Sub SetLineSpacingInRTF()
        'Doesn't appear to work with highlighting added.
        Try

            BeforeChanges()

            Dim p As Regex
            p = New Regex("\\sl[0-9]+\\") 'This doesn't stop it from copying highlight boxes, though

            Select Case EditorLineSpacing
                Case LibYW7.LineSpacing.Single
                    ' Assigning Rtf reloads the control's whole content, so this happens once,
                    ' inside the BeforeChanges/AfterChanges bracket.
                    txtMain.Rtf = p.Replace(txtMain.Rtf, "\sl240\")
                Case LibYW7.LineSpacing.Double
                    txtMain.Rtf = p.Replace(txtMain.Rtf, "\sl480\")
                Case LibYW7.LineSpacing.OnePointFive
                    txtMain.Rtf = p.Replace(txtMain.Rtf, "\sl360\")
                Case LibYW7.LineSpacing.OnePointTwo
                    txtMain.Rtf = p.Replace(txtMain.Rtf, "\sl300\")
            End Select

            AfterChanges(True)

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Dictionaries and pronunciations"

    ''' <summary>
    ''' Adds all three name lists in a fixed order: characters, then items, then locations. Each
    ''' helper has its own Try, so an exception in one list is logged there and the later lists are
    ''' still added. The outer Catch only sees failures outside those helpers.
    ''' </summary>
    Private Sub AddCharsEtcToCustomDict()
        Try
            AddCharsToCustomDictionary()
            AddItemsToCustomDictionary()
            AddLocationsToCustomDictionary()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AddCharsToCustomDictionary()
        Try

            ' If AddWordToCustomDict throws partway through, the exception is logged and the names
            ' added before it stay in the dictionary. Each name is added with False as the second
            ' argument.
            For Each n As String In AllCharNames(cProject)
                cSpell.AddWordToCustomDict(n, False)
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AddItemsToCustomDictionary()
        Try

            For Each n As String In AllItemNames(cProject)
                cSpell.AddWordToCustomDict(n, False)
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AddLocationsToCustomDictionary()
        Try

            For Each n As String In AllLocationNames(cProject)
                cSpell.AddWordToCustomDict(n, False)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ReloadTheDictionaryFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReloadTheDictionaryFilesToolStripMenuItem.Click
        ' Project names are re-added only when InitDict returns True. A failed reload leaves the
        ' dictionary without that step.
        If cSpell.InitDict(DATAPATH) Then AddCharsEtcToCustomDict()
    End Sub

#End Region

#Region "Backup Timer"

    ''' <summary>
    ''' cProject can raise Progress off the UI thread, so the status label is set through Invoke.
    ''' Invoke throws while the form has no window handle, for example before it is shown or after
    ''' it is destroyed, so such messages are dropped. Invoke is synchronous: the raising thread
    ''' waits until the label is updated.
    ''' </summary>
    Private Sub cSceneBackups_Progress(Message As String) Handles cProject.Progress
        Try
            If Not IsHandleCreated Then Exit Sub
            Invoke(Sub() tssStatus.Text = Message) 'Prevent Cross-thread operation not valid exception
        Catch ex As Exception
        End Try
    End Sub

    Private Sub StartBackupTimer()
        ' The interval is in milliseconds, so 60000 makes the timer tick once a minute from the
        ' moment it starts.
        TimerBackup.Interval = 60000
        TimerBackup.Start()
    End Sub

    Private Sub StopBackupTimer()
        TimerBackup.Stop()
    End Sub

#End Region

#Region "Font & Line spacing settings"

    Private Sub ParagraphSpacingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParagraphSpacingToolStripMenuItem.Click
        Try
            ' InputBox returns "" on Cancel or on an empty entry, and then nothing changes. Text
            ' that is not a number makes CDbl throw, which goes to the log.
            Dim p As String = InputBox("Enter the paragraph spacing (0-200)", , CStr(CurrentParaSpacing))
            If p <> "" Then
                ' The range is checked on the Double, then CInt rounds to even. For example,
                ' "12.5" passes and is stored as 12, "13.5" is stored as 14, and "200.4" fails the
                ' check.
                If (CDbl(p) >= 0) And (CDbl(p) <= 200) Then
                    CurrentParaSpacing = CInt(p)
                    ' The value is persisted before it is applied to txtMain. Listeners are told
                    ' last, so they see the stored value.
                    cSettings.sSet("EditorParaSpacing", CurrentParaSpacing)
                    SetParaSpacing(txtMain)
                    RaiseEvent EditorDidSomething(New modEditorSubs.EditorChangedSettingsEvent(LocalScID))
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub LineSpacingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LineSpacingToolStripMenuItem.Click
    End Sub

    Private Sub DisplayTextRighttoleftToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayTextRighttoleftToolStripMenuItem.Click
        ' The flag is a per-project field in cProject.cFields, not an editor setting. It is
        ' toggled first, then the menu check and the form are synced from it.
        cProject.cFields.Bool("RightToLeft") = Not cProject.cFields.Bool("RightToLeft")
        DisplayTextRighttoleftToolStripMenuItem.Checked = cProject.cFields.Bool("RightToLeft")
        RaiseEvent EditorDidSomething(New modEditorSubs.EditorChangedSettingsEvent(LocalScID))
        ApplyTextDirection()
    End Sub

    ''' <summary>
    ''' The direction is set both on the form through cTextDirection and on txtMain directly.
    ''' </summary>
    Private Sub ApplyTextDirection()
        If cProject.cFields.Bool("RightToLeft") Then
            cTextDirection.SetTextDirection(Me, RightToLeft.Yes)
            txtMain.RightToLeft = RightToLeft.Yes
        Else
            cTextDirection.SetTextDirection(Me, RightToLeft.No)
            txtMain.RightToLeft = RightToLeft.No
        End If
    End Sub

#End Region

    Private Sub ConfigurePronunciationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigurePronunciationsToolStripMenuItem.Click
        ' The Using block disposes the pronunciation dialog once ShowDialog returns, whatever the
        ' result.
        Using f = New frmLex(cDict, DATAPATH, "YW7Pron.txt")
            f.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Converts the markup tab's text back to editor RTF and replaces the content tab with it.
    ''' </summary>
    Private Sub cmdStore_Click(sender As Object, e As EventArgs) Handles cmdStore.Click

        Try

            ''Create RTF code from the markup tab
            Dim t As String = rtbMarkup.Text
            t = MarkupToEditorRTF(t)

            ''Load the RTF code into the content tab
            txtMain.Rtf = t
            ' The caret goes to the same character index it had in the markup box, with no
            ' selection. This must happen before rtbMarkup is cleared, because clearing resets its
            ' SelectionStart to 0.
            txtMain.Select(rtbMarkup.SelectionStart, 0)

            ''Wipe out the markup text
            rtbMarkup.Text = ""

            ''Flip the tab back over to the content tab
            TabControlMain.SelectedTab = TabContent
        Catch ex As Exception
            ' If conversion fails, the jump to Catch skips clearing the markup and switching tabs,
            ' so the markup text stays on screen.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmEditor_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ''Restrict the size of description pane
        RestrictDescSize()
    End Sub

    Private Sub SplitterDesc_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterDesc.SplitterMoved
        ''Restrict the size of description pane
        RestrictDescSize()
    End Sub

    ''' <summary>
    ''' Caps the description pane at half the content tab's height. The comparison is done on a
    ''' Double, then CInt rounds to even. For example, with a tab 501 high the limit is 250.5, so a
    ''' pane of 251 is cut to CInt(250.5) = 250.
    ''' </summary>
    Private Sub RestrictDescSize()
        If PanelDescMain.Height > TabContent.Height / 2 Then
            PanelDescMain.Height = CInt(TabContent.Height / 2)
        End If
    End Sub

#Region "Spelling"

    ''' <summary>
    ''' The new value is the opposite of the menu item's current Checked state. This handler does
    ''' not change Checked; UpdateCheckedMenus is called after the field changes.
    ''' </summary>
    Private Sub RealtimeSpellCheckingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RealtimeSpellCheckingToolStripMenuItem.Click

        If RealtimeSpellCheckingToolStripMenuItem.Checked Then
            cSettings.sSet("RealtimeSpelling", False)
            RealtimeSpelling = False
        Else
            cSettings.sSet("RealtimeSpelling", True)
            RealtimeSpelling = True
        End If
        UpdateCheckedMenus()

        ''Redraw
        RaiseEvent EditorDidSomething(New modEditorSubs.EditorChangedSettingsEvent(LocalScID))

    End Sub

#End Region

#Region "Various events"

    Private Sub txtMain_VScroll(sender As Object, e As EventArgs) Handles txtMain.VScroll
        ' Only sets a flag, so each of a burst of scroll events costs a single assignment. The
        ' flag is consumed elsewhere.
        Scrolled = True
    End Sub

    Private Sub txtMain_SelectionChanged(sender As Object, e As EventArgs) Handles txtMain.SelectionChanged
        ' Selection changes and mouse-wheel movement both set CursorMoved, so both count as cursor
        ' movement.
        CursorMoved = True
    End Sub

    Private Sub txtMain_MouseWheel(sender As Object, e As MouseEventArgs) Handles txtMain.MouseWheel
        CursorMoved = True
    End Sub

    Private Sub txtMain_MouseDown(sender As Object, e As MouseEventArgs)
    End Sub

    Private Sub txtMain_MouseUp(sender As Object, e As MouseEventArgs)
    End Sub

    Private Sub MainMenu1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MainMenu1.ItemClicked
    End Sub

    ''' <summary>
    ''' The text is re-checked on losing focus only while real-time spelling is on.
    ''' </summary>
    Private Sub txtMain_LostFocus(sender As Object, e As EventArgs) Handles txtMain.LostFocus
        ''Check spelling
        If RealtimeSpelling Then SpellCheck(True)
    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint
    End Sub

#End Region

#Region "Small menu additions"

    Private Sub SpecialKeywordshelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpecialKeywordshelpToolStripMenuItem.Click
        ' Three translated message boxes are shown one after another. Each waits for the user
        ' before the next appears.
        cLang.TransMsgBox("Enter the special keyword [SceneTitle] in your scene, and it will be replaced with the title of the scene on export." & vbNewLine _
                          & "If you type the keyword [VP], it will be replaced with the name of the viewpoint character.")
        cLang.TransMsgBox("[AuthorName] will insert the author's name as defined on the Project Settings screen, and [AuthorBio] will do the same for the author's biography.")
        cLang.TransMsgBox("[ProjectTitle] will insert the book title and [ProjectDesc] will insert the description.")
    End Sub


#End Region

#Region "Additions to LibYW7.modpackage"

    ''' <summary>
    ''' The sender identifies which of the six record lists was clicked. Each selected row's Name is
    ''' parsed as an integer ID; a non-numeric Name makes CInt throw.
    ''' </summary>
    Private Sub ctxCopyObjects_Click(sender As Object, e As EventArgs) Handles ctxCopyObjects.Click
        Dim lb As LibLorbetoControls.CustomControls.SJList = WhichSJListClicked(sender)
        Dim cScn As LibLorbeto.clsCollection(Of Integer) = New LibLorbeto.clsCollection(Of Integer)

        For Each RowSel As LibLorbetoControls.CustomControls.clsRow In lb.SelectedItems
            cScn.Add(CInt(RowSel.Name), "", Nothing, Nothing)
        Next
        ' With no rows selected, or on a list that is not one of the six, the clipboard is left
        ' unchanged. The Used and All lists of a kind share one eRecord type.
        If cScn.Count > 0 Then
            If lb.Equals(ListCharUsed) Or lb.Equals(ListCharAll) Then
                Clipboard.SetText(LibYW7.modPackage.Copy(cProject, eRecord.Character, cScn))
            ElseIf lb.Equals(ListItemsUsed) Or lb.Equals(ListItemsAll) Then
                Clipboard.SetText(LibYW7.modPackage.Copy(cProject, eRecord.Item, cScn))
            ElseIf lb.Equals(ListLocUsed) Or lb.Equals(ListLocAll) Then
                Clipboard.SetText(LibYW7.modPackage.Copy(cProject, eRecord.Loc, cScn))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pastes clipboard text as records of the kind that matches the clicked list.
    ''' </summary>
    Private Sub ctxPasteObjects_Click(sender As Object, e As EventArgs) Handles ctxPasteObjects.Click

        Dim sPasteText As String
        Dim IsFail As Boolean
        Dim sType As String
        Dim sList As LibLorbetoControls.CustomControls.SJList = WhichSJListClicked(sender)

        ' Clipboard.ContainsText is False for non-text clipboard data too, so the "empty" message
        ' covers that case as well.
        If Clipboard.ContainsText Then

            sPasteText = Clipboard.GetText()

            ' The paste type is read before pasting so both the failure and the success messages
            ' can name it.
            sType = LibYW7.modPaste.GetPasteType(cProject, sPasteText)

            If sList.Equals(ListCharUsed) Or sList.Equals(ListCharAll) Then
                If LibYW7.modPaste.Paste(cProject, eRecord.Character, sPasteText) = False Then
                    IsFail = True
                End If
            ElseIf sList.Equals(ListItemsUsed) Or sList.Equals(ListItemsAll) Then
                If LibYW7.modPaste.Paste(cProject, eRecord.Item, sPasteText) = False Then
                    IsFail = True
                End If
            ElseIf sList.Equals(ListLocUsed) Or sList.Equals(ListLocAll) Then
                If LibYW7.modPaste.Paste(cProject, eRecord.Loc, sPasteText) = False Then
                    IsFail = True
                End If
            End If

            If IsFail = True Then
                MsgBox("Unable to paste '" & sType & "' data here. Please check you are matching the data to the destination. (E.g. paste characters to a character list.)")
            Else
                ' The type is sentence-cased and followed by "(s)", for example "Character(s) from
                ' the clipboard have been pasted into your project".
                MsgBox(cText.SentenceCase(sType) & "(s) from the clipboard have been pasted into your project")
            End If
        Else
            MsgBox("The clipboard is empty")
        End If

    End Sub

#End Region

    Private Sub ChooseDictionariesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChooseDictionariesToolStripMenuItem.Click
        ShowEditorSettings(EditorSettingsTab.Dictionaries)
    End Sub

    Private Sub tsbPrevError_Click(sender As Object, e As EventArgs) Handles tsbPrevError.Click
        ' When no error lies before the caret, the caret moves to the end of the text. Holding
        ' Ctrl calls ClickedPrev instead of searching again. Otherwise the search repeats from the
        ' end, wrapping around the text, and its result is not checked.
        If Not FindError(SJFind.SearchDirection.Up) Then
            txtMain.SelectionStart = txtMain.TextLength
            If MyComputer.Keyboard.CtrlKeyDown Then
                ClickedPrev()
            Else
                FindError(SJFind.SearchDirection.Up)
            End If
        End If
    End Sub

    Private Sub tsbNextError_Click(sender As Object, e As EventArgs) Handles tsbNextError.Click
        ' The forward counterpart: the search wraps to the start of the text, or with Ctrl held it
        ' calls ClickedNext.
        If Not FindError(SJFind.SearchDirection.Down) Then
            txtMain.SelectionStart = 0
            If MyComputer.Keyboard.CtrlKeyDown Then
                ClickedNext()
            Else
                FindError(SJFind.SearchDirection.Down)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the nearest spelling error before or after the caret and reports its ordinal in the
    ''' status bar. Returns True only when a match was selected.
    ''' </summary>
    Private Function FindError(Direction As SJFind.SearchDirection) As Boolean
        Try
            ' Clearing the selection keeps SelectionStart at the start of the previously found
            ' error. The strict comparisons below then skip that error, so repeated clicks move on
            ' to the next one.
            txtMain.SelectionLength = 0
            SpellCheck(True)

            ' cPos is 1-based, as the loops run from 1 to Count. Scanning from the end for Up and
            ' from the start for Down gives the nearest match only when cPos is ordered by
            ' position.
            Dim cPos As clsCollection(Of clsTextMatch) = SpellCheckPlainText(txtMain.Text)
            If cPos.Count() = 0 Then
                tssStatus.Text = "No spelling errors found"
                Return False
            Else
                Dim CurrPos As Integer = txtMain.SelectionStart
                Dim CurrWld As clsTextMatch
                Dim Found As Integer = 0

                If Direction = SJFind.SearchDirection.Up Then
                    For wld As Integer = cPos.Count To 1 Step -1
                        CurrWld = cPos(wld)
                        ' A match qualifies only if it ends strictly before the caret. For
                        ' example, with the caret at 50, a match at Loc 40 with Len 8 ends at 48
                        ' and is chosen, while one at Loc 45 with Len 5 ends at 50 and is skipped.
                        If (CurrWld.Loc() + CurrWld.Len()) < CurrPos Then
                            txtMain.SelectionStart = CurrWld.Loc
                            txtMain.SelectionLength = CurrWld.Len
                            Found = wld
                            Exit For
                        End If
                    Next

                Else
                    For wld As Integer = 1 To cPos.Count
                        CurrWld = cPos(wld)
                        ' The first match starting strictly after the caret is chosen. A match
                        ' starting exactly at the caret is skipped.
                        If CurrWld.Loc > CurrPos Then
                            txtMain.SelectionStart = CurrWld.Loc
                            txtMain.SelectionLength = CurrWld.Len
                            Found = wld
                            Exit For
                        End If
                    Next
                End If
                If Found > 0 Then
                    ' Found is the match's index in cPos, so the message reads, for example,
                    ' "Spelling error 3 of 7".
                    tssStatus.Text = "Spelling error " & CStr(Found) & " of " & cPos.Count()
                    Return True
                Else
                    tssStatus.Text = "No spelling errors found."
                    Return False
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The checks are rebuilt each time the menu opens, so they follow EditorLineSpacing even if it
    ''' was changed elsewhere.
    ''' </summary>
    Private Sub LineSpacingToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles LineSpacingToolStripMenuItem.DropDownOpening
        UpdateLineSpacingMenu()
    End Sub

    Private Sub UpdateLineSpacingMenu()
        ' All four items are cleared first, so at most one is checked. If the value matches no
        ' case, none is checked.
        SingleToolStripMenuItem.Checked = False
        DoubleToolStripMenuItem.Checked = False
        tsbOnePointFiveSpacing.Checked = False
        tsbOnePointTwoSpacing.Checked = False

        Select Case EditorLineSpacing
            Case LibYW7.LineSpacing.Single
                SingleToolStripMenuItem.Checked = True
            Case LibYW7.LineSpacing.Double
                DoubleToolStripMenuItem.Checked = True
            Case LibYW7.LineSpacing.OnePointFive
                tsbOnePointFiveSpacing.Checked = True
            Case LibYW7.LineSpacing.OnePointTwo
                tsbOnePointTwoSpacing.Checked = True
        End Select
    End Sub

    Private Sub ListCharUsed_KeyUp(sender As Object, e As KeyEventArgs)
        'This is to handle the DELETE key
        If e.KeyCode = Keys.Delete Then
            ' The Delete key removes the selected characters from scene LocalScID. The item and
            ' location handlers below do the same for their own record types.
            RemoveSelectionsFromScene(cProject, LocalScID, eRecord.Character, ListCharUsed)
        End If
    End Sub

    Private Sub ListItemsUsed_KeyUp(sender As Object, e As KeyEventArgs)
        'This is to handle the DELETE key
        If e.KeyCode = Keys.Delete Then
            RemoveSelectionsFromScene(cProject, LocalScID, eRecord.Item, ListItemsUsed)
        End If
    End Sub

    Private Sub ListLocUsed_KeyUp(sender As Object, e As KeyEventArgs)
        'This is to handle the DELETE key
        If e.KeyCode = Keys.Delete Then
            RemoveSelectionsFromScene(cProject, LocalScID, eRecord.Loc, ListLocUsed)
        End If
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
    End Sub

    Private Sub SettingsToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.DropDownOpening

        Try

            ' Hides the pronunciation item when speech is unavailable. Nothing in this handler
            ' makes it visible again.
            If Not LibLorbetoWin.PeldaTor.modAvailable.SpeechAvailable() Then
                ConfigurePronunciationsToolStripMenuItem.Visible = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub EditorSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditorSettingsToolStripMenuItem.Click
        ShowEditorSettings(EditorSettingsTab.Autobackups)
    End Sub

    ''' <summary>
    ''' Opens the settings dialog on the given tab. The dialog is disposed in Finally, even when an
    ''' exception is shown.
    ''' </summary>
    Private Sub ShowEditorSettings(EditorTab As EditorSettingsTab)
        Dim EditorOptions = New frmEditorSettings
        Try
            EditorOptions.PickTab(EditorTab)
            ' Cancelling skips every refresh. On OK, the description pane is placed first, then
            ' the dictionaries reload, then names are re-added and the text re-checked.
            If EditorOptions.ShowDialog() = DialogResult.OK Then

                '' Moves the Description tab as needed
                SetupDescTab()

                ''Reload the dictionary to capture changes
                cSpell.InitDict(DATAPATH)

                ' Project names are re-added and the text re-checked only when either spelling
                ' option is in use, because InitDict has just reloaded the dictionaries.
                If RealtimeSpelling = True Or CheckSpellOnSave = True Then
                    AddCharsEtcToCustomDict()
                    SpellCheck(True)
                End If

                RaiseEvent EditorDidSomething(New modEditorSubs.EditorChangedSettingsEvent(LocalScID))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            EditorOptions.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Moves txtDesc between the content-tab panel and the alternate panel, following the
    ''' EditorDescOnContentTab setting, which defaults to True. The splitter is shown only with the
    ''' content-tab panel.
    ''' </summary>
    Private Sub SetupDescTab()
        ''Only respond to the settings change if we are in NORMAL display mode
        If WindowState = FormWindowState.Normal Then
            If cSettings.sGet("EditorDescOnContentTab", True) Then
                txtDesc.Parent = PanelDescMain
                PanelDescMain.Visible = True
                PanelDescAlt.Visible = False
                SplitterDesc.Visible = True
                PanelMainTextPadding.Padding = New Padding(1) ''Workaround to force a workout because of the invisibility
            Else
                txtDesc.Parent = PanelDescAlt
                PanelDescAlt.Visible = True
                PanelDescMain.Visible = False
                SplitterDesc.Visible = False
                PanelMainTextPadding.Padding = New Padding(0) ''Workaround to force a workout because of the invisibility
            End If
        End If
    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub TabControlDebug_Selected(sender As Object, e As TabControlEventArgs) Handles TabControlDebug.Selected
        ' The markup tabs are refreshed every time a debug tab is selected.
        UpdateMarkupTabs()
    End Sub

    Private Sub SetupHighlightColoursToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetupHighlightColoursToolStripMenuItem.Click
        Dim f = New frmHighlightColours
        f.ShowDialog()
        ' The highlight menu is rebuilt and listeners are notified once the colour dialog closes,
        ' whatever result it returned.
        FillHighlightMenu()
        RaiseEvent EditorDidSomething(New modEditorSubs.EditorChangedSettingsEvent(LocalScID))

    End Sub

    Private Sub SpellingCharacterLocationItemColoursToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpellingCharacterLocationItemColoursToolStripMenuItem.Click
        Try
            ' Colours are reset first, then PickTheme is raised for handlers outside this form.
            ResetFontColourNew()
            RaiseEvent PickTheme()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AddAsAlternateToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddAsAlternateToToolStripMenuItem.Click
    End Sub

#Region "Export - tags, etc."

    Private Sub chkExporterTagPresent_CheckedChanged(sender As Object, e As EventArgs) Handles chkExporterTagPresent.CheckedChanged
        ' The tag-selection panel is shown only while the exporter-tag box is checked.
        If chkExporterTagPresent.Checked = True Then
            PanelTagSelection.Visible = True
        Else
            PanelTagSelection.Visible = False
        End If
    End Sub

    Private Sub ListBoxTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListActiveTags.SelectedIndexChanged
    End Sub

    Private Sub ListBoxTags_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListActiveTags.KeyPress
    End Sub

    Private Sub ListBoxTags_KeyUp(sender As Object, e As KeyEventArgs) Handles ListActiveTags.KeyUp
        'This is to handle the DELETE key
        If e.KeyCode = Keys.Delete Then
            ' Delete only clears the selection; it does not remove the tags from the list.
            ListActiveTags.SelectedItems.Clear()
        End If
    End Sub

    Private Sub ListActiveTags_DragDrop(sender As Object, e As DragEventArgs) Handles ListActiveTags.DragDrop
        Dim s As String
        s = CStr(e.Data.GetData(DataFormats.StringFormat))

        ' FindStringExact ignores case, so "Draft" is not added when "draft" is already listed.
        If ListActiveTags.FindStringExact(s) < 0 Then
            'The tag does not already exist in our list. Add the tag.
            ListActiveTags.Items.Add(s)
        End If
    End Sub

    ''' <summary>
    ''' Starts a Move drag of the clicked tag. Only a drop that reports Move removes it from the
    ''' active list, which happens when it is dropped onto ListAllTags.
    ''' </summary>
    Private Sub ListActiveTags_MouseDown(sender As Object, e As MouseEventArgs) Handles ListActiveTags.MouseDown
        If ListActiveTags.Items.Count <> 0 Then
            Dim index As Integer = ListActiveTags.IndexFromPoint(e.X, e.Y)
            If index >= 0 Then
                Dim s As String = ListActiveTags.Items.Item(index).ToString()

                ' Drag the item.
                If DoDragDrop(s, DragDropEffects.Move) = DragDropEffects.Move Then
                    ' The index is computed again from the same mouse point after the drag has
                    ' finished, and that item is removed.
                    ListActiveTags.Items.RemoveAt(ListActiveTags.IndexFromPoint(e.X, e.Y))
                End If
            End If
        End If
    End Sub

    Private Sub ListAllTags_DragEnter(sender As Object, e As DragEventArgs) Handles ListAllTags.DragEnter
        ' Accepting every drag as Move is what lets the active list's MouseDown remove a tag
        ' dragged here. The drop handler itself adds nothing to ListAllTags.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub ListAllTags_DragDrop(sender As Object, e As DragEventArgs) Handles ListAllTags.DragDrop
        If e.Effect = DragDropEffects.Move Then
            'Intentionally does nothing
        End If
    End Sub

    Private Sub ListActiveTags_DragEnter(sender As Object, e As DragEventArgs) Handles ListActiveTags.DragEnter
        Dim s As String
        s = CStr(e.Data.GetData(DataFormats.StringFormat))

        ' Only a tag not already in the active list may be dropped here, as a copy. Dragging an
        ' active tag onto its own list gets None, so its MouseDown does not remove it.
        If ListActiveTags.FindStringExact(s) < 0 Then
            'The tag does not already exist in our list. Add the tag.
            e.Effect = DragDropEffects.Copy

        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Tags are dragged from the full list as Copy only, so ListAllTags always keeps its items.
    ''' </summary>
    Private Sub ListAllTags_MouseDown(sender As Object, e As MouseEventArgs) Handles ListAllTags.MouseDown
        If ListAllTags.Items.Count <> 0 Then
            Dim index As Integer = ListAllTags.IndexFromPoint(e.X, e.Y)
            If index >= 0 Then
                Dim s As String = ListAllTags.Items.Item(index).ToString()

                ' Drag the item.
                DoDragDrop(s, DragDropEffects.Copy)
            End If
        End If
    End Sub

#End Region

#Region "Help menu items"

    Private Sub IncludesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncludesToolStripMenuItem.Click
        ' Three message boxes are shown in sequence. Unlike the keyword help, these go through
        ' MsgBox rather than cLang.TransMsgBox.
        MsgBox("You can use [Include=(PATH)\FILENAME] at the start of an empty scene to bring the contents of that file in, replacing the entire scene content." & vbNewLine _
                      & "If the file contains raw html, put <HTML> above the [Include]." & vbNewLine _
                      & "If the file contains raw LaTeX, put <TEX> above the [Include].")
        MsgBox("Use [Include=YWRITER_PROJECT.YW7 CHID=NNN] to include a specific chapter from another project." & vbNewLine _
                        & "Use [Include=YWRITER_PROJECT.YW7 SCID=NNN] to include a specific scene from another project.")

        MsgBox("Path not required if the include is in the project folder, or in Project\Includes, or you specify a shared includes folder in yWriter's settings.")
    End Sub

#End Region

    Private Sub ctxReplaceWith_Click(sender As Object, e As EventArgs) Handles ctxReplaceWith.Click
    End Sub

    Private Sub ListCharUsed_Load(sender As Object, e As EventArgs) Handles ListCharUsed.Load

    End Sub

#End Region

End Class
