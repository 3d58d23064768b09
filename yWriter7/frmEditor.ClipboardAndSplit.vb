' Handles the scene editor's menu commands, keyboard shortcuts, clipboard transfer, find, scene
' splitting and the save and load cycle. Most commands go through SaveChanges, which writes the
' form back into the scene held by cProject and restarts the backup and word-count timers.
' EditScene loads a scene ID into LocalScID and starts those timers. Creating or switching scenes
' is raised through EditorDidSomething rather than done here, except in DoSplit, which adds scenes
' to the project directly. EditorDone and SceneDirty are state shared by these methods to guard
' saves and timers.
Imports System.ComponentModel
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports LibYW7.EditorBackups
Imports LibYW7.modWordcount
Imports yWriter7.YWSubs

Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves without a spell check first. The event carries the current chapter, -1 as the second
    ''' argument and the current scene ID as the third, the reverse of mnuInsertScene_Click, so the
    ''' two commands reach the handler with distinct argument patterns.
    ''' </summary>
    Public Sub mnuNewScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNewScene.Click
        Try
            SaveChanges(False)
            Dim CurrentChapterID As Integer = CInt(DirectCast(cmbChapter.SelectedItem, clsComboItem).ID)
            RaiseEvent EditorDidSomething(New modEditorSubs.EditorCreateSceneEvent(CurrentChapterID, -1, LocalScID))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Works like mnuNewScene_Click, except the current scene ID is the second argument and -1 the
    ''' third.
    ''' </summary>
    Public Sub mnuInsertScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuInsertScene.Click
        SaveChanges(False)
        Try
            Dim CurrentChapterID As Integer = CInt(DirectCast(cmbChapter.SelectedItem, clsComboItem).ID)
            RaiseEvent EditorDidSomething(New modEditorSubs.EditorCreateSceneEvent(CurrentChapterID, LocalScID, -1))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub mnuEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEdit.Click
    End Sub

    Private Sub frmEditor_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try

            ' F11 toggles full screen by clicking the menu item, so the item's checked state and
            ' its handler stay in one place.
            If eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
                eventArgs.SuppressKeyPress = True
                FullScreenEditorToolStripMenu.PerformClick()
            End If

            ' Escape returns to a normal window, and suppresses the key, only when one of the
            ' three enlarged styles is checked.
            If eventArgs.KeyCode = Keys.Escape Then
                ' Go back to windowed mode

                If FullScreenEditorToolStripMenu.Checked Then
                    eventArgs.SuppressKeyPress = True
                    NormalEditorWindow()
                ElseIf (FullScreenEditorWithMarginsToolStripMenuItem.Checked) Then
                    eventArgs.SuppressKeyPress = True
                    NormalEditorWindow()
                ElseIf (TiledEditorWindowsToolStripMenuItem.Checked) Then
                    eventArgs.SuppressKeyPress = True
                    NormalEditorWindow()
                End If

                ' The checkmarks are cleared on every Escape, whether or not a window style was
                ' active.
                ResetFullScreenCheckmarks(eWindowStyle.None)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Only closes started by the user are handled here. The close is cancelled, and ExitForm takes
    ''' over after the save prompt and the settings save. Closes for any other reason pass through
    ''' untouched.
    ''' </summary>
    Private Sub frmEditor_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            eventArgs.Cancel = True
            AskIfSave()
            SaveFormSettings()
            ExitForm()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same sequence as a user close of the window, so the save prompt runs before
    ''' settings are stored.
    ''' </summary>
    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        'Exit Editor
        AskIfSave()
        SaveFormSettings()
        ExitForm()
    End Sub

    Public Sub mnuFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFind.Click
        Try
            ShowFind()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Find_DoFind(FindOptions As SJFind.FindOptions) Handles Find.FindEvent
        Try
            ' A change to the search text, case sensitivity or regex flag moves the caret to
            ' position 0 and resets the dialog controls, so the new search starts from the top.
            ' Changes to other options keep the current position.
            If (Not FindOptions.EnteredSearchString = CurrentFind.EnteredSearchString) Or (Not FindOptions.Sensitive = CurrentFind.Sensitive) Or (Not FindOptions.UseRegex = CurrentFind.UseRegex) Then
                txtMain.Select(0, 0)
                ResetFind()
            End If
            ' The options are copied into CurrentFind before the searcher is set up, so cFind
            ' works from that stored copy.
            CurrentFind.CopyFrom(FindOptions)
            cFind.SetupSearch(CurrentFind)
            FindClicked()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ResetFind()

        Try
            ' Replace searches pass True to both arguments, and all other find types pass False.
            If CurrentFind.FindType = SJFind.FindType.Replace Then
                Find.ResetControls(True, True)
            Else
                Find.ResetControls(False, False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub FindClicked()

        Try
            ' An empty search string reopens the find dialog instead of searching.
            If CurrentFind.EnteredSearchString = "" Then
                ShowFind()
            Else
                DoFind()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CopySelectedToClipboard()
        'Nudge this into a clipboard object
        If txtMain.SelectedText = "" Then Exit Sub

        ' An empty selection returns before this line, so in that case the clipboard keeps its
        ' previous content.
        MyComputer.Clipboard.Clear()
        ' The same selection is stored three ways: as plain text, as RTF, and as an HTML document
        ' built from the selected RTF. A pasting program can then take the richest format it
        ' reads.
        Dim d As New DataObject
        d.SetText(txtMain.SelectedText)
        d.SetData("Rich Text Format", txtMain.SelectedRtf)
        d.SetData("HTML Format", "<html><body>" & cRTF.RtfToHTMLExport(txtMain.SelectedRtf, False) & "</body></html>")

        MyComputer.Clipboard.SetDataObject(d)

    End Sub

    ''' <summary>
    ''' Formats are tried in order: RTF, then HTML, then plain text, and the first one present wins.
    ''' Any exception along the way falls back to inserting the clipboard's plain text over the
    ''' selection.
    ''' </summary>
    Private Sub PasteClipboardToWindow()
        Dim NewSelection As Object
        Dim strCBContent As String
        Dim strMarkup As String
        Dim strRTF As String
        Dim blnEmojiInHTML As Boolean

        Try
            'Check for RTF in the clipboard first
            If MyComputer.Clipboard.ContainsData("Rich Text Format") Then
                NewSelection = MyComputer.Clipboard.GetData("Rich Text Format")
                txtMain.SelectedRtf = NewSelection.ToString
                Exit Sub
            End If

            If MyComputer.Clipboard.ContainsData("HTML Format") Then
                strCBContent = MyComputer.Clipboard.GetData("HTML Format").ToString

                ' The emoji check runs on the full clipboard HTML, before it is cut down to the
                ' body below.
                If strCBContent.Contains("<img data-emoji") Then blnEmojiInHTML = True

                strCBContent = cXML.ExtractBetweenTags(strCBContent, "<body>", "</body>")


                ' When the fragment has spans, it is split at each closing span tag, so
                ' ExtractFromHTML can wrap every piece in its own style markup. The piece holding
                ' the EndFragment comment is dropped, and the rest are joined with no separator.
                If strCBContent.Contains("<span") = True Then
                    Dim strArray(0) As String
                    cXML.ExtractXMLArray(strCBContent, "</span>", strArray)
                    For ctr As Integer = 0 To strArray.Length - 1
                        Dim strLine As String = strArray(ctr)
                        If strLine.Contains("!--EndFragment-->") Then
                            strLine = ""
                        Else
                            strLine = ExtractFromHTML(strLine)
                        End If
                        strArray(ctr) = strLine
                    Next
                    strCBContent = Join(strArray, "")
                Else
                    ' Without spans, the whole body is converted as one piece, so styling is read
                    ' once for all of it.
                    strCBContent = ExtractFromHTML(strCBContent)
                End If

                ' The text goes from HTML to internal markup to RTF, then replaces the current
                ' selection.
                strMarkup = cRTF.HTMLToMarkupNew(strCBContent)
                strRTF = cRTF.MarkupToRTF(strMarkup)
                txtMain.SelectedRtf = strRTF

                If blnEmojiInHTML Then
                    MsgBox("Your text contained Emoji, which are not supported in yWriter. These have been removed.")
                End If
                Exit Sub

            End If

            txtMain.SelectedText = MyComputer.Clipboard.GetText
        Catch ex As Exception
            txtMain.SelectedText = MyComputer.Clipboard.GetText
        End Try
        SceneDirty.Push(True)

    End Sub

    ''' <summary>
    ''' Turns one HTML piece into editor markup. It reads bold, italic and underline from inline
    ''' style text, turns known tags into markup, strips the remaining HTML and wraps the result for
    ''' each style found. On an exception it logs the error and returns the piece in whatever state
    ''' it had reached.
    ''' </summary>
    Private Function ExtractFromHTML(strLine As String) As String

        Dim blnBold As Boolean = False
        Dim blnItalic As Boolean = False
        Dim blnUnderline As Boolean = False

        Try
            ' Styles are detected on the raw piece, because stripping later removes the style
            ' attributes that carry them. Only these exact spellings are recognised, with no space
            ' after the colon.
            If strLine.Contains("font-weight:700") = True Or strLine.Contains("font-weight:strong") = True Or strLine.Contains("font:bold") = True Then
                blnBold = True
            End If

            If strLine.Contains("text-decoration:underline") Then
                blnUnderline = True
            End If

            If strLine.Contains("font-style:italic") Then
                blnItalic = True
            End If

            ' When the first '>' comes before the first '<', the piece starts inside a tag, and a
            ' '<' is prepended so stripping removes that tag whole. For example, "i>Hi</i>" has
            ' '<' at 5 and '>' at 2, so it becomes "<i>Hi</i>". Instr returns 0 when the character
            ' is missing, so a piece with '<' but no '>' also gets the prefix, and one with '>'
            ' but no '<' does not.
            If Compat.Instr(strLine, "<") > Compat.Instr(strLine, ">") Then strLine = "<" & strLine

            'Convert <br /> to line breaks
            strLine = Compat.Replace(strLine, "<br />", vbNewLine)

            'Remove <emoji>
            If strLine.Contains("<img data-emoji=") Then
                Dim strArray As New clsCollection(Of String)
                cXML.ExtractAllBetween(strLine, "<img data-emoji=", ">", strArray)
                If strArray.Count > 0 Then
                    For Each i As String In strArray
                        Dim altText As String = cXML.ExtractBetweenTags(i, "alt=""", """")
                        ' Each captured attribute text is rebuilt into its full image tag, and the
                        ' first occurrence of that tag is removed using a case-exact match.
                        strLine = Compat.Replace(strLine, "<img data-emoji=" & i & ">", "", 1, 1, CompatStd.CompareMethod.Binary)
                    Next
                End If
            End If

            ' Known tags become markup first, so the stripping that follows removes only the
            ' leftover HTML.
            strLine = cRTF.ConvertKnownHTMLTagsToMarkup(strLine)
            strLine = cHtml.StripHTMLF(strLine)

            ' The wrappers nest with bold innermost and italic outermost, so bold italic "Hi"
            ' becomes "<i><b>Hi</b></i>".
            If blnBold = True Then
                strLine = "<b>" & strLine & "</b>"
            End If

            If blnUnderline = True Then
                strLine = "<u>" & strLine & "</u>"
            End If

            If blnItalic = True Then
                strLine = "<i>" & strLine & "</i>"
            End If

            Return strLine

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return strLine
        End Try

    End Function

    Public Sub mnuPrintScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintScene.Click
        Try
            Dim SceneID As Integer

            SceneID = LocalScID
            ' The text-only choice is asked before the ID check, and printing happens only for a
            ' positive scene ID.
            Dim PickOpts As New clsPickOpts() With {.SceneTextOnly = AskIfSceneTextOnly()}

            If SceneID > 0 Then
                cPC.PrintScene(PickOpts, SceneID)
            End If

        Catch ex As Exception
            modShowError.LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub mnuReplace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReplace.Click
        Try
            ShowFind()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click
        'Saves the scene
        SaveChanges(True)
    End Sub

    Public Sub mnuSaveAndExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAndExit.Click
        ' Saves without a spell check, then stores settings and leaves the editor.
        SaveChanges(False)
        SaveFormSettings()
        ExitForm()
    End Sub

    Public Sub mnuSelectFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSelectFont.Click
        'Select font and size
        PickFont.ChangeVariableName("EditorFontName", "EditorFontSize")
        If PickFont.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            UpdateFont()
            RaiseEvent EditorDidSomething(New modEditorSubs.EditorChangedSettingsEvent(LocalScID))
        End If
    End Sub

    Public Sub mnuCheckNow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCheckNow.Click
        ' Forces a spell check, then reapplies the highlighting done by HighlightCharLocItems.
        SpellCheck(True)
        HighlightCharLocItems()
    End Sub

    Public Sub mnuSpellingOn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSpellingOn.Click
        ' When the menu is checked on entry, the flag is cleared and the spelling colour is
        ' removed from the whole RTF inside a BeforeChanges/AfterChanges pair. Otherwise the flag
        ' is set and the text is checked at once. Either way the state is stored under "AutoSpell"
        ' and the menus are refreshed.
        If mnuSpellingOn.Checked = True Then
            CheckSpellOnSave = False
            BeforeChanges()

            txtMain.Rtf = ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Spelling))
            AfterChanges(True)

        Else
            CheckSpellOnSave = True
            SpellCheck(True)
        End If

        cSettings.sSet("AutoSpell", CheckSpellOnSave)
        UpdateCheckedMenus()

        RaiseEvent EditorDidSomething(New modEditorSubs.EditorChangedSettingsEvent(LocalScID))
    End Sub

    Public Sub mnuSplitScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSplitScene0.Click,
    mnuSplitScene1.Click, mnuSplitScene2.Click
        Try
            ' The three fixed split commands share this handler and take their marker from the
            ' clicked item's Tag.
            Dim mnuThis As System.Windows.Forms.ToolStripMenuItem = DirectCast(eventSender, System.Windows.Forms.ToolStripMenuItem)
            Dim strMarker As String = mnuThis.Tag.ToString

            DoSplit(strMarker)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Public Sub mnuSplitSceneCustom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSplitSceneCustom.Click
        Dim strMarker As String = InputBox("Enter the characters you want to split this scene on (e.g. '%-%')", "Custom scene splitting")
        ' An empty answer, as returned when the box is cancelled, stops the split.
        If strMarker = "" Then Exit Sub

        DoSplit(strMarker)

    End Sub

    ''' <summary>
    ''' Splits the current scene at every occurrence of SplitMarker. The first piece stays in this
    ''' scene, and each later piece becomes a new scene placed right after it in the same chapter.
    ''' The split runs on internal markup, so the marker must appear there exactly as typed.
    ''' </summary>
    Private Sub DoSplit(ByVal SplitMarker As String)

        Try

            ' The marker's presence is checked on the plain text, and the user must confirm before
            ' anything changes.
            If Instr(txtMain.Text, SplitMarker) = 0 Then
                cLang.TransMsgBox("I can't see any @1@ separators in the text. Split cancelled.", , , {SplitMarker})
                Return
            End If

            If cLang.TransMsgBox("Are you sure you want to split this scene on '@1@' markers?", MsgBoxStyle.YesNo, , {SplitMarker}) <> MsgBoxResult.Yes Then Return

            ' Saves first so that the markup split below includes all edits.
            SaveChanges(True)
            SceneDirty.Push(True)

            Dim CurrentChapID As Integer = cProject.ChapterThatOwns(LocalScID).ID
            ' Combo indexes start at 0, so adding 1 gives this scene's position counted from 1,
            ' matching the SceneIDByIndex(1) numbering.
            Dim CurrentSceneIndex As Integer = cmbScene.SelectedIndex + 1

            Dim TextBefore As String = cRTF.RTFToMarkup(txtMain.Rtf)
            ' The marker itself is dropped, so "A%-%B%-%C" split on "%-%" gives A, B and C.
            Dim strArray() As String = Compat.Split(TextBefore, SplitMarker)

            If strArray.Length > 0 Then
                cLog.Add("Truncating the selected scene, removing everything after the first marker.")
                ' The current scene keeps only the text before the first marker.
                txtMain.Rtf = MarkupToEditorRTF(strArray(0))

                Dim NewScene As clsScene
                ' Pieces are added from last to first at the same position, and each insertion
                ' pushes the earlier ones down. With A, B and C, C is inserted first and B then
                ' lands before it, so the chapter reads A, B, C.
                For i = strArray.Length - 1 To 1 Step -1
                    ' Each piece is rendered to RTF in the default editor font and read back, so
                    ' its markup takes the same form the editor produces.
                    Dim strRTF As String = cRTF.MarkupToRTF(strArray(i), DefaultEditorFont, False)
                    Dim strMarkup As String = cRTF.RTFToMarkup(strRTF)

                    NewScene = New clsScene With {
                        .Markup = strMarkup,
                        .Title = "Scene ID " & LocalScID & " Split: " & i.ToString,
                        .DescText = ""
                        }

                    NewScene.Goal = ""
                    NewScene.Conflict = ""
                    NewScene.Outcome = ""

                    ' If the source scene has viewpoint ID 0, the split scenes get viewpoint 1;
                    ' otherwise they inherit its viewpoint.
                    If cProject.SceneByID(LocalScID).ViewPointID = 0 Then
                        NewScene.SetViewpointByID(1)
                    Else
                        NewScene.SetViewpointByID(cProject.SceneByID(LocalScID).ViewPointID)
                    End If
                    ' The word count is forced so the log line below reports the new text.
                    NewScene.ForceWordcount()

                    cLog.Add("Adding split scene " & i & " with " & NewScene.Wordcount & " words.")

                    ' If adding a scene fails, the editor gets the full pre-split markup back and
                    ' the loop stops.
                    If cProject.AddSceneToProjectAndChapter(NewScene, CurrentChapID, CurrentSceneIndex + 1) = False Then
                        'fail
                        cLog.AddAction("Scene split - error adding scene to the chapter")
                        MsgBox("Error adding new scene to the chapter. I will halt the split and put all the content back into the first scene.")
                        txtMain.Rtf = MarkupToEditorRTF(TextBefore)
                        Exit For
                    End If

                Next
                ' Refreshes the shortened scene's word count, refills the combos to show the new
                ' scenes, and quick-saves the project.
                cProject.SceneByID(LocalScID).ForceWordcount()
                FillAllCombos(cProject.SceneByID(LocalScID), True)
                cProject.QuickSave()
                txtMain.Select(0, 0)
                Exit Sub
            End If

            cLog.AddAction("Cancelling split - no separator detected even though we checked for it first")

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub mnuTop20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTop20.Click
        Try
            ' The busy cursor covers only the counting and is restored before the modal word-count
            ' dialog opens.
            LibLorbetoWin.cSubs.BusyMouse()
            Dim WordsArray As New clsCollection(Of HashRec)
            BreakAndHash(WordsArray, txtMain.Text)
            Dim wcFrm As New frmWordCount

            wcFrm.FillForm(WordsArray, True)
            LibLorbetoWin.cSubs.NormalMouse()
            wcFrm.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TimerWC_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerWC.Tick
        'Update any word counts
        If EditorDone Then Exit Sub
        ' The timer is stopped during the work and restarted afterwards only if the editor is
        ' still open.
        StopWCTimer()

        ' The scene count refreshes only after 1.2 s without a keypress, and the project log only
        ' after a full minute. If the last key was 5 s ago, the scene count updates but the log
        ' does not.
        If Now.Subtract(LastKeypress).TotalMilliseconds >= 1200 Then
            If Now.Subtract(LastKeypress).TotalMilliseconds >= 60000 Then
                cProject.UpdateWCLog()
            End If
            ShowSceneWordCount()
        End If

        If Not EditorDone Then StartWCTimer()
    End Sub

    Private Sub txtCharDesc_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCharDesc.DoubleClick
        ' The selected character's ID is read from a label, and 0 or less means no character is
        ' selected. The display is refreshed only when EditChar returns True.
        Dim CharID As Integer = CInt(Me.lblSelectedCharID.Text)
        If CharID <= 0 Then Exit Sub

        If Not modEditChar.EditChar(cProject, CharID, 1) Then Exit Sub
        DisplayCharacter(CharID)
    End Sub

    Private Sub txtCharNotes_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCharNotes.DoubleClick

        ' Same as txtCharDesc_DoubleClick, but passes 2 to EditChar instead of 1.
        Dim CharID As Integer = CInt(Me.lblSelectedCharID.Text)
        If CharID <= 0 Then Exit Sub

        If Not modEditChar.EditChar(cProject, CharID, 2) Then Exit Sub
        DisplayCharacter(CharID)
    End Sub

    Private Sub txtConflict_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtConflict.KeyDown
        ' Any key marks the scene dirty, including keys that only move the caret.
        SceneDirty.Push(True)
    End Sub

    Private Sub txtGoal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtGoal.KeyDown
        SceneDirty.Push(True)
    End Sub
    ''' <summary>
    ''' Both timers are stopped first so neither fires mid-save. The form is written into the scene
    ''' from cProject, then spell checking, highlights and word counts are refreshed and Saved is
    ''' set. When EditorDone is set, the method stops before CriticalSave, rScene.Save and the timer
    ''' restart, so the timers stay stopped.
    ''' </summary>
    Private Sub SaveChanges(SpellCheckAfterIfOn As Boolean)
        Try
            StopBackupTimer()
            StopWCTimer()

            SceneDirty.Clear()
            'it's autosaved, so we don't need to ask anymore

            Dim rScene As clsScene = cProject.SceneByID(LocalScID)

            EditorLeft = MyBase.Left
            EditorTop = MyBase.Top

            If txtMain.Text.Trim <> "" Then AutoBackup(False) 'We don't want to back up empty scenes
            FormToData(rScene)
            UpdateTitle()

            If SpellCheckAfterIfOn Then SpellCheck(False)

            HighlightCharLocItems()
            cProject.UpdateWCLog()
            ShowSceneWordCount()
            Saved = True

            ' Cleared again after the refresh steps so the scene ends this method clean.
            SceneDirty.Clear()

            If EditorDone Then
                Exit Sub
            End If

            cProject.CriticalSave()
            rScene.Save()
            StartBackupTimer()
            StartWCTimer()
            MyBase.BringToFront()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Loads scene ScID into the editor from scratch. Flags are reset and timers stopped before
    ''' LocalScID is set, then settings, font and combos are prepared and the scene's data shown.
    ''' Errors from DataToForm go back to the caller, while title and status errors are only logged
    ''' or ignored.
    ''' </summary>
    Public Sub EditScene(ByVal ScID As Integer)
        EditorDone = False
        Saved = False
        StopBackupTimer()
        StopWCTimer()
        LocalScID = ScID
        SetupDescSizeAndTabHeaders()
        RefreshSettings()
        UpdateFont()
        FillCombos()

        Try
            UpdateTitle()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            tssStatus.Text = "Last Autosave: None"
        Catch ex As Exception
        End Try

        Try
            DataToForm(LocalScID, True)
        Catch ex As Exception
            Throw ex
        End Try

        txtMain.Select(0, 0)
        SpellCheck(False)
        StartWCTimer()
        ResetBackupTimer(cProject)
        ' The loaded RTF becomes the backup baseline, and the backup timer then runs every 5000
        ' ms.
        PreviousBackupContent = txtMain.Rtf
        TimerBackup.Interval = 5000
        TimerBackup.Start()
        ' Cleared last so the setup steps above leave the scene clean.
        SceneDirty.Clear()

        Try
            txtTitle.ForeColor = SystemColors.WindowText
            TabNotes.Text = cLang.GetTranslation("Notes")
            ' A stored tab of -1 means none was remembered, so the content tab is shown and the
            ' main text gets focus.
            If cProject.CurrentEditorTab <> -1 Then
                TabControlMain.SelectedIndex = cProject.CurrentEditorTab
            Else
                TabControlMain.SelectedTab = TabContent
                txtMain.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Redraws all six character, item and location grids.
    ''' </summary>
    Private Sub RedrawLists()
        ListCharAll.DrawGrid()
        ListCharUsed.DrawGrid()
        ListItemsAll.DrawGrid()
        ListItemsUsed.DrawGrid()
        ListLocAll.DrawGrid()
        ListLocUsed.DrawGrid()
    End Sub

    Private Sub SwitchChapter(ByVal GoingUp As Boolean)
        Try
            ' Skipped while SuppressComboChange is set, and also when the chosen chapter already
            ' owns the scene.
            If Not SuppressComboChange Then
                Dim NewChapterID As Integer = CInt(DirectCast(cmbChapter.SelectedItem, clsComboItem).ID)
                If NewChapterID <> cProject.SceneByID(LocalScID).BelongsToChID Then
                    ' Set before SaveChanges so that save stops ahead of its own timer restart.
                    EditorDone = True
                    SaveFormSettings()
                    SaveChanges(False)
                    StopBackupTimer()
                    StopWCTimer()

                    Dim NewSceneID As Integer
                    ' A chapter with no scenes gets a new one. Otherwise GoingUp opens the first
                    ' scene (index 1), and moving the other way opens the last (index SceneCount).
                    If cProject.ChapterByID(NewChapterID).SceneCount = 0 Then
                        NewSceneID = AddSceneToChapter(NewChapterID)
                    ElseIf GoingUp Then
                        NewSceneID = cProject.ChapterByID(NewChapterID).SceneIDByIndex(1)
                    Else
                        NewSceneID = cProject.ChapterByID(NewChapterID).SceneIDByIndex(cProject.ChapterByID(NewChapterID).SceneCount)
                    End If

                    Dim WinParam As New clsWinParam(Me)
                    ' The new scene, the current find state and the window placement travel in one
                    ' event, and TimerExit is started afterwards.
                    RaiseEvent EditorDidSomething(New modEditorSubs.EditorSwitchedSceneEvent(NewSceneID, CurrentFind, WinParam))
                    TimerExit.Start()
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AskIfSave()
        Try
            ' Asks only when the scene is dirty. Yes saves without a spell check; No clears the
            ' dirty flags and marks the scene as not saved.
            If IsSceneDirty() Then
                If cLang.TransMsgBox("File has been changed. Save it?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    SaveChanges(False)
                Else
                    SceneDirty.Clear()
                    Saved = False
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


End Class
