' Hosts the editor for one scene of a clsProject, identified by LocalScID. Edits are recorded by
' pushing True onto the SceneDirty stack from the combo and key handlers, and those handlers do
' nothing while SuppressComboChange is set during filling. Choosing another scene or chapter leads
' to CloseAndSwitchTo. It stops the timers, saves, and then raises EditorDidSomething with the
' target scene, the find options and the window geometry, so the switch is finished outside this
' form. Searching runs through one shared cFind: F3 and the Find Next/Previous menus set
' CurrentFind.Direction before FindClicked, and DoFind does the scan and offers to wrap.
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbetoControls.CustomControls
Imports LibYW7

Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListItemsAll As SJList
    Friend WithEvents tsbInsertImage As System.Windows.Forms.ToolStripButton

    Private WithEvents Find As LibLorbetoWin.frmFind
    ''' <summary>
    ''' Reads and writes the options held by cFind, the same object DoFind searches with, so setting
    ''' Direction here changes the direction of the next search.
    ''' </summary>
    Public Property CurrentFind As LibLorbeto.SJFind.FindOptions
        Get
            Return cFind.CurrentFind
        End Get
        Set
            cFind.CurrentFind = Value
        End Set
    End Property


    'Text to Speech'
    Private WithEvents SpeechEngine As Object


    Private WithEvents cPC As clsPrintScene
    ''' <summary>
    ''' Raised by CloseAndSwitchTo with an EditorSwitchedSceneEvent carrying the new scene ID, the
    ''' find options and a clsWinParam snapshot of this window.
    ''' </summary>
    Public Event EditorDidSomething As EditorDidSomethingEventHandler
    Public Event PickTheme As PickThemeEventHandler
    ''' <summary>
    ''' Applies window state first, then location and size, from a clsWinParam, the type
    ''' CloseAndSwitchTo captures from this form before a switch.
    ''' </summary>
    Private Sub OverrideWindow(WinParam As clsWinParam)
        WindowState = WinParam.WindowState
        Location = WinParam.WindowLoc
        Width = WinParam.WindowSize.Width
        Height = WinParam.WindowSize.Height
    End Sub

    Private WithEvents cProject As clsProject

    ''' <summary>
    ''' Dirtiness is the stack's count, not a flag: any number of pushes, one per edit, reads as
    ''' dirty until the stack is emptied.
    ''' </summary>
    Private Function IsSceneDirty() As Boolean
        Return SceneDirty.Count > 0
    End Function

    Private DragHandler As clsDragDrop = New clsDragDrop()
    Private RTB_Scroll_Loc As Point = New Point(0, 0)
    Private Prev_Scroll_Loc As Point = New Point(0, 0)
    Private ChangeStack As New Stack(Of Boolean)
    Private cFind As New LibLorbeto.SJFind.clsFind()
    ''' <summary>
    ''' Text of the last match reported by cFind; DoFind sets the selection length from it and
    ''' resets it to empty when nothing is found.
    ''' </summary>
    Private MatchValue As String = ""
    Private colUpdateQ As New LibLorbeto.clsCollection(Of ProjectUpdate)
    Private CursorMoved As Boolean = False
    Private SceneDirty As New Stack(Of Boolean)
    Private cFill As New clsFillList()
    Private IncludeColour As Color = Color.DarkRed
    ''' <summary>
    ''' Incremented in frmEditor_KeyDown on every Space or Return keypress, so it counts word breaks
    ''' rather than parsing text.
    ''' </summary>
    Private WPSWordsTyped As Integer = 0
    Private WPSSeconds As Integer = 0
    Private WPSPeak As Integer = 0
    Private TBHidden As New RichTextBox()
    Private CapPrePreChar As String = ""
    Private CapPreChar As String = ""
    ''' <summary>
    ''' Upper bound 4 gives five slots (0 to 4); cmbField_SelectedIndexChanged only treats Tag
    ''' values 0 to 3 as real fields.
    ''' </summary>
    Private cmbFieldVal(4) As ComboBox
    Private lblFieldTitle(4) As Label
    ''' <summary>
    ''' Starting font, replaced by UpdateFont from the current editor setting.
    ''' </summary>
    Private DefaultEditorFont As LibLorbeto.RTB.Font = New LibLorbeto.RTB.Font("Segoe UI", 10.0F)
    Private TypewriterSounds As Boolean = False
    ''' <summary>
    ''' The constructor pushes one entry while controls are built and clears the stack at the end.
    ''' </summary>
    Private SuppressSnapshot As New Stack(Of Boolean)
    Private AlreadySpellChecking As Boolean = False
    Private PreviousBackupContent As String = ""
    Private WordCountTextlength As Integer = -1
    ''' <summary>
    ''' When False, KeyDown events for the right Ctrl key are ignored entirely, including the
    ''' timestamp and shortcut handling.
    ''' </summary>
    Private UseRightControl As Boolean = True
    Private AllowTabsInEditor As Boolean = False
    Private ProjectImageFolder As String = ""
    Private MALeft As New Panel()
    Private MARight As New Panel()
    Private MATop As New Panel()
    Private MABottom As New Panel()

    Public Sub New(ProjectClass As clsProject, ScID As Integer)

        Try
            ' Returns before any setup if Initialising is already set; otherwise Initialising,
            ' SuppressComboChange and a SuppressSnapshot entry stay set while controls are built,
            ' so change handlers fired by filling don't mark the scene dirty.
            If Initialising Then Return
            Initialising = True
            SuppressComboChange = True
            SuppressSnapshot.Push(True)
            ' The scene being edited; SwitchScene and the viewpoint handler compare against it.
            LocalScID = ScID

            InitializeComponent()

            cPC = New clsPrintScene(ProjectClass)

            ' Speech is only started off Mono; on Mono or on any failure speech is marked
            ' unavailable and the editor still opens.
            Try
                If Not LibLorbetoWin.App.App.IsMono() Then
                    SpeechEngine = New LibLorbetoWin.PeldaTor.clsTalker()
                    ' Wired by hand because SpeechEngine is typed as Object, so WithEvents cannot
                    ' bind the talker's SpeakCompleted event.
                    AddHandler CType(SpeechEngine, LibLorbetoWin.PeldaTor.clsTalker).SpeakCompleted, AddressOf SpeechEngine_SpeakCompleted
                Else
                    LibLorbetoWin.PeldaTor.modAvailable.SetSpeechNotAvailable()
                End If
            Catch ex As Exception
                LibLorbetoWin.PeldaTor.modAvailable.SetSpeechNotAvailable()
                LibLorbetoWin.Globals.modGlobals.cLog.Add("Unable to start speech engine.")
            End Try

            SetupControlArrays()

            ' A failure here is only logged, leaving Find as Nothing.
            Try
                Find = New LibLorbetoWin.frmFind()
            Catch ex As Exception
                LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

            cProject = ProjectClass
            ' Captures the text box's background colour as the default before settings are read.
            DefaultBackgroundInk = txtMain.BackColor
            txtMain.Dock = DockStyle.Fill

            YWSubs.modSubs.ReadCurrentEditorSettings()

            ' Translation is skipped for English, the language the form is built in.
            If LibLorbetoWin.Globals.modGlobals.cLang.CurrentLanguage <> "English" Then
                LibLorbetoWin.Globals.modGlobals.cLang.TranslateForm(Me)
            End If

            ' If any earlier step throws, the outer handler only logs, so these resets don't
            ' happen and Initialising stays True.
            SuppressSnapshot.Clear()
            Initialising = False

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' On failure the previous DefaultEditorFont is kept and the error is logged.
    ''' </summary>
    Private Sub UpdateFont()
        Try
            DefaultEditorFont = modVariables.CurrentEditorFont()
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#Region "Listing"     'Code sub areas' ---------------- LISTING ----------------------------'

#End Region

#Region "Scene Switch"     'Code sub areas' ---------------- SCENE SWITCHING -----------------------'

    Private Sub cmbAction_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs)
        Try
            ' Marks the scene dirty and refreshes the goals labels, which depend on the chosen
            ' action.
            If SuppressComboChange Then Return
            SceneDirty.Push(True)
            SetGoalsLabels()
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub cmbChapter_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbChapter.SelectedIndexChanged
        If Not SuppressComboChange Then
            SwitchChapter(False)
        End If
    End Sub

    ''' <summary>
    ''' Takes the scene ID from the selected clsComboItem; reselecting the current scene does
    ''' nothing. With no selection the cast fails and the error is only logged.
    ''' </summary>
    Private Sub SwitchScene()
        Try
            Dim NewScID As Integer = CInt(CType(cmbScene.SelectedItem, clsComboItem).ID)
            If NewScID <> LocalScID Then
                CloseAndSwitchTo(NewScID)
            End If
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub CloseAndSwitchTo(ScID As Integer)
        Try
            ' Timers are stopped first so no word-count or backup tick runs while the scene is
            ' being saved and the form closed.
            StopWCTimer()
            StopBackupTimer()
            SaveFormSettings()
            TabControlMain.SuspendLayout()
            ' EditorDone is set before SaveChanges, and layout is suspended around the save to
            ' avoid redrawing the tabs mid-save.
            EditorDone = True
            SaveChanges(False)
            TabControlMain.ResumeLayout()
            Dim WinParam As New clsWinParam(Me)
            ' For example, choosing scene 12 while editing scene 7 raises this event with 12, and
            ' TimerExit is started only after the event has been handled.
            RaiseEvent EditorDidSomething(New modEditorSubs.EditorSwitchedSceneEvent(ScID, CurrentFind, WinParam))
            TimerExit.Start()
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub cmbField_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbField0.SelectedIndexChanged, cmbField2.SelectedIndexChanged, cmbField3.SelectedIndexChanged, cmbField1.SelectedIndexChanged
        If Not SuppressComboChange Then
            Try
                ' The sender's Tag is the field index; only tags 0 to 3 mark the scene dirty, and
                ' a non-numeric Tag is caught and logged.
                Dim Index As Integer = CInt(CType(eventSender, ComboBox).Tag)
                If Index >= 0 And Index <= 3 Then
                    SceneDirty.Push(True)
                End If
            Catch ex As Exception
                LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub

    Private Sub cmbPlot_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs)
        If Not SuppressComboChange Then
            SceneDirty.Push(True)
        End If
    End Sub

    ''' <summary>
    ''' Always marks the scene dirty; only when the chosen ID differs from the scene's stored
    ''' viewpoint does it update the scene, refill ListCharUsed and select its first entry.
    ''' DisplayCharacter runs in both cases.
    ''' </summary>
    Private Sub cmbViewpoint_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbViewpoint.SelectedIndexChanged
        If Not SuppressComboChange Then
            SceneDirty.Push(True)
            Dim VPID As Integer = CInt(CType(cmbViewpoint.SelectedItem, clsComboItem).ID)
            If cProject.SceneByID(LocalScID).ViewPointID() <> VPID Then
                cProject.SceneByID(LocalScID).SetViewpointByID(VPID)
                cFill.FillPresent(cProject, eRecord.Character, LocalScID, ListCharUsed)
                If ListCharUsed.Items.Count() > 0 Then
                    ListCharUsed.Items(0).Selected = True
                End If
            End If
            DisplayCharacter(VPID)
        End If
    End Sub

    Private Sub cmdEditChar_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdEditChar.Click
        ' In either full-screen mode TopMost is dropped while the character dialog is open, so the
        ' dialog can appear above the editor, then restored afterwards.
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = False
        End If
        Dim VPID As Integer = CurrentVPID()
        ' AndAlso prevents opening the editor when there is no viewpoint (ID 0 or less); the panel
        ' is refreshed only if EditChar returns True.
        If VPID > 0 AndAlso modEditChar.EditChar(cProject, VPID, 0) Then
            DisplayCharacter(VPID)
        End If
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = True
        End If
    End Sub

    Private Sub cmbScene_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbScene.SelectedIndexChanged
        If Not SuppressComboChange Then
            SwitchScene()
        End If
    End Sub

    Private Sub cmbStatus_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbStatus.SelectedIndexChanged
        If Not SuppressComboChange Then
            SceneDirty.Push(True)
        End If
    End Sub

    Private Sub cmbViewPoint_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles cmbViewpoint.KeyDown
        ' Unlike the other handlers this ignores SuppressComboChange, so any key typed in the
        ' viewpoint combo marks the scene dirty.
        SceneDirty.Push(True)
    End Sub

    Private Sub frmEditor_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
        ' Each check below is separate rather than ElseIf, so one keypress can trigger several
        ' actions, and every accepted key updates LastKeypress.
        If UseRightControl OrElse eventArgs.KeyCode <> Keys.RControlKey Then
            LastKeypress = LibLorbeto.Compat.CompatStd.Now

            If eventArgs.Control AndAlso eventArgs.KeyCode = Keys.S Then
                eventArgs.Handled = True
                SaveChanges(True)
            End If

            If eventArgs.Shift AndAlso eventArgs.KeyCode = Keys.F8 Then
                txtMain.DebugList()
                eventArgs.Handled = True
            End If

            If eventArgs.KeyCode = Keys.F3 Then
                eventArgs.Handled = True
                ' With no search string entered, F3 opens the find dialog; otherwise Shift+F3
                ' searches up and F3 searches down. Errors in either path are swallowed.
                If CurrentFind.EnteredSearchString = "" Then
                    Try
                        ShowFind()
                    Catch ex As Exception
                    End Try
                Else
                    If eventArgs.Shift Then
                        CurrentFind.Direction = LibLorbeto.SJFind.SearchDirection.Up
                    Else
                        CurrentFind.Direction = LibLorbeto.SJFind.SearchDirection.Down
                    End If
                    Try
                        FindClicked()
                    Catch ex As Exception
                    End Try
                End If
            End If

            If eventArgs.KeyCode = Keys.F7 Then
                ' F7 forces a spell check and then reapplies the character, location and item
                ' highlighting.
                SpellCheck(True)
                HighlightCharLocItems()
                eventArgs.Handled = True
            End If

            If eventArgs.KeyCode = Keys.Space Or eventArgs.KeyCode = Keys.Return Then
                WPSWordsTyped += 1
            End If
        End If
    End Sub

#End Region

#Region "Characters, Locations & Items"     'Code sub areas' ---------------- CHARACTERS / LOCATIONS / ITEMS ---------------------'

    Private Sub lblAltNames_Click(eventSender As Object, eventArgs As EventArgs) Handles lblSelectedCharID.Click
        Dim CharID As Integer = CInt(lblSelectedCharID.Text)
        If CharID > 0 AndAlso modEditChar.EditChar(cProject, CharID, 0) Then
            DisplayCharacter(CharID)
        End If
    End Sub

    Private Sub lblFullName_Click(eventSender As Object, eventArgs As EventArgs) Handles lblSelectedCharFullName.Click
        Dim CharID As Integer = CInt(lblSelectedCharID.Text)
        If CharID > 0 AndAlso modEditChar.EditChar(cProject, CharID, 0) Then
            DisplayCharacter(CharID)
        End If
    End Sub

#End Region

#Region "Menus Ribbon Click"     'Code sub areas' ---------------- MENUS / RIBBON BUTTONS ---------------------'


    Private Sub EditSelectedCharacter(List As SJList)


        Try

            ' Me. is needed because the local variable has the same name as the SelectedID
            ' function.
            Dim SelectedID As Integer = Me.SelectedID(List)
            If SelectedID <= 0 Then Return

            If modEditChar.EditChar(cProject, SelectedID, 0) Then DisplayCharacter(SelectedID)

        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub EditSelectedLocation(List As SJList)


        Try

            Dim SelectedID As Integer = Me.SelectedID(List)
            If SelectedID <= 0 Then Return

            ' Unlike EditSelectedCharacter, nothing is refreshed after the location editor closes.
            modEditLocation.EditLocation(cProject, SelectedID, 0)


        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub EditSelectedItem(List As SJList)


        Try

            Dim SelectedID As Integer = Me.SelectedID(List)
            If SelectedID <= 0 Then Return

            modEditItem.EditItem(cProject, SelectedID, 0)


        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' returns an ID for the selected item in a listview
    ''' </summary>
    ''' <param name="List">The list view to retrieve items from</param>
    ''' <returns>ID of selected item, or</returns>
    ''' <remarks>-1 if no suitable item found</remarks>
    Private Function SelectedID(List As SJList) As Integer

        Try
            ' Uses FocusedItem, not the selected items, and expects the item's Tag to hold its
            ' record ID; a missing focus or a failed conversion gives -1.
            If List.FocusedItem Is Nothing Then
                SelectedID = -1

            Else

                SelectedID = CInt(List.FocusedItem.Tag)

            End If


        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            SelectedID = -1
        End Try

    End Function

    Public Sub mnuBarCopy_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuBarCopy.Click
        CopySelectedToClipboard()
    End Sub

    Public Sub mnuBarPaste_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuBarPaste.Click
        PasteClipboardToWindow()
    End Sub

    Public Sub mnuClear_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuClear.Click
        ' BeforeChanges and AfterChanges(True) bracket the whole cleanup. Undo history is cleared
        ' right after CleanRTF, so the cleanup cannot be undone.
        BeforeChanges()
        Try
            CleanRTF()
            txtMain.ClearUndo()
        Catch ex As Exception
        End Try
        Try
            ' Spell checking follows the save-time setting; highlighting is always redone, and
            ' errors in either step are swallowed.
            If modVariables.CheckSpellOnSave Then
                SpellCheck(True)
            End If
            HighlightCharLocItems()
        Catch ex As Exception
        End Try
        AfterChanges(True)
        txtMain.Focus()
    End Sub

    Private Sub cmdHide_Click(eventSender As Object, eventArgs As EventArgs)
        ' Toggles Maxed and stores it under the EditorMaxed setting.
        Maxed = Not Maxed
        Try
            LibLorbetoWin.Globals.modGlobals.cSettings.sSet("EditorMaxed", Maxed)
            txtMain.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub mnuFindNext_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindNext.Click
        CurrentFind.Direction = LibLorbeto.SJFind.SearchDirection.Down
        FindClicked()
    End Sub

    Public Sub mnuFindPrev_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFindPrev.Click
        CurrentFind.Direction = LibLorbeto.SJFind.SearchDirection.Up
        FindClicked()
    End Sub
#End Region


#Region "Text Edit"     'Code sub areas' ---------------- FIND / REPLACE TEXT -------------------'

    ''' <summary>
    ''' Searches the whole editor text from the caret. On a hit it selects the match; on a miss it
    ''' offers to wrap (to 0 going down, to the end going up) and calls itself again. If the offer
    ''' is declined, the original selection is put back.
    ''' </summary>
    Private Sub DoFind()
        Dim SearchText As String = txtMain.Text
        Dim MatchPos, SelStart, SelLength As Integer
        Dim Cancelled As Boolean = False

        If SearchText.Length <> 0 Then
            SelStart = txtMain.SelectionStart
            SelLength = txtMain.SelectionLength
            If SearchText.Length > 0 Then
                cFind.SetText(SearchText)
                cFind.SetStartFrom(txtMain.SelectionStart)
                ' cFind returns -1 when there is no match from the start point in the current
                ' direction.
                MatchPos = cFind.Find(False)
                If MatchPos <> -1 Then
                    MatchValue = cFind.MatchValue
                    ' For example, a match at 40 with MatchValue "door" selects characters 40 to
                    ' 43.
                    txtMain.SelectionStart = MatchPos
                    txtMain.SelectionLength = MatchValue.Length
                    Return
                End If
                MatchValue = ""
                If CurrentFind.Direction = LibLorbeto.SJFind.SearchDirection.Down Then
                    If MsgBox("No more matches. Start at top?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Cancelled = True
                    Else
                        txtMain.SelectionLength = 0
                        txtMain.SelectionStart = 0
                        DoFind()
                    End If
                Else
                    If MsgBox("No more matches. Start at end?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Cancelled = True
                    Else
                        txtMain.SelectionLength = 0
                        txtMain.SelectionStart = txtMain.TextLength
                        DoFind()
                    End If
                End If
                If Cancelled Then
                    txtMain.SelectionStart = SelStart
                    ' The old length is restored only if it still fits: start 50 with length 10 in
                    ' a 55-character text leaves the selection empty.
                    If txtMain.SelectionStart + SelLength <= txtMain.TextLength Then
                        txtMain.SelectionLength = SelLength
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub mnuInstallDictionary_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuInstallDictionary.Click
        ' Any answer but No goes ahead. It opens the Dict folder under DATAPATH, visits DictURL,
        ' and then shows unpacking instructions.
        If LibLorbetoWin.Globals.modGlobals.cLang.TransMsgBox("This will open your browser to the dictionary download page on Sourceforge. Are you sure?", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
            Dim DictFolder As String = System.IO.Path.Combine(modVariables.DATAPATH, "Dict")
            Try
                LibLorbetoWin.Globals.modGlobals.cFile.RunFile(DictFolder)
                LibLorbetoWin.Globals.modGlobals.cWWW.WebSiteVisit(DictURL)
                MsgBox("After downloading the 12dicts file, unpack it to " & DictFolder & vbCrLf & "You can then delete any files or folders you don't want to include in your spell check." & vbCrLf & "Finally, when you're ready, click 'Reload the dictionary'", MsgBoxStyle.ApplicationModal)
            Catch ex As Exception
                LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub

#End Region

End Class
