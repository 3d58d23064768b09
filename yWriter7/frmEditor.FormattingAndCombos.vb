' Editor-form helpers that apply character formatting and comment markers to the main text box,
' fill and select the chapter, scene, viewpoint, status and field combo boxes for the current
' scene, and restore layout, caret and setting-driven options. In rich-text mode formatting
' changes the selection's font directly; in plain-text mode the same commands also wrap the
' selection in bracketed markup tags. Combo filling raises SuppressComboChange before it clears or
' selects items and lowers it afterwards. Several steps are bracketed by SuppressSnapshot Push/Pop
' or BeforeChanges/AfterChanges.
Imports System.Reflection
Imports LibLorbetoWin.Globals
Imports LibLorbeto
Imports LibLorbeto.modMarkupRoutines
Imports LibLorbetoWin

Imports LibYW7
Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    Private Sub MarkSelectionBold()
        ' The Push is matched by the Pop after the Try block, and the Catch swallows errors, so
        ' the stack stays balanced even when formatting fails.
        SuppressSnapshot.Push(True)
        Try
            ' SelectionFont is Nothing when the selection spans several fonts; the whole selection
            ' then gets the editor's current font instead of a toggle.
            If CType(txtMain, RichTextBox).SelectionFont Is Nothing Then
                CType(txtMain, RichTextBox).SelectionFont = CurrentEditorWindowsFont()
            Else
                ' Xor toggles only the bold bit and keeps the other styles, e.g. Bold|Italic Xor
                ' Bold gives Italic, and Italic Xor Bold gives Bold|Italic.
                CType(txtMain, RichTextBox).SelectionFont = New Font(CType(txtMain, RichTextBox).SelectionFont, CType(txtMain, RichTextBox).SelectionFont.Style Xor FontStyle.Bold)
            End If
            ' In plain-text mode both the font toggle above and the markup wrap run, so the text
            ' shows the style and also carries tags.
            If cProject.PlainTextMode Then
                Dim s As String = txtMain.SelectedText
                ' The selection first goes through StripTags with the same tag pair, so repeating
                ' the command over text that already holds these tags does not nest them.
                s = StripTags(cRTF, s, "[b]", "[/b]")
                s = "[b]" & s & "[/b]"
                s = TidyMarkupTagFormatting(cRTF, s, "[/b]")
                txtMain.SelectedText = s
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        SuppressSnapshot.Pop()
    End Sub
    Private Sub MarkSelectionItalic()
        SuppressSnapshot.Push(True)
        Try
            If CType(txtMain, RichTextBox).SelectionFont Is Nothing Then
                CType(txtMain, RichTextBox).SelectionFont = CurrentEditorWindowsFont()
            Else
                ' The Xor toggles only the italic bit, as in the bold case.
                CType(txtMain, RichTextBox).SelectionFont = New Font(CType(txtMain, RichTextBox).SelectionFont, CType(txtMain, RichTextBox).SelectionFont.Style Xor FontStyle.Italic)
            End If
            If cProject.PlainTextMode Then
                Dim s As String = txtMain.SelectedText
                s = StripTags(cRTF, s, "[i]", "[/i]")
                s = "[i]" & s & "[/i]"
                s = TidyMarkupTagFormatting(cRTF, s, "[/i]")
                txtMain.SelectedText = s
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        SuppressSnapshot.Pop()
    End Sub
    Private Sub MarkSelectionUnderline()
        SuppressSnapshot.Push(True)
        Try
            If CType(txtMain, RichTextBox).SelectionFont Is Nothing Then
                CType(txtMain, RichTextBox).SelectionFont = CurrentEditorWindowsFont()
            Else
                ' The Xor toggles only the underline bit.
                CType(txtMain, RichTextBox).SelectionFont = New Font(CType(txtMain, RichTextBox).SelectionFont, CType(txtMain, RichTextBox).SelectionFont.Style Xor FontStyle.Underline)
            End If
            If cProject.PlainTextMode Then
                Dim s As String = txtMain.SelectedText
                s = StripTags(cRTF, s, "[u]", "[/u]")
                s = "[u]" & s & "[/u]"
                s = TidyMarkupTagFormatting(cRTF, s, "[/u]")
                txtMain.SelectedText = s
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        SuppressSnapshot.Pop()
    End Sub
    Private Sub MarkSelectionStrikethrough()
        SuppressSnapshot.Push(True)
        Try
            If CType(txtMain, RichTextBox).SelectionFont Is Nothing Then
                CType(txtMain, RichTextBox).SelectionFont = CurrentEditorWindowsFont()
            Else
                ' The Xor toggles only the strikeout bit.
                CType(txtMain, RichTextBox).SelectionFont = New Font(CType(txtMain, RichTextBox).SelectionFont, CType(txtMain, RichTextBox).SelectionFont.Style Xor FontStyle.Strikeout)

            End If
            If cProject.PlainTextMode Then
                Dim s As String = txtMain.SelectedText
                s = StripTags(cRTF, s, "[s]", "[/s]")
                s = "[s]" & s & "[/s]"
                s = TidyMarkupTagFormatting(cRTF, s, "[/s]")
                txtMain.SelectedText = s
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        SuppressSnapshot.Pop()
    End Sub
    Private Sub ClearSelectionFormatting()
        Try
            If cProject.PlainTextMode = False Then
                ' Putting the selection back through SelectedText inserts plain text with no RTF
                ' of its own, so formatting runs inside the selection are lost.
                Dim s As String = txtMain.SelectedText
                txtMain.SelectedText = s
            Else
                ' Plain-text mode keeps formatting as markup, so the tags are stripped from the
                ' selected text instead.
                txtMain.SelectedText = cRTF.StripMarkupFormatting(txtMain.SelectedText)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub MarkSelectionComment()
        Try
            Dim NewPos As Integer = txtMain.SelectionStart
            Dim NewLen As Integer = txtMain.SelectionLength
            Dim OldSel As String
            ' Rich mode saves the selection as RTF and inserts it between the markers, so its
            ' formatting survives.
            If cProject.PlainTextMode = False Then
                OldSel = CType(txtMain, RichTextBox).SelectedRtf
                ' The marker is six characters with two spaces in the middle; offset 3 is the
                ' caret spot between those spaces.
                CType(txtMain, RichTextBox).SelectedText = "/*  */"
                txtMain.Select(NewPos + 3, 0)
                CType(txtMain, RichTextBox).SelectedRtf = OldSel
                ' Leaves the caret collapsed at the start of the new comment.
                txtMain.Select(NewPos, 0)
            Else
                OldSel = "/* " & CType(txtMain, RichTextBox).SelectedText & " */"
                OldSel = TidyMarkupTagFormatting(cRTF, OldSel, " */")
                CType(txtMain, RichTextBox).SelectedText = OldSel
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub FillCharCombo()
        Try
            Dim Body As clsCharacter
            Dim Combo As clsComboItem
            cmbViewpoint.Items.Clear()
            CType(cmbViewpoint, ComboBox).DisplayMember = ("Title")
            ' Items follow the order of cProject.Chars. Each item holds the ID as a string and
            ' shows its Title.
            For Each Body In cProject.Chars
                Combo = New clsComboItem(CStr(Body.ID), Body.Title)
                cmbViewpoint.Items.Add(Combo)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub FillSceneCombo()
        SuppressComboChange = True
        CType(cmbScene, Control).SuspendLayout()
        Try
            Dim SceneNr As Integer
            Dim Body As clsScene
            Dim Combo As clsComboItem
            ' Only the scenes of the chapter that owns the scene being edited are listed.
            Dim Chapter As clsChapter = cProject.ChapterThatOwns(LocalScID)
            cmbScene.Items.Clear()
            CType(cmbScene, ComboBox).DisplayMember = ("Title")
            ' Scene indices within a chapter are 1-based, running from 1 through SceneCount.
            For SceneNr = 1 To Chapter.SceneCount
                Body = cProject.SceneByID(Chapter.SceneIDbyIndex(SceneNr))
                Combo = New clsComboItem(CStr(Body.ID), Body.Title)
                cmbScene.Items.Add(Combo)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        Finally
            CType(cmbScene, Control).ResumeLayout()
            ' The Finally clears the flag even after an error, so callers that need the next
            ' selection to stay silent must raise the flag again.
            SuppressComboChange = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns the new scene's ID, or -1 if creating or linking it failed.
    ''' </summary>
    Private Function AddSceneToChapter(ChID As Integer) As Integer
        Try
            Dim NewScID As Integer = cProject.AddNewScene(ChID)
            ' The scene is created first and then linked into the chapter's scene list through the
            ' module routine of the same name.
            modChapterScenes.AddSceneToChapter(cProject, ChID, NewScID)
            Return NewScID
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            Return -1
        End Try
    End Function

    Private Sub FillAllCombos(cScene As clsScene, Drawgrid As Boolean)
        Try
            SuppressComboChange = True
            FillChapterCombo()
            ' Raised again because the fill routine may have cleared the flag; FillSceneCombo does
            ' this in its Finally.
            SuppressComboChange = True
            cCombo.FindIDinCombo(cScene.BelongsToChID, cmbChapter)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

        Try
            SuppressComboChange = True
            FillSceneCombo()
            ' FillSceneCombo clears the flag in its Finally, so it is raised again to keep this
            ' selection from firing scene-change handling.
            SuppressComboChange = True
            cCombo.FindIDinCombo(cScene.ID, cmbScene)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

        FillVPCombo(False) ' also calls the sub fillcharcombo
        Try
            SuppressComboChange = True
            ' Status is 1-based, so status 1 selects the first entry.
            cmbStatus.SelectedIndex = cScene.Status - 1
            ' A status of 0 gives index -1, which leaves nothing selected, so the first entry is
            ' used instead.
            If cmbStatus.SelectedIndex = -1 Then
                cmbStatus.SelectedIndex = 0
            End If
            SuppressComboChange = False
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        If cProject IsNot Nothing Then
            Try
                If Drawgrid = True Then
                    FillThingsInSceneLists(cScene.ID)
                    FillAllThingsLists()
                End If
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub
    Private Sub FillVPCombo(ReselectCurrent As Boolean)
        Try
            ' The current viewpoint is read before the refill, because clearing the combo drops
            ' its selection.
            Dim VPCharID As Integer = CurrentVPID()
            SuppressComboChange = True
            FillCharCombo()
            ' True reselects the viewpoint shown before the refill, if one was chosen. False
            ' selects the viewpoint stored on the scene being edited.
            If ReselectCurrent = True Then
                If VPCharID > 0 Then
                    cCombo.FindIDinCombo(VPCharID, cmbViewpoint)
                End If
            Else
                cCombo.FindIDinCombo(cProject.SceneByID(LocalScID).ViewPointID, cmbViewpoint)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        SuppressComboChange = False

    End Sub
    Private Sub DisableControls()
        DisableOrEnable(False)

    End Sub
    Private Sub EnableControls()
        DisableOrEnable(True)
    End Sub
    Private Sub DisableOrEnable(Enable As Boolean)
        Try
            ' Only GroupBoxes placed directly on the form are toggled; controls nested elsewhere
            ' are reached only through their GroupBox.
            For Each cCont As Control In Me.Controls
                If TypeOf cCont Is GroupBox Then
                    cCont.Enabled = Enable
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    Private Sub StorePos()
        Try
            ' Caret, selection length and scroll position are saved together so that RestorePos
            ' can put the view back after the text is rewritten.
            CurrentPos = txtMain.SelectionStart
            CurrentSel = txtMain.SelectionLength
            ' EM_GETSCROLLPOS writes the box's pixel scroll offset into RTB_Scroll_Loc.
            RtfScroll(CType(txtMain, RichTextBox).Handle, EM_GETSCROLLPOS, IntPtr.Zero, RTB_Scroll_Loc)
            ' Cleared so that RestorePos re-applies the scroll position only if Scrolled is set to
            ' True after this point.
            Scrolled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RestorePos()
        Try
            ' The saved scroll offset is applied only when Scrolled was set after StorePos;
            ' otherwise only caret and selection are restored.
            If Scrolled = True Then
                RtfScroll(CType(txtMain, RichTextBox).Handle, EM_SETSCROLLPOS, IntPtr.Zero, RTB_Scroll_Loc)
                Scrolled = False
            End If
            txtMain.SelectionStart = CurrentPos
            CType(txtMain, RichTextBox).SelectionLength = CurrentSel
        Catch ex As Exception
        End Try

    End Sub
    Private Sub SetIndent(RTFBox As RichTextBox)
        BeforeChanges()
        Try
            ' Indents apply to every paragraph, so the whole text is selected first.
            RTFBox.SelectAll()
            ' SelectionHangingIndent is measured from the first line, so with CurrentIndent = 20
            ' first lines sit at 26 pixels and following lines at 26 − 20 = 6.
            RTFBox.SelectionIndent = CurrentIndent + 6
            RTFBox.SelectionHangingIndent = -CurrentIndent
            ' Collapses the select-all and leaves the caret at the start.
            RTFBox.Select(0, 0)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        AfterChanges(False)
    End Sub
    Private Sub SetParaSpacing(RTFBox As LibLorbetoControls.RichTextBoxUndo)
        SuppressSnapshot.Push(True)
        Try
            ' The box's whole RTF is rewritten with the spacing applied, which replaces its
            ' content and selection.
            RTFBox.Rtf = cRTF.SetParaSpacing(RTFBox.Rtf, CurrentParaSpacing)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        SuppressSnapshot.Pop()
    End Sub

    Private Sub SaveFormSettings()
        ' Window placement is stored under the key "Editor", the same key RestoreEditorWindow
        ' reads back.
        cSettingsW.StoreWindowSettings("Editor", Me)
        ' Read back by SetupDescSizeAndTabHeaders, which falls back to 250 when the setting is
        ' absent.
        cSettings.sSet("EditorDescPanelHeight", Me.PanelDescMain.Height)
    End Sub

    Private Sub SetGoalsLabels()
        Try
            ' Action scenes get Goal/Conflict/Outcome labels; any other choice gets
            ' Reaction/Dilemma/Choice. Each text is translated.
            If Me.optAction.Checked = True Then
                Me.lblGoal.Text = cLang.GetTranslation("Goal")
                Me.lblConflict.Text = cLang.GetTranslation("Conflict")
                Me.lblOutcome.Text = cLang.GetTranslation("Outcome")
            Else
                Me.lblGoal.Text = cLang.GetTranslation("Reaction")
                Me.lblConflict.Text = cLang.GetTranslation("Dilemma")
                Me.lblOutcome.Text = cLang.GetTranslation("Choice")
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    Private Sub DisplayCharacter(CharID As Integer)
        Try
            ' With no viewpoint selected or an ID of 0 or less, every character display is blanked
            ' and the ID label shows -1.
            If cmbViewpoint.SelectedIndex < 0 Or CharID <= 0 Then
                Me.txtCharDesc.Text = ""
                Me.txtCharNotes.Text = ""
                lblSelectedCharTitle.Text = ""
                lblSelectedCharFullName.Text = ""
                lblSelectedCharID.Text = -1
            Else
                lblSelectedCharID.Text = CharID
                Dim Body As clsCharacter = cProject.CharByID(CharID)
                Me.txtCharDesc.Text = "DESC: " & Body.DescText
                ' Each section is separated by a blank line, built by appending to the text
                ' already in the box.
                txtCharDesc.Text = txtCharDesc.Text & vbCrLf & vbCrLf & "GOALS: " & Body.Goals
                txtCharDesc.Text = txtCharDesc.Text & vbCrLf & vbCrLf & "BIO: " & Body.Bio

                txtCharDesc.Text = txtCharDesc.Text & vbCrLf & vbCrLf & "Double-click to edit this information"

                Me.txtCharNotes.Text = "NOTES: " & Body.Notes
                Me.txtCharNotes.Text = txtCharNotes.Text & vbCrLf & vbCrLf & "Double-click to edit this information"

                lblSelectedCharTitle.Text = Body.Title
                lblSelectedCharFullName.Text = Body.FullName

            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try


    End Sub

    Private Sub ResetWCTimer()
        ' Stopping before starting restarts the countdown, so the tick comes only after a full
        ' interval with no further resets.
        TimerWC.Stop()
        TimerWC.Start()
    End Sub
    Private Sub StartWCTimer()
        TimerWC.Interval = WCTimerInterval
        TimerWC.Start()
    End Sub
    Private Sub StopWCTimer()
        TimerWC.Stop()
    End Sub

    Private Sub FindVPInCombo()
        ' Selecting the scene's viewpoint would otherwise run the combo's change handling.
        SuppressComboChange = True
        Try
            cCombo.FindIDinCombo(cProject.SceneByID(LocalScID).ViewPointID, cmbViewpoint)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

        SuppressComboChange = False

    End Sub
    Private Sub ReadFontBarSetting()
        Try
            If cSettings.sGet("HideFontBar", False) = True Then
                HideFontBarToolStripMenuItem1.Checked = True
                ToolStripFontbar.Visible = False
            Else
                HideFontBarToolStripMenuItem1.Checked = False
                ToolStripFontbar.Visible = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    Private Sub ReadDateModeSetting()
        If cSettings.sGet("DefaultToSpecificDate", False) = True Then
            ShowSpecificDateFrame()
        Else
            ShowDHMFrame()
        End If
    End Sub
    Private Sub ReadAllowTabsSetting()
        If cSettings.sGet("AllowTabsInEditor", False) = True Then
            AllowTABInEditorWindowToolStripMenuItem.Checked = True
            AllowTabsInEditor = True
        Else
            AllowTABInEditorWindowToolStripMenuItem.Checked = False
            AllowTabsInEditor = False
        End If
        ' With AcceptsTab set, the Tab key inserts a tab into the text instead of moving focus to
        ' the next control.
        txtMain.AcceptsTab = AllowTabsInEditor
    End Sub

    Private Sub FillCombos()
        ' Snapshots stay suppressed while the combos are filled, and the Pop after the Try block
        ' keeps the stack balanced even on error.
        SuppressSnapshot.Push(True)
        Try
            cLog.AddWarning("Started Fill Combos", MethodBase.GetCurrentMethod())

            FillFieldCombos()
            FillStatusCombo()
            ' The time combos are filled only once; a non-empty minute list means they were filled
            ' before.
            If cmbMinute.Items.Count = 0 Then FillTimeCombos()

            cLog.AddWarning("Finished Fill Combos", MethodBase.GetCurrentMethod())

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        SuppressSnapshot.Pop()
    End Sub
    Private Sub FillFieldCombos()
        SuppressComboChange = True
        Try
            ' Four value combos, indexed 0 to 3, each offering the values 1 to 10.
            For FieldNr = 0 To 3
                cmbFieldVal(FieldNr).Items.Clear()
                For ItemCount = 1 To 10
                    cmbFieldVal(FieldNr).Items.Add(ItemCount)
                Next
                cmbFieldVal(FieldNr).SelectedIndex = FD_Val_Default
                ' The Tag holds the combo's own field index, so a shared handler can tell which
                ' field changed.
                cmbFieldVal(FieldNr).Tag = FieldNr
            Next
            For FieldNr = 1 To 4
                ' Field titles are numbered 1 to 4, while the label array is 0-based.
                lblFieldTitle(FieldNr - 1).Text = cProject.FieldTitle(FieldNr) & ":"
            Next
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        SuppressComboChange = False
    End Sub
    Public Sub RestoreEditorWindow(WinParam As clsWinParam)
        OverrideWindow(WinParam)
    End Sub
    Public Sub RestoreEditorWindow()
        cSettingsW.ReadWindowSettings("Editor", Me, True)
    End Sub
    Private Sub SetupDescSizeAndTabHeaders()
        Try
            Me.PanelDescMain.Height = CInt(cSettings.sGet("EditorDescPanelHeight", 250))
            RestrictDescSize()
            ' Resetting Dock to None and back to Fill makes the description box lay itself out
            ' again inside the resized panel.
            Me.txtDesc.Dock = DockStyle.None
            Me.txtDesc.Dock = DockStyle.Fill
            Maxed = CBool(cSettings.sGet("EditorMaxed", False))

            cFormFont.SetFormFont(Me, cUIFont.UIFont)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        If TabControlMain.SelectedTab Is Nothing = False Then
            ' The markup tabs are refreshed only when the markup tab is the one showing.
            If TabControlMain.SelectedTab.Equals(tabMarkup) Then
                UpdateMarkupTabs()
            End If

        End If

    End Sub

End Class
