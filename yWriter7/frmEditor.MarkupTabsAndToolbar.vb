' Handles the scene editor's menu and toolbar commands. Each command reads or changes the rich
' text box txtMain, the open project cProject or stored settings in cSettings, and many of them
' key off the scene ID in LocalScID. Two render modes share one decision, AlignAndHighlightAsTags:
' in plain text mode or under Mono, alignment and highlight are written into the text as [c], [r]
' and [hN] tags instead of being set on the rich text box. Formatting commands push True onto
' SuppressSnapshot before they change the text and pop it afterwards, and include colouring runs
' between BeforeChanges and AfterChanges. The debug tabs rebuild their views from txtMain only
' when the markup tab is selected.
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7

Partial Friend Class frmEditor
    Inherits Form

#Region "unsorted"

    Private Sub InsertLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertLinkToolStripMenuItem.Click
        Try
            Dim Path As String = cSettings.sGet("FileBrowsePath", MyComputer.FileSystem.SpecialDirectories.MyDocuments)
            Dim FileName = cFileSel.AskForFilename("Select a file", Path, "*.*")
            If FileName <> "" Then
                ' Stores the chosen file's folder, so the next browse opens where the user last
                ' picked a file.
                cSettings.sSet("FileBrowsePath", cFile.PathOnly(FileName))
                FileName = Compat.CompatStd.Replace(FileName, "\", "/")
                FileName = "File:///" & FileName
                FileName = System.Web.HttpUtility.UrlPathEncode(FileName)

                txtMain.SelectedText = FileName
                txtMain.Refresh()
            End If
        Catch ex As Exception
            ' Failures are logged only and the user sees no message, so the text box is left as it
            ' was.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' The scene ID this editor is showing; UpdateTitle and the plain text debug tab look the scene
    ''' up by this same value.
    ''' </summary>
    Public ReadOnly Property EditingID As Integer
        Get
            Return LocalScID
        End Get
    End Property

    ''' <summary>
    ''' Re-applies stored settings to the menus and editor. FillHighlightMenu sits outside the Try,
    ''' so an exception from it reaches the caller, while errors in the later steps are only logged.
    ''' The theme is applied last, after the fore colour, spacing and indent.
    ''' </summary>
    Public Sub RefreshSettings()
        FillHighlightMenu()
        Try
            CapitaliseFirstLetterOfSentenceToolStripMenuItem.Checked = cSettings.sGet("CapitaliseFirst", False)
            ' CapitaliseFirst is copied from the menu tick just set, so the field and the menu
            ' hold the same value.
            CapitaliseFirst = CapitaliseFirstLetterOfSentenceToolStripMenuItem.Checked
            UpdateCheckedMenus()
            ClickableHyperlinksToolStripMenuItem.Checked = cSettings.sGet("ClickableHyperlinks", True)

            TypewriterSounds = cSettings.sGet("TypewriterSounds", False)
            TypewriterSoundsToolStripMenuItem.Checked = TypewriterSounds

            SetControlKeyUsage()
            SetForeColour(cTheme.Colour(ColourNames.EditorFG))
            SetParaSpacing(txtMain)
            SetIndent(txtMain)
            SetupDescTab()
            cTheme.SetTheme(Me)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the spelling and marking flags into their menu ticks. Any exception here is
    ''' swallowed without logging.
    ''' </summary>
    Private Sub UpdateCheckedMenus()
        Try
            mnuSpellingOn.Checked = CheckSpellOnSave
            RealtimeSpellCheckingToolStripMenuItem.Checked = RealtimeSpelling
            mnuMarkKnownChar.Checked = MarkKnownCharacters
            mnuMarkKnownLocations.Checked = MarkKnownLocations
            mnuMarkKnownItems.Checked = MarkKnownItems
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Toggles by reading the current tick: a ticked item turns sounds off, an unticked one turns
    ''' them on. The new value is saved and then written back to the tick.
    ''' </summary>
    Private Sub TypewriterSoundsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TypewriterSoundsToolStripMenuItem.Click
        If TypewriterSoundsToolStripMenuItem.Checked Then
            TypewriterSounds = False
        Else
            TypewriterSounds = True
        End If
        cSettings.sSet("TypewriterSounds", TypewriterSounds)
        TypewriterSoundsToolStripMenuItem.Checked = TypewriterSounds
    End Sub

    ''' <summary>
    ''' Both goal option buttons recompute the labels. Switching between them raises CheckedChanged
    ''' on the one turned off and on the one turned on, so SetGoalsLabels can run twice per switch.
    ''' </summary>
    Private Sub optReaction_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optReaction.CheckedChanged
        SetGoalsLabels()
    End Sub

    Private Sub optAction_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAction.CheckedChanged
        SetGoalsLabels()
    End Sub

    ''' <summary>
    ''' Clears the tick of every full screen menu entry that does not match eStyle. The matching
    ''' entry keeps whatever tick it already has.
    ''' </summary>
    Private Sub ResetFullScreenCheckmarks(eStyle As eWindowStyle)
        If eStyle <> eWindowStyle.Maximised Then FullScreenEditorToolStripMenu.Checked = False
        If eStyle <> eWindowStyle.MaximisedWithMargins Then FullScreenEditorWithMarginsToolStripMenuItem.Checked = False
    End Sub

    ''' <summary>
    ''' Marks the scene as unused. Title and description are recoloured only while they still have
    ''' the default window colour, so any other back colour is kept. The indicator is set to red
    ''' every time.
    ''' </summary>
    Private Sub SetUnusedColours()
        If txtTitle.BackColor = SystemColors.Window Then
            txtTitle.BackColor = SystemColors.GradientActiveCaption
            txtDesc.BackColor = SystemColors.GradientActiveCaption
        End If
        lblUnusedIndicator.ForeColor = Color.Red
    End Sub

    ''' <summary>
    ''' Restores the default colour only when the unused colour is still present, so a back colour
    ''' set elsewhere stays.
    ''' </summary>
    Private Sub ResetUnusedColours()
        If txtTitle.BackColor = SystemColors.GradientActiveCaption Then
            txtTitle.BackColor = SystemColors.Window
            txtDesc.BackColor = SystemColors.Window
        End If
    End Sub

#End Region
#Region "sorted"
    ''' <summary>
    ''' Makes a character named after the trimmed selection, after the user confirms. A blank or
    ''' whitespace-only selection does nothing. If AddChar returns False, the exception raised here
    ''' is shown to the user as a message box, and the project is not saved.
    ''' </summary>
    Private Sub AddSelectionAsNewCharacterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxCharFromSelection.Click
        Try
            Dim Selection = txtMain.SelectedText
            If Selection.Trim = "" Then Exit Sub

            If MsgBox("This will create a new character called '" & Selection.Trim & "'. Are you sure?", vbQuestion + vbYesNo) = vbYes Then
                Dim theChar As New clsCharacter With {.Title = Selection.Trim}
                If Not cProject.AddChar(theChar) Then Throw New Exception("Failed to add character. Perhaps it's already present?")
                cProject.QuickSave()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow for items: the trimmed selection becomes the title, and the project is
    ''' quick-saved straight after the add.
    ''' </summary>
    Private Sub CreateItemFromSelectionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxItemFromSelection.Click
        Dim Selection = txtMain.SelectedText
        If Selection.Trim = "" Then Exit Sub
        If MsgBox("This will create a new item called '" & Selection.Trim & "'. Are you sure?", vbQuestion + vbYesNo) = vbYes Then
            Dim theItem As New clsItem With {.Title = Selection.Trim}
            cProject.AddItem(theItem)
            cProject.QuickSave()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same flow for locations, saving the project immediately after adding one.
    ''' </summary>
    Private Sub CreateLocationFromSelectionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxLocationFromSelection.Click
        Dim Selection = txtMain.SelectedText
        If Selection.Trim = "" Then Exit Sub
        If MsgBox("This will create a new location called '" & Selection.Trim & "'. Are you sure?", vbQuestion + vbYesNo) = vbYes Then
            Dim theLocation As New clsLocation With {.Title = Selection.Trim}
            cProject.AddLocation(theLocation)
            cProject.QuickSave()
        End If
    End Sub

    Private Sub tssSceneWordCount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tssSceneWordCount.Click
    End Sub

    Private Sub UndoCtrlZToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UndoCtrlZToolStripMenuItem.Click
        Undo()
    End Sub

    Private Sub RedoCtrlYToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RedoCtrlYToolStripMenuItem.Click
        Redo()
    End Sub

    Private Sub tsbCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbCopy.Click
        CopySelectedToClipboard()
    End Sub
    ''' <summary>
    ''' Cut is a copy followed by clearing the selection. If the copy throws, the clear is skipped
    ''' and the text stays, and the exception is ignored.
    ''' </summary>
    Private Sub tsbCut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbCut.Click
        Try
            CopySelectedToClipboard()
            txtMain.SelectedText = ""
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tsbPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPaste.Click
        PasteClipboardToWindow()
    End Sub

    ''' <summary>
    ''' Plain text mode keeps formatting as markup tags in the text. Mono's rich text box writes no
    ''' alignment or highlight into its RTF (and shows no highlight), so there these two are kept as
    ''' [c], [r] and [hN] tags in the text too, which the saved markup keeps.
    ''' </summary>
    Private Function AlignAndHighlightAsTags() As Boolean
        Return cProject.PlainTextMode OrElse LibLorbetoWin.App.App.IsMono()
    End Function

    ''' <summary>
    ''' Under Mono alignment and highlights live as tags in the text: each [c], [r] and [hN] tag goes
    ''' into the text as it is, as a raw RTF block, so saving keeps it.
    ''' </summary>
    Private Function MarkupToEditorRTF(Markup As String) As String
        ' The pattern matches opening and closing c, r and h tags, with or without digits after
        ' the h, in any case; $0 is the whole match. For example, [h3] becomes <rtf>[h3]/rtf>, and
        ' [/C] becomes <rtf>[/C]/rtf>.
        If AlignAndHighlightAsTags() Then Markup = System.Text.RegularExpressions.Regex.Replace(Markup, "\[/?(c|r|h\d*)\]", "<rtf>$0/rtf>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Return cRTF.MarkupToRTF(Markup, DefaultEditorFont, False)
    End Function

    ''' <summary>
    ''' In tag mode, left alignment is represented by no tag at all. Existing alignment tags are
    ''' stripped from the selection and none are added.
    ''' </summary>
    Private Sub tsbLeftAlign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbLeftAlign.Click
        Try
            txtMain.SelectionAlignment = HorizontalAlignment.Left
            If AlignAndHighlightAsTags() Then
                Dim theText As String = txtMain.SelectedText
                theText = StripMarkupAlignment(cRTF, theText)
                txtMain.SelectedText = theText
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tsbAlignRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAlignRight.Click
        Try
            txtMain.SelectionAlignment = HorizontalAlignment.Right
            ' Where alignment lives in the text as tags, it is [r]...[/r]. Old alignment tags are
            ' stripped first so tags never nest.
            If AlignAndHighlightAsTags() Then
                Dim theText As String = txtMain.SelectedText
                theText = StripMarkupAlignment(cRTF, theText)
                theText = "[r]" & theText & "[/r]"
                theText = TidyMarkupTagFormatting(cRTF, theText, "[/r]")
                txtMain.SelectedText = theText
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Centre alignment follows the same steps as right alignment. A selected "Hello" becomes
    ''' "[c]Hello[/c]" before tidying, and a selection already wrapped in [r]...[/r] loses those
    ''' tags first.
    ''' </summary>
    Private Sub tsbAlignCentre_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAlignCentre.Click
        Try
            txtMain.SelectionAlignment = HorizontalAlignment.Center
            If AlignAndHighlightAsTags() Then
                Dim theText As String = txtMain.SelectedText
                theText = StripMarkupAlignment(cRTF, theText)
                theText = "[c]" & theText & "[/c]"
                theText = TidyMarkupTagFormatting(cRTF, theText, "[/c]")
                txtMain.SelectedText = theText
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works out which side list owns the clicked menu. The All and Used lists of the same kind
    ''' both add that kind; any other list, or none, does nothing.
    ''' </summary>
    Private Sub tsmAddListItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmAddListItem.Click
        Dim theList = yWriter7.YWSubs.modSubs.WhichSJListClicked(sender)
        If theList IsNot Nothing Then
            If theList.Equals(ListCharAll) Or theList.Equals(ListCharUsed) Then
                modEditChar.AddNewChar(cProject)
                Exit Sub
            End If
            If theList.Equals(ListLocAll) Or theList.Equals(ListLocUsed) Then
                AddNewLocation(cProject, False)
                Exit Sub
            End If
            If theList.Equals(ListItemsAll) Or theList.Equals(ListItemsUsed) Then
                AddNewItem(cProject, False)
                Exit Sub
            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes the scene image: both the stored path text and the preview are cleared.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClear.Click
        txtImageFile.Text = ""
        Image2.Image = Nothing
    End Sub

#Region "WPM"
    ''' <summary>
    ''' Each tick adds one to WPSSeconds, so the seconds figure counts ticks since the last reset.
    ''' Once more than five seconds pass since the last key press, the counters are zeroed, and
    ''' ShowSpeed then shows "--".
    ''' </summary>
    Private Sub TimerSpeed_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerSpeed.Tick
        If Compat.CompatStd.Now.Subtract(LastKeypress).TotalSeconds > 5 Then
            ResetSpeed()
        Else
            WPSSeconds += 1
        End If
        ShowSpeed()
    End Sub
    Private Sub ResetSpeed()
        Try
            tssSpeed.Text = "--"
            WPSWordsTyped = 0
            WPSSeconds = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows a speed only after more than 5 seconds and more than 4 words; otherwise it shows "--".
    ''' WPSPeak is never cleared by ResetSpeed, so the peak survives across typing bursts.
    ''' </summary>
    Private Sub ShowSpeed()
        Const CalcNullText = "--"
        Dim CalcText As String = CalcNullText
        If WPSSeconds > 5 Then
            If WPSWordsTyped > 4 Then
                Dim WPMThisTime As Integer
                ' Words divided by minutes. For example, 30 words in 20 seconds gives 30 / (20/60)
                ' = 90 wpm; CInt rounds any fraction to the nearest whole number.
                WPMThisTime = CInt(WPSWordsTyped / (WPSSeconds / 60))
                If WPMThisTime > WPSPeak Then WPSPeak = WPMThisTime
                CalcText = CStr(WPMThisTime) & " wpm (" & CStr(WPSWordsTyped) & " words in " & CStr(WPSSeconds) & " sec)"
                CalcText = CalcText & " [" & CStr(WPSPeak) & " peak]"
            End If
        End If
        tssSpeed.Text = CalcText
    End Sub
#End Region

#Region "Saving"
    ''' <summary>
    ''' The specific export options panel is visible exactly while this option is checked.
    ''' </summary>
    Private Sub optConditions_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optConditions.CheckedChanged
        If optConditions.Checked Then
            PanelSpecificExportOpts.Visible = True
        Else
            PanelSpecificExportOpts.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The always-export panel follows this option's checked state in the same way.
    ''' </summary>
    Private Sub optAlways_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optAlways.CheckedChanged
        If optAlways.Checked Then
            PanelExportCondAll.Visible = True
        Else
            PanelExportCondAll.Visible = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Shows the export escape codes as help text only; nothing in the scene is changed.
    ''' </summary>
    Private Sub SpecialCodesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SpecialCodesToolStripMenuItem.Click
        MsgBox("Use '<HTM ' and ' /HTM>' in your scenes to enclose raw html code." & vbCrLf & _
               "Use '<TEX ' and ' /TEX>' to enclose raw LaTeX code." & vbCrLf & _
               "Use '<RTF ' and ' /RTF>' to enclose RTF-only text." & vbCrLf & _
               "Use '<epub ' and ' /epub>' to enclose epub-only text." & vbCrLf & _
               "Use '<mobi ' and ' /mobi>' to enclose mobi-only text." & vbCrLf & _
               "Use '<rtfimg filename.png /rtfimg>' to include an image in RTF exports." & vbCrLf & _
               "Use '<RTFBRK>' to enforce a new page in RTF." & vbCrLf & _
               "Use <HTML> or <TEX> at the beginning of a scene to export the entire scene as raw code." & vbCrLf & _
               "Use -- (two minus symbols) to represent an m-dash. This will avoid a bug in the Microsoft Rich Text control.",
               MsgBoxStyle.ApplicationModal)
    End Sub

    Private Sub TabCharacters_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabCharacters.Click
    End Sub

    ''' <summary>
    ''' Pushing True keeps the formatting change from being recorded as an undo snapshot. Pop
    ''' removes only this entry, so a suppression already on the stack stays in force.
    ''' </summary>
    Private Sub tssClearSelectedFormatting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tssClearSelectedFormatting.Click
        SuppressSnapshot.Push(True)
        ClearSelectionFormatting()
        SuppressSnapshot.Pop()
    End Sub

    ''' <summary>
    ''' Reverses word order within each line and writes every line into one space-separated run, so
    ''' line breaks are dropped. For example, "the cat sat" becomes "sat cat the ". The result goes
    ''' into a temporary .txt file, which is opened with the system's default program.
    ''' </summary>
    Private Sub ViewInReverseOrderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewInReverseOrderToolStripMenuItem.Click
        Dim L As New System.Text.StringBuilder
        For Each sourceLine In Compat.CompatStd.Split(txtMain.Text, vbLf)
            Dim arrline() As String = Compat.CompatStd.Split(sourceLine, " ")
            For cntr As Integer = arrline.Length - 1 To 0 Step -1
                L.Append(arrline(cntr) & " ")
            Next
        Next
        Dim tempTextPath As String = MyComputer.FileSystem.GetTempFileName
        tempTextPath = cFile.FileWithoutExt(tempTextPath) & ".txt"
        cFile.WriteUnicodeForced(tempTextPath, L.ToString)
        cFile.RunFile(tempTextPath)
    End Sub

    Private Sub chkWhenRTF_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkWhenRTF.CheckedChanged
    End Sub

    Private Sub TabDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabDetails.Click
    End Sub

    Private Sub TableLayoutMainDetails_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Comment marking runs with snapshots suppressed, using the same push and pop pairing as
    ''' clearing formatting.
    ''' </summary>
    Private Sub cmdComment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdComment.Click
        SuppressSnapshot.Push(True)
        MarkSelectionComment()
        SuppressSnapshot.Pop()
    End Sub

    ''' <summary>
    ''' Shows the hint only when no spelling dictionary is available; otherwise it does nothing.
    ''' </summary>
    Public Sub ShowInstructions()
        If Not cSpell.DictAvailable Then
            MsgBox("To enable spell checking, click Install Dictionary under the spelling menu.", MsgBoxStyle.ApplicationModal)
        End If
    End Sub


    Private Sub ChangeThirdToFirstToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChangeThirdToFirstToolStripMenuItem.Click
        If MsgBox("This will attempt to change a third-person scene (all, or a selected portion) into first person. You will need to edit it afterwards! Are you sure?", _
                  MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Try
                Dim theRtf As String
                ' With no selection, everything is selected first, so assigning SelectedRtf below
                ' replaces the whole scene rather than inserting at the caret.
                If txtMain.SelectionLength > 0 Then
                    theRtf = txtMain.SelectedRtf
                Else
                    txtMain.SelectAll()
                    theRtf = txtMain.Rtf
                End If
                ' The conversion works on markup, not RTF: the text goes from RTF to markup, is
                ' transformed, and comes back to RTF in the editor font.
                Dim MU As String = cRTF.RTFToMarkup(theRtf)

                Dim Transformer As New clsThirdToFirst
                MU = Transformer.ThirdToFirst(MU)
                txtMain.SelectedRtf = cRTF.MarkupToRTF(MU, DefaultEditorFont, True)
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
#End Region


#Region "MarkupTabs"
    ''' <summary>
    ''' The debug views are rebuilt only when the markup tab is selected, not on every edit.
    ''' </summary>
    Private Sub TabControlMain_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs) Handles TabControlMain.Selected
        If e.TabPage.Equals(tabMarkup) Then UpdateMarkupTabs()
    End Sub

    ''' <summary>
    ''' Chooses a view by comparing the selected debug subtab's Tag string with each page's Tag, so
    ''' pages must keep distinct tags. Me.Update repaints the form before the conversion work
    ''' starts.
    ''' </summary>
    Private Sub UpdateMarkupTabs()
        Try
            Me.Update()
            Select Case TabControlDebug.SelectedTab.Tag.ToString
                Case TabPageDebugMarkup.Tag.ToString
                    ' In plain text mode, txtMain already holds markup as text, so it is rendered
                    ' through MarkupToRTF rather than converted from RTF.
                    If cProject.PlainTextMode Then
                        rtbMarkup.Rtf = cRTF.MarkupToRTF(txtMain.Text, DefaultEditorFont, False)
                    Else
                        Dim MU As String = txtMain.Rtf
                        MU = cRTF.RTFToMarkup(MU)
                        rtbMarkup.Font = CurrentEditorWindowsFont()
                        rtbMarkup.Text = MU
                        ' The caret is copied by character offset from the editor. Markup adds tag
                        ' characters, so the same offset can land earlier in the markup than in
                        ' the editor.
                        rtbMarkup.Select(txtMain.SelectionStart, 0)
                    End If

                Case TabPageDebugGeneratedRTF.Tag.ToString
                    rtbGenRTF.Font = CurrentEditorWindowsFont()
                    ' Shows the RTF produced by a full round trip, RTF to markup and back, as raw
                    ' text, so it can be compared with the Raw RTF tab.
                    rtbGenRTF.Text = cRTF.MarkupToRTF(cRTF.RTFToMarkup(txtMain.Rtf), DefaultEditorFont, False) 'This might be marked up text, treat as regular text.  Requires an explicit font!

                Case TabPageDebugPlainText.Tag.ToString
                    rtbPlainText.Font = CurrentEditorWindowsFont()
                    ' This tab reads the stored scene looked up by LocalScID, not the contents of
                    ' the editor box.
                    rtbPlainText.Text = cProject.SceneByID(LocalScID).PlainText()

                Case TabPageDebugRawRTF.Tag.ToString
                    rtbRawRTF.Font = CurrentEditorWindowsFont()
                    rtbRawRTF.Text = txtMain.Rtf
            End Select
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Builds the window caption from the scene title, its ID and the project name. For example,
    ''' scene "Opening" with ID 12 in project "Novel" gives "Opening [SCID: 12, Novel]". An empty
    ''' project title shows "Unnamed project", and any error leaves the old caption in place.
    ''' </summary>
    Private Sub UpdateTitle()
        Try
            If cProject.Title.Length > 0 Then
                Text = cProject.SceneByID(LocalScID).Title & " [SCID: " & LocalScID & ", " & cProject.Title & "]"
            Else
                Text = cProject.SceneByID(LocalScID).Title & " [SCID: " & LocalScID & ", Unnamed project]"
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Colours each [include=...] span, wrapped in BeforeChanges and AfterChanges. Errors here are
    ''' ignored silently.
    ''' </summary>
    Public Sub MarkIncludes(ByVal TB As RichTextBox)
        Try
            BeforeChanges()
            MarkFormatting(TB, "[include=", "]", IncludeColour)
            AfterChanges(False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Colours every span from StartTag to the next EndTag. Instr is 1-based and case-insensitive
    ''' here, and a start tag with no end tag after it is left uncoloured.
    ''' </summary>
    Public Sub MarkFormatting(ByVal TB As RichTextBox, ByVal StartTag As String, ByVal EndTag As String, ByVal Colour As Color)
        Try
            If Compat.CompatStd.Instr(TB.Text, StartTag, Compat.CompatStd.CompareMethod.Text) = 0 Then Exit Sub
            Dim StartPos As Integer = 0
            Do
                ' Each search starts one character after the previous match, so the loop moves
                ' forward through the text and stops when Instr returns 0.
                StartPos = Compat.CompatStd.Instr(StartPos + 1, TB.Text, StartTag, Compat.CompatStd.CompareMethod.Text)
                If StartPos > 0 Then
                    Dim SelStart As Integer
                    Dim EndPos As Integer = Compat.CompatStd.Instr(StartPos + 1, TB.Text, EndTag, Compat.CompatStd.CompareMethod.Text)
                    If EndPos > 0 Then
                        SelStart = StartPos - 1
                        ' Converts to the 0-based selection. For example, in "ab[include=x]cd" the
                        ' start is at 3 and the end "]" at 13, so SelStart is 2 and the length is
                        ' 13 - 2 - 1 + 1 = 11, exactly "[include=x]".
                        TB.Select(SelStart, EndPos - SelStart - 1 + Compat.CompatStd.Len(EndTag))
                        TB.SelectionColor = Colour
                    End If
                End If
            Loop While StartPos <> 0
            ' Clears the selection, which moves the caret to the start of the text.
            TB.Select(0, 0)
            cDelay.RegularDoEvents()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


    ''' <summary>
    ''' All four line spacing handlers follow the same steps, differing only in the LineSpacing
    ''' value: store the setting, refresh the menu ticks, then apply the spacing to the text. Errors
    ''' are logged.
    ''' </summary>
    Private Sub SingleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SingleToolStripMenuItem.Click
        Try
            cSettings.sSet("EditorLineSpacing", LineSpacing.Single)
            UpdateLineSpacingMenu()
            SetLineSpacingInRTF()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub tsbOnePointFiveSpacing_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbOnePointFiveSpacing.Click
        Try
            cSettings.sSet("EditorLineSpacing", LineSpacing.OneAndAHalf)
            UpdateLineSpacingMenu()
            SetLineSpacingInRTF()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub tsbOnePointTwoSpacing_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbOnePointTwoSpacing.Click
        Try
            cSettings.sSet("EditorLineSpacing", LineSpacing.OnePointTwoPointFive)
            UpdateLineSpacingMenu()
            SetLineSpacingInRTF()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub DoubleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DoubleToolStripMenuItem.Click
        Try
            cSettings.sSet("EditorLineSpacing", LineSpacing.Double)
            UpdateLineSpacingMenu()
            SetLineSpacingInRTF()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


End Class
