Option Explicit On

Imports LibLorbeto.SJFind
Imports LibLorbeto.SJFile
Imports LibLorbeto.Compat
Imports LibLorbeto.XMLClasses
Imports LibLorbetoWin
Imports LibLorbetoWin.clsRTF
Imports LibLorbetoWin.Globals.modGlobals
Imports LibYW7
Imports LibYW7.clsProject

Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below (MouseClick, KeyPress, TextChanged,
    ''' MouseDoubleClick, KeyDown, KeyUp) bind to this control.
    ''' </summary>
    Public WithEvents txtMain As LibLorbetoControls.RichTextBoxUndo
#Region "Private Declarations"

    ''' <summary>
    ''' TimerBackup_Tick restarts the backup and word-count timers only while this stays False.
    ''' </summary>
    Private EditorDone As Boolean
    Private SuppressComboChange As Boolean
    ''' <summary>
    ''' ID of the one scene this editor shows. It is used to load and save the scene, to name the
    ''' temporary file, and to leave this scene out of the chapter total.
    ''' </summary>
    Private LocalScID As Integer
#End Region
    ''' <summary>
    ''' Rebuilds cmbChapter with one clsComboItem per chapter, in the order of cProject.Chapters.
    ''' DisplayMember "Title" shows the title, while each item still carries the chapter ID.
    ''' </summary>
    Private Sub FillChapterCombo()
        Try
            Dim Item As clsComboItem
            Dim Cpt As clsChapter

            ' Raised before Clear and Add, because both can change the combo's selection while the
            ' list is half built.
            SuppressComboChange = True
            cmbChapter.Items.Clear()
            cmbChapter.DisplayMember = "Title"

            For Each Cpt In cProject.Chapters
                Item = New clsComboItem(Cpt.ID, Cpt.Title)
                cmbChapter.Items.Add(Item)
            Next

            ' Lowered only after the whole list is added. If an exception occurs, the catch logs
            ' it and this line is skipped.
            SuppressComboChange = False

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub mnuWritingTips_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuWritingTips.Click

        cLang.TransMsgBox(NextReminder())

    End Sub
    Public Sub mnuyBook_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuyBook.Click
        Dim AFileName As String

        ' The scene ID makes the file name unique per scene inside the project folder. For
        ' example, scene 12 gives ybook_temp_12.ybhtm.
        AFileName = IO.Path.Combine(cProject.ProjectPath(), "ybook_temp_" & LocalScID & ".ybhtm")

        ' PrintSceneToFile reports success as a Boolean. The file is opened only on True, and
        ' otherwise the user gets the message.
        If cPC.PrintSceneToFile(AFileName, LocalScID) = True Then
            cFile.RunFile(AFileName)
        Else
            cLang.TransMsgBox("There was an error writing your scene to disk. Make sure you close any previous copies first.")
        End If

    End Sub
    ''' <summary>
    ''' Both timers are stopped first, so a slow backup or save can't be re-entered by the next
    ''' tick. Finally restarts them even after a logged failure, unless EditorDone is set.
    ''' </summary>
    Private Sub TimerBackup_Tick(eventSender As Object, eventArgs As EventArgs) Handles TimerBackup.Tick
        Dim ThisScene As clsScene

        Try
            StopBackupTimer()
            StopWCTimer()

            ' An empty main text gets no auto backup, but the dirty check below still runs.
            If txtMain.Text.Length > 0 Then
                AutoBackup(False)
            End If
            ' The form's contents are written into the scene object only when the scene is dirty.
            If IsSceneDirty() Then
                ThisScene = cProject.SceneByID(LocalScID)
                FormToData(ThisScene)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        Finally
            If Not EditorDone Then
                StartBackupTimer()
                StartWCTimer()
            End If
        End Try

    End Sub
    Private Sub TimerExit_Tick(eventSender As Object, eventArgs As EventArgs) Handles TimerExit.Tick
        ' Stopped before ExitForm, so each start of TimerExit leads to one ExitForm call.
        TimerExit.Stop()
        ExitForm()
    End Sub
    Private Sub txtDesc_LinkClicked(sender As Object, e As LinkClickedEventArgs)
        ' Either full-screen mode keeps the form TopMost. That is dropped here so the opened page
        ' can appear above the editor, and it is not restored in this handler.
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            Me.TopMost = False
        End If
        cWWW.WebSiteVisit(e.LinkText)
    End Sub
    Private Sub txtDesc_TextChanged(eventSender As Object, eventArgs As EventArgs)
        SceneDirty.Push(True)
    End Sub
    ''' <summary>
    ''' Has two independent parts: the scene and chapter totals, recounted when the RTF length
    ''' changes, and the words-to-cursor count, recounted when CursorMoved is set.
    ''' </summary>
    Private Sub ShowSceneWordCount()
        Dim SceneWordCount As Integer
        Dim Scene As Integer

        Try

            Dim ThisCh As Integer = cProject.SceneByID(LocalScID).BelongsToChID()

            ' WordCountTextlength caches the last RTF length counted. Any edit or format change
            ' that alters the RTF length triggers a recount, and one that leaves the length equal
            ' does not.
            If txtMain.Rtf.Length <> WordCountTextlength Then
                WordCountTextlength = txtMain.Rtf.Length
                ' Counts the live editor text. The same variable then becomes the running chapter
                ' total.
                SceneWordCount = cText.Wordcount(txtMain.Text, True)
                tssSceneWordCount.Text = "Scene: " & SceneWordCount & " words"
                tssToday.Text = "Total today: " & cProject.LatestWCDiff(False)
                With cProject.ChapterByID(ThisCh)
                    ' Adds the stored Wordcount of every other scene in this chapter that isn't
                    ' Unused, and skips this scene because its live count is already included. For
                    ' example, 500 live words plus siblings of 1000 and 300, where the 300 is
                    ' unused, shows 1500.
                    For idx As Integer = 1 To .SceneCount
                        Scene = .SceneIDByIndex(idx)
                        If Scene <> LocalScID Then
                            If cProject.SceneByID(Scene).Unused = False Then
                                SceneWordCount += cProject.SceneByID(Scene).Wordcount
                            End If
                        End If
                    Next
                    tssChaptername.Text = .Title & ": " & SceneWordCount & " words"

                End With
            End If
            If CursorMoved Then
                ' Cleared at once, so the count to the cursor is redone only after the next cursor
                ' move.
                CursorMoved = False
                Dim Wc As Integer = 0
                ' Text from the start up to the caret. A caret at 0 gives an empty string and a
                ' count of 0 without calling Wordcount.
                Dim Temp As String = txtMain.Text.Substring(0, txtMain.SelectionStart)
                If Temp.Length = 0 Then
                    Wc = 0
                Else
                    Wc = cText.Wordcount(Temp, True)
                End If
                tssToCursor.Text = "To cursor: " & Wc
            End If


        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Private Sub SetBackcolour()
        ' The background comes from the theme first, then SetMarginBackcolor colours the margins
        ' to match.
        txtMain.BackColor = cTheme.Colour(ColourNames.EditorBG)
        SetMarginBackcolor()
    End Sub
    Private Sub txtMain_Mouseclick(sender As Object, e As EventArgs) Handles txtMain.MouseClick
        ' A click can move the caret anywhere, so the two-character history used by KeyPress is
        ' cleared. Otherwise text typed before the click would count as preceding the new caret
        ' position.
        CapPrePreChar = ""
        CapPreChar = ""
    End Sub
    ''' <summary>
    ''' Upper-cases the typed character at the very start of the text, after a full stop and a
    ''' space, or after a carriage return. The history of the last two typed characters is kept only
    ''' while CapitaliseFirst is on.
    ''' </summary>
    Private Sub txtMain_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMain.KeyPress
        If modVariables.CapitaliseFirst = True Then
            ' For example, typing ".", then " ", then "h" leaves CapPrePreChar "." and CapPreChar
            ' " ", so the "h" becomes "H".
            If (CapPrePreChar = "." And CapPreChar = " ") Or txtMain.TextLength = 0 Or txtMain.SelectionStart = 0 Or CapPreChar = vbCr Then
                Dim strChar As String
                strChar = e.KeyChar
                strChar = strChar.ToUpper()
                e.KeyChar = CChar(strChar)
            End If
            CapPrePreChar = CapPreChar
            ' Stores the character after any upper-casing, so the history reflects what was
            ' inserted.
            CapPreChar = e.KeyChar
        End If
    End Sub
    Private Sub txtMain_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtMain.TextChanged
        ResetWCTimer()
        SceneDirty.Push(True)
    End Sub
    ''' <summary>
    ''' Drops TopMost in full-screen modes so that any editor window opened here can appear. It then
    ''' tries an include link first, then looks up the selected word as an item, a location, then a
    ''' character, and opens the first match.
    ''' </summary>
    Private Sub txtMain_MouseDoubleClick(eventSender As Object, eventArgs As EventArgs) Handles txtMain.MouseDoubleClick
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            Me.TopMost = False
        End If

        If ClickedInclude() Then
            Exit Sub
        End If
        ' A double-click that selected nothing restores TopMost and leaves without a lookup.
        If txtMain.SelectedText.Length = 0 Then
            If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
                Me.TopMost = True
            End If
            Exit Sub
        End If

        Try
            Dim Temp As String = txtMain.SelectedText().Trim

            ' Shortens the visible selection to the trimmed length from the same start, which
            ' removes trailing spaces that a double-click selection includes.
            txtMain.SelectionLength = Temp.Length
            Temp = cText.ConvertFancyQuotes(Temp)
            ' Quotes are normalised and punctuation removed so that a selection such as "Anna,"
            ' can match a name.
            Temp = cText.RemoveAllPunctuationNEW(Temp)
            Temp = Temp.Trim

            ' Each category checks the fast name list first and only then scans records. Exit Try
            ' stops at the first match, so later categories are not searched, and control still
            ' reaches the TopMost restore below.
            If modVariables.MarkKnownItems = True Then
                If Temp <> "" Then
                    If AllItemNames(cProject).Contains(Temp) Then
                        For Each Item As clsItem In cProject.Items
                            If Item.Title = Temp Or cProject.AKAContains(Item.AKAArray, Temp) Then
                                ' Yep, got a name match
                                modEditItem.EditItem(cProject, Item.ID, 0)
                                Exit Try
                            End If
                        Next
                    End If
                End If
            End If

            If modVariables.MarkKnownLocations Then
                If Temp <> "" Then
                    If AllLocationNames(cProject).Contains(Temp) Then
                        For Each Loc As clsLocation In cProject.Locations
                            If Loc.Title = Temp Or cProject.AKAContains(Loc.AKAArray, Temp) Then
                                ' Yep, got a name match
                                modEditLocation.EditLocation(cProject, Loc.ID, 0)
                                Exit Try
                            End If
                        Next
                    End If
                End If
            End If

            'Kills the 's and gets the character's name spliced out nicely
            Temp = Temp.Replace("'s", "")

            ' Only the character lookup sees Temp with "'s" removed just above, so "Anna's" can
            ' match a character named Anna but not an item or location.
            If modVariables.MarkKnownCharacters Then
                If Temp <> "" Then
                    If AllCharNames(cProject).Contains(Temp) Then
                        For Each Character As clsCharacter In cProject.Chars
                            ' Characters can match on Title, FullName or any AKA, whereas items
                            ' and locations match only on Title or AKA.
                            If Character.Title = Temp Or Character.FullName = Temp Or cProject.AKAContains(Character.AKAArray, Temp) Then
                                ' Yep, got one
                                modEditChar.EditChar(cProject, Character.ID, 0)
                                Exit Try
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' Runs after a match, no match, or a logged exception alike, so full-screen modes regain
        ' TopMost.
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            Me.TopMost = True
        End If
    End Sub
    ''' <summary>
    ''' A click on text coloured IncludeColour is treated as a click inside a bracketed include. The
    ''' path after the first "=" is resolved, the file is created empty if missing, and then it is
    ''' opened. Returns True only when a file was opened, and any error is shown in a message box.
    ''' </summary>
    Private Function ClickedInclude() As Boolean
        Try
            If txtMain.SelectionColor = IncludeColour Then
                ' InstrRev and Instr are 1-based. In "see [include=notes.txt] here", Start is 5
                ' and Fin is 23, and Mid then gives "[include=notes.txt]". The text after "="
                ' becomes "notes.txt]", and removing "]" leaves "notes.txt".
                Dim Start As Integer = InstrRev(txtMain.Text, "[", txtMain.SelectionStart, CompareMethod.Binary)
                Dim Fin As Integer = Instr(Start, txtMain.Text, "]", CompareMethod.Text)
                ' Drops the word that the double-click selected, so the include text is not left
                ' highlighted.
                txtMain.SelectionLength = 0

                If Start <> 0 And Fin <> 0 Then
                    Dim Link As String
                    Link = Mid(txtMain.Text, Start, (Fin - Start) + 1)
                    Link = Mid(Link, Instr(Link, "=", CompareMethod.Text) + 1)
                    Link = Replace(Link, "]", "")

                    ' Converts whichever separator the link uses to the local SepChar, so links
                    ' written on either style of system resolve.
                    If Link.Contains("/") And LibLorbetoWin.cSubs.SepChar = "\" Then
                        Link = Replace(Link, "/", LibLorbetoWin.cSubs.SepChar)
                    ElseIf Link.Contains("\") And LibLorbetoWin.cSubs.SepChar = "/" Then
                        Link = Replace(Link, "\", LibLorbetoWin.cSubs.SepChar)

                    End If

                    ' A path with no colon that doesn't start with "\\" is treated as relative. It
                    ' resolves to the project folder if the file exists there, otherwise to
                    ' INCLUDES_PATH when that is set, and otherwise stays as written.
                    If Instr(Link, ":", CompareMethod.Text) = 0 And Not Link.StartsWith("\\") Then
                        ' If relative path
                        If cFile.FileExists(IO.Path.Combine(cProject.ProjectPath(), Link)) Then
                            ' if a file exists with that name in the project directory
                            Link = IO.Path.Combine(cProject.ProjectPath(), Link)
                        ElseIf INCLUDES_PATH.Length > 0 Then
                            ' If we have a base directory for includes
                            Link = IO.Path.Combine(INCLUDES_PATH, Link)
                        End If

                    End If

                    ' A missing include is created as an empty file, so RunFile always has a file
                    ' to open.
                    If cFile.FileExists(Link) = False Then
                        cFile.WriteUnicodeForced(Link, "")
                    End If
                    cFile.RunFile(Link)
                    Return True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return False
    End Function
    Private Sub txtMain_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles txtMain.KeyDown
        ' When UseRightControl is off, a right Control key press skips every shortcut below,
        ' including the typewriter sound.
        If UseRightControl = False And eventArgs.KeyCode = Keys.RControlKey Then
            Exit Sub
        End If

        If eventArgs.Shift Then
            If eventArgs.KeyCode = Keys.Insert Then
                eventArgs.Handled = True
                eventArgs.SuppressKeyPress = True
                PasteClipboardToWindow()
            End If
            ' Shift+Delete acts as cut: it copies through the editor's own clipboard routine, then
            ' clears the selection by setting SelectedRtf to empty.
            If eventArgs.KeyCode = Keys.Delete Then
                eventArgs.Handled = True
                eventArgs.SuppressKeyPress = True
                CopySelectedToClipboard()
                txtMain.SelectedRtf = ""
            End If
        End If

        If eventArgs.Control Then
            If eventArgs.KeyCode = Keys.V Then
                eventArgs.Handled = True
                eventArgs.SuppressKeyPress = True
                PasteClipboardToWindow()

            ElseIf eventArgs.KeyCode = Keys.C Or eventArgs.KeyCode = Keys.Insert Then
                eventArgs.Handled = True
                eventArgs.SuppressKeyPress = True
                CopySelectedToClipboard()

            ElseIf eventArgs.KeyCode = Keys.W Then
                Try
                    eventArgs.SuppressKeyPress = True
                    ' Ctrl+W extends the selection from the caret to the next space or punctuation
                    ' mark. Find returns -1 when there is none, which fails the test below. For
                    ' example, a caret at 0 in "Hello, world" gives fin 5 and selects "Hello".
                    Dim fin As Integer = txtMain.Find(New Char() {" "c, ","c, ";"c, ":"c, "."c, "?"c, "!"c}, txtMain.SelectionStart)
                    If txtMain.SelectionStart < fin Then
                        txtMain.Select(txtMain.SelectionStart, fin - txtMain.SelectionStart)
                    End If
                Catch ex As Exception

                End Try
            ElseIf eventArgs.KeyCode = 188 Then    '«
                ' Key codes 188 and 190 are Keys.Oemcomma and Keys.OemPeriod, so Ctrl+comma and
                ' Ctrl+period type guillemets.
                modMy.MyComputer.Keyboard.SendKeys("«")
                eventArgs.Handled = True
                eventArgs.SuppressKeyPress = True
            ElseIf eventArgs.KeyCode = 190 Then    '»
                modMy.MyComputer.Keyboard.SendKeys("»")
                eventArgs.Handled = True
                eventArgs.SuppressKeyPress = True
            End If
        End If

        Try

            ' A separate Try, so a failing formatting shortcut is logged without stopping the
            ' clipboard handling above or the sound below. Ctrl+F scopes Find to the scene body
            ' and Ctrl+H to the project notes before showing it.
            If eventArgs.Control Then
                ' Handle formatting shortcuts
                Select Case eventArgs.KeyCode
                    Case Keys.B
                        eventArgs.SuppressKeyPress = True
                        MarkSelectionBold()
                    Case Keys.I
                        eventArgs.SuppressKeyPress = True
                        MarkSelectionItalic()
                    Case Keys.U
                        eventArgs.SuppressKeyPress = True
                        MarkSelectionUnderline()
                    Case Keys.F
                        eventArgs.SuppressKeyPress = True
                        Try
                            CurrentFind.FindType = FindType.ActiveSceneBody
                            ShowFind()
                        Catch ex As Exception
                        End Try
                    Case Keys.H
                        eventArgs.SuppressKeyPress = True
                        Try
                            CurrentFind.FindType = FindType.ProjectNotes
                            ShowFind()
                        Catch ex As Exception
                        End Try
                    Case Keys.P
                        eventArgs.SuppressKeyPress = True
                        ClearSelectionFormatting()
                    Case Keys.Z
                        eventArgs.SuppressKeyPress = True
                        Undo()
                    Case Keys.Y
                        eventArgs.SuppressKeyPress = True
                        Redo()
                End Select

                ' Ctrl+Shift+1 to 6 apply the highlight with that number, and Ctrl+Shift+minus
                ' clears the highlight.
                If eventArgs.Shift Then
                    Select Case eventArgs.KeyCode
                        Case Keys.D1
                            ApplyHighlight(1)
                        Case Keys.D2
                            ApplyHighlight(2)
                        Case Keys.D3
                            ApplyHighlight(3)
                        Case Keys.D4
                            ApplyHighlight(4)
                        Case Keys.D5
                            ApplyHighlight(5)
                        Case Keys.D6
                            ApplyHighlight(6)
                        Case Keys.OemMinus
                            ClearSelectedHighlight()
                    End Select
                End If

            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' Sounds play only for keys pressed without Ctrl or Alt, and never for the Shift key
            ' on its own. Navigation, function and similar keys stay silent, Enter plays the Shift
            ' resource, and every other key plays Click2.
            If TypewriterSounds AndAlso _
               (eventArgs.Control = False And eventArgs.Alt = False) AndAlso Not (eventArgs.Shift And eventArgs.KeyCode = Keys.ShiftKey) Then
                Select Case eventArgs.KeyCode
                    Case Keys.PageUp, Keys.PageDown
                    Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                    Case Keys.Insert

                    Case Keys.F1 To Keys.F12
                        ' do nothing
                    Case Keys.Home, Keys.End, Keys.NumLock, Keys.PrintScreen, Keys.Pause, Keys.Escape, Keys.LWin, Keys.RWin

                    Case Keys.Enter
                        cSounds.PlayWavData(My.Resources.Shift)
                    Case Else
                        cSounds.PlayWavData(My.Resources.Click2)
                End Select
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    ''' <summary>
    ''' Colours the word just finished when a word-ending key is released, with names first and
    ''' spelling last.
    ''' </summary>
    Private Sub txtMain_KeyUp(eventSender As Object, eventArgs As KeyEventArgs) Handles txtMain.KeyUp
        ' This is for find on the fly only. Don't care about keyup events related to formatting, etc

        If UseRightControl = False And eventArgs.KeyCode = Keys.RControlKey Then
            Exit Sub
        End If

        If UseRightControl = False And eventArgs.KeyCode = Keys.RMenu Then
            Exit Sub
        End If

        If eventArgs.Alt Then Exit Sub
        If eventArgs.Control Then Exit Sub

        ' With all four marking options off there is nothing to colour, so the word scan is
        ' skipped.
        If modVariables.RealtimeSpelling = False And modVariables.MarkKnownCharacters = False And modVariables.MarkKnownItems = False And modVariables.MarkKnownLocations = False Then Exit Sub

        ' Only Enter, Space, comma, minus, full stop and the question-mark key end a word. Arrows
        ' and all other keys leave.
        Select Case eventArgs.KeyCode
            Case Keys.Enter, Keys.Space
                ' continue
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                Exit Sub
            Case Keys.Oemcomma, Keys.OemMinus, Keys.OemPeriod, Keys.OemQuestion
                ' continue
            Case Else
                Exit Sub
        End Select

        Try
            Dim Temp As String = txtMain.Text
            ' Needs at least two characters before the caret for there to be a word to extract.
            If txtMain.SelectionStart > 1 Then
                Dim PosTemp As Integer
                ' Finds the last space before the key just typed. In "Hi Anna " with the caret at
                ' 8, PosTemp is 3, and Substring(2, 5) gives " Anna", which trims to "Anna".
                PosTemp = InstrRev(Temp, " ", txtMain.SelectionStart - 1, CompareMethod.Binary)
                Dim WordTyped As String = ""
                Try
                    If PosTemp > 0 Then
                        WordTyped = Temp.Substring(PosTemp - 1, (txtMain.SelectionStart - PosTemp))
                    Else
                        WordTyped = Temp.Substring(0, (txtMain.SelectionStart))
                    End If
                    WordTyped = WordTyped.Trim
                    ' Narrows the word to the text after a newline, dash, hyphen or ellipsis, so
                    ' joined text such as "word—Anna" is checked as a name on its own.
                    If WordTyped.Contains(vbLf) Then
                        WordTyped = cText.KeepStringAfter(WordTyped, vbLf, False)
                    End If
                    If WordTyped.Contains("—") Then
                        WordTyped = cText.KeepStringAfter(WordTyped, "—", False)
                    End If
                    If WordTyped.Contains("-") Then
                        WordTyped = cText.KeepStringAfter(WordTyped, "-", False)
                    End If
                    If WordTyped.Contains("...") Then
                        WordTyped = cText.KeepStringAfter(WordTyped, "...", False)
                    End If

                Catch ex As Exception

                End Try
                ' The lookup uses a copy stripped of everything but letters, digits and
                ' apostrophes. WordTyped itself is passed on unchanged, so the colouring covers
                ' the text as typed.
                Dim wordCheck As String = cText.RemoveNonAlphaNumericF(WordTyped, "'")
                wordCheck = wordCheck.Trim
                If wordCheck.Length > 0 Then

                    Dim Done As Boolean
                    ' Done makes the first matching category win, in the order characters,
                    ' locations, items, then spelling. A correctly spelled word is reset to
                    ' EditorFG, which also removes an earlier colour from it.
                    If modVariables.MarkKnownCharacters And Done = False Then
                        If AllCharNames(cProject).Contains(wordCheck) Then
                            FindAndMarkOneWord(txtMain.SelectionStart, WordTyped, cTheme.Colour(ColourNames.Characters))
                            Done = True
                        End If
                    End If
                    If modVariables.MarkKnownLocations And Done = False Then
                        If AllLocationNames(cProject).Contains(wordCheck) Then
                            FindAndMarkOneWord(txtMain.SelectionStart, WordTyped, cTheme.Colour(ColourNames.Locations))
                            Done = True
                        End If
                    End If
                    If modVariables.MarkKnownItems And Done = False Then
                        If AllItemNames(cProject).Contains(wordCheck) Then
                            FindAndMarkOneWord(txtMain.SelectionStart, WordTyped, cTheme.Colour(ColourNames.Items))
                            Done = True
                        End If
                    End If
                    If modVariables.RealtimeSpelling = True And Done = False Then
                        If cSpell.WordOK(wordCheck) = False Then
                            FindAndMarkOneWord(txtMain.SelectionStart, WordTyped, cTheme.Colour(ColourNames.Spelling))
                            Done = True
                        Else
                            FindAndMarkOneWord(txtMain.SelectionStart, WordTyped, cTheme.Colour(ColourNames.EditorFG))
                            Done = True
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    ''' <summary>
    ''' Colours the last occurrence of WordTyped at or before the caret, then puts the caret back
    ''' with nothing selected. Any failure is swallowed and leaves the text uncoloured.
    ''' </summary>
    Private Sub FindAndMarkOneWord(StartingPos As Integer, WordTyped As String, Colour As Color)
        Try
            Dim SaveCursorPos As Integer = StartingPos
            ' Reverse search in the range from 0 to StartingPos + 1, so the match nearest the
            ' caret is the one coloured.
            Dim Match As Integer = txtMain.Find(WordTyped, 0, SaveCursorPos + 1, RichTextBoxFinds.Reverse)
            If Match >= 0 Then

                txtMain.SuspendLayout()
                txtMain.SelectionStart() = Match
                txtMain.SelectionLength = WordTyped.Length
                txtMain.SelectionColor = Colour

                txtMain.SelectionStart = SaveCursorPos
                txtMain.SelectionLength = 0

                txtMain.ResumeLayout()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtNotes_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles txtNotes.LinkClicked
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            Me.TopMost = False
        End If
        cWWW.WebSiteVisit(e.LinkText)
    End Sub
    Private Sub txtNotes_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtNotes.TextChanged
        SceneDirty.Push(True)
    End Sub
    Private Sub txtOutcome_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles txtOutcome.KeyDown
        ' Any key pressed in txtOutcome marks the scene dirty, including keys that change nothing.
        SceneDirty.Push(True)
    End Sub

End Class
