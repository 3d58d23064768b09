' Code for the scene editor form that keeps its lists and pickers in step with project changes,
' recolours the editor text, switches between normal and full-screen layouts, and handles several
' menu and toolbar toggles. Change notifications from cProject are only queued by
' cProject_DidSomething; nothing on screen changes until ProcessQueue runs and routes each update
' by record type and action to the chapter, scene, character, location or item handler. Text
' recolouring is wrapped in BeforeChanges and AfterChanges, which share ChangeStack and
' SuppressSnapshot so that nested edits store and restore the caret position and layout only once.
' The two full-screen menu items toggle between FullScreenEditor and NormalEditorWindow, which
' move txtMain and txtDesc between the form and their normal tabs.
Imports System.Runtime.InteropServices
Imports LibLorbeto
Imports LibLorbeto.cColours
Imports LibLorbeto.clsFindReplace
Imports LibLorbeto.cStrings
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.XMLEnums
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.aTEXTBOXMacro
Imports LibLorbetoWin.clsUndoRedoTextBox
Imports LibLorbetoWin.cThesRunner
Imports LibLorbetoWin.cTreeUtilities
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.modShowError
Imports LibLorbetoWin.PeldaTor
Imports LibYW7
Imports yWriter7.YWSubs.modSubs

Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the chapter entry in cmbChapter whose ID matches and copies in the project's current
    ''' title. Changing a property on an item object does not notify the combo box, so it is
    ''' repainted explicitly afterwards.
    ''' </summary>
    Private Sub SavedChapter(ID As Integer)
        Try
            Dim cboItm As clsComboItem

            For Each cboItm In cmbChapter.Items
                If cboItm.ID = ID Then
                    cboItm.Title = cProject.ChapterByID(ID).Title
                    Exit For
                End If
            Next
            cmbChapter.Refresh()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the known-character highlighting if enabled, rebuilds the viewpoint combo, then
    ''' updates the character's row in the full list and, when present, in the scene list. Rows are
    ''' keyed by the ID as a string, and in the full list column 1 holds the full name.
    ''' </summary>
    Private Sub SavedChar(ID As Integer)
        Try
            If MarkKnownCharacters Then HighlightCharLocItems()
            FillVPCombo(True)

            Dim Chr As clsCharacter
            Chr = cProject.CharByID(ID)
            ' The row is expected to exist in the full list; a missing key throws and is logged by
            ' the Catch below.
            ListCharAll.Items(ID.ToString).Text = Chr.Title

            ListCharAll.Items(ID.ToString).Subitems(1).Text = Chr.FullName

            ListCharAll.RedrawBody()
            If ListCharUsed.Items.ContainsKey(ID.ToString) Then
                ListCharUsed.Items(ID.ToString).Text = Chr.Title
                ListCharUsed.RedrawBody()
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as SavedChar for locations: the full list is always updated, the scene list
    ''' only when it contains this ID.
    ''' </summary>
    Private Sub SavedLocation(ID As Integer)
        Try
            Dim Loc As clsLocation
            Loc = cProject.LocationByID(ID)

            ListLocAll.Items(ID.ToString).Text = Loc.Title
            ListLocAll.RedrawBody()

            If ListLocUsed.Items.ContainsKey(ID.ToString) Then
                ListLocUsed.Items(ID.ToString).Text = Loc.Title
                ListLocUsed.RedrawBody()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Updates the item's title in the full list and, if the scene uses it, in the scene list, then
    ''' repaints both.
    ''' </summary>
    Private Sub SavedItem(ID As Integer)
        Try
            Dim Itm As clsItem
            Itm = cProject.ItemByID(ID)
            ListItemsAll.Items(ID.ToString).Text = Itm.Title
            ListItemsAll.RedrawBody()

            If ListItemsUsed.Items.ContainsKey(ID.ToString) Then
                ListItemsUsed.Items(ID.ToString).Text = Itm.Title
            End If
            ListItemsUsed.RedrawBody()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Only queues the update; the lists and dictionaries are refreshed later, when ProcessQueue is
    ''' called.
    ''' </summary>
    Private Sub cProject_DidSomething(Update As IProjectUpdate) Handles cProject.DidSomething
        colUpdateQ.Add(Update)
    End Sub

    ''' <summary>
    ''' Applies every queued update in arrival order, then empties the queue so no update is applied
    ''' twice. Character, item and location updates also re-add those names to the custom
    ''' dictionary, once per update, so three edits to characters rebuild that part three times.
    ''' </summary>
    Public Sub ProcessQueue()
        For Each Update As ProjectUpdate In colUpdateQ

            Select Case Update.ToWhat
                Case eRecord.Chapter
                    ChapterEvent(Update)

                Case eRecord.Character
                    CharacterEvent(Update)
                    AddCharsToCustomDictionary()
                Case eRecord.Item
                    ItemEvent(Update)
                    AddItemsToCustomDictionary()

                Case eRecord.Location
                    LocationEvent(Update)
                    AddLocationsToCustomDictionary()

                Case eRecord.Scene
                    SceneEvent(Update)
            End Select
        Next
        colUpdateQ.Clear()
    End Sub


    ''' <summary>
    ''' Edits and sorts only retitle the combo entry; additions and deletions both go through
    ''' AddedNewChapter.
    ''' </summary>
    Private Sub ChapterEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Edited, eDidWhat.Sorted
                SavedChapter(Update.ID)

            Case eDidWhat.Added, eDidWhat.Deleted
                AddedNewChapter(Update.ID)
        End Select
    End Sub



    ''' <summary>
    ''' Deletions are handled by the same routine as edits; only additions use AddedNewScene.
    ''' </summary>
    Private Sub SceneEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Edited, eDidWhat.Sorted
                SavedScene(Update.ID)

            Case eDidWhat.Deleted
                SavedScene(Update.ID)

            Case eDidWhat.Added
                AddedNewScene(Update.ID)
        End Select

    End Sub

    ''' <summary>
    ''' A deleted item can no longer be looked up by ID, so both the current scene's lists and the
    ''' full lists are rebuilt instead of patching a single row.
    ''' </summary>
    Private Sub ItemEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Edited, eDidWhat.Sorted
                SavedItem(Update.ID)

            Case eDidWhat.Deleted
                FillThingsInSceneLists(LocalScID)
                FillAllThingsLists()

            Case eDidWhat.Added
                AddedNewItem(Update.ID)

        End Select
    End Sub

    Private Sub CharacterEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Edited, eDidWhat.Sorted
                SavedChar(Update.ID)

            Case eDidWhat.Deleted
                FillThingsInSceneLists(LocalScID)
                FillAllThingsLists()

            Case eDidWhat.Added
                AddedNewChar(Update.ID)

        End Select
    End Sub

    Private Sub LocationEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Edited, eDidWhat.Sorted
                SavedLocation(Update.ID)

            Case eDidWhat.Deleted
                FillThingsInSceneLists(LocalScID)
                FillAllThingsLists()

            Case eDidWhat.Added
                AddedNewLocation(Update.ID)

        End Select
    End Sub

    ''' <summary>
    ''' Lets the user pick an image, shows it, and sets the tab icon to show whether the scene has
    ''' an image file.
    ''' </summary>
    Private Sub cmdSelectImage_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSelectImage.Click
        Try
            Dim file As String = SelectAndCopyImage(cProject)
            ' An empty result means nothing was chosen, so the current image stays.
            If file <> "" Then
                txtImageFile.Text = file
                DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, tabImage)
            End If
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' Runs even when selection failed, so the tab icon always matches what is in txtImageFile.
        If txtImageFile.Text.Trim = "" Then
            tabImage.ImageKey = ""
        Else
            tabImage.ImageKey = "yw_Art_16.ico"
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole text to apply one foreground colour, then resets the selection to the
    ''' start. Wrapped in BeforeChanges/AfterChanges so the caret position is put back afterwards.
    ''' </summary>
    Private Sub SetForeColour(Colour As Color)
        Try

            BeforeChanges()
            txtMain.Select(0, txtMain.Text.Length)
            txtMain.SelectionColor = Colour
            SetBackcolour()

            txtMain.Select(0, 0)
            AfterChanges(False)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Resets text in the spelling colour through an RTF round trip; Force is True so the change
    ''' nesting is fully unwound and the caret restored, then PickTheme is raised.
    ''' </summary>
    Private Sub SetSpellCheckColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetSpellCheckColourToolStripMenuItem.Click
        Try
            BeforeChanges()
            txtMain.Rtf = modResetColours.ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Spelling))
            AfterChanges(True)
            RaiseEvent PickTheme()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' After a theme change the body text is recoloured first, then spelling marks and
    ''' character/location/item highlights are redrawn on top of it.
    ''' </summary>
    Public Sub AfterThemeChange()
        Try
            SetForeColour(cTheme.Colour(ColourNames.EditorFG))
            SpellCheck(False)
            HighlightCharLocItems()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' ChangeStack works as a nesting depth: only the outermost call stores the caret position and
    ''' suspends layout. SuppressSnapshot is pushed on every call and popped once per AfterChanges.
    ''' </summary>
    Private Sub BeforeChanges()
        Try
            SuppressSnapshot.Push(True)

            If ChangeStack.Count = 0 Then
                StorePos()

                txtMain.SuspendLayout()
            End If
            ChangeStack.Push(True)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pops one level and, when the depth reaches zero, restores the caret and resumes layout.
    ''' Force clears all levels first. Example: after two BeforeChanges the depth is 2;
    ''' AfterChanges(False) leaves 1 with no restore, a second call reaches 0 and restores, whereas
    ''' AfterChanges(True) at depth 2 restores at once.
    ''' </summary>
    Private Sub AfterChanges(Force As Boolean)
        Try

            If Force Then ChangeStack.Clear()
            If ChangeStack.Count > 0 Then ChangeStack.Pop()


            If ChangeStack.Count = 0 Then
                RestorePos()
                txtMain.ResumeLayout()
            End If
            If SuppressSnapshot.Count > 0 Then SuppressSnapshot.Pop()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SetCharacterHighlightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetCharacterHighlightToolStripMenuItem.Click
        Try
            BeforeChanges()
            txtMain.Rtf = modResetColours.ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Characters))
            AfterChanges(True)
            RaiseEvent PickTheme()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub SetLocationsColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetLocationsColourToolStripMenuItem.Click
        Try
            BeforeChanges()
            txtMain.Rtf = modResetColours.ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Locations))
            AfterChanges(True)
            RaiseEvent PickTheme()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub SetItemsColourToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetItemsColourToolStripMenuItem.Click
        Try
            BeforeChanges()
            txtMain.Rtf = modResetColours.ResetSpecificTextColour(cRTF, txtMain.Rtf, cTheme.Colour(ColourNames.Items))
            AfterChanges(True)
            RaiseEvent PickTheme()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Asks for an indent between 0 and 50; Cancel gives an empty string and leaves everything
    ''' unchanged. Text that is not numeric throws on CDbl and is logged.
    ''' </summary>
    Private Sub SetParagraphIndentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetParagraphIndentToolStripMenuItem.Click
        Try
            Dim sIndent As String = InputBox("Enter the indent (0-50)", "", CurrentIndent)
            If sIndent = "" Then Exit Sub
            If Not (CDbl(sIndent) >= 0 And CDbl(sIndent) <= 50) Then Exit Sub
            ' CInt rounds a fractional entry, so 12.6 is stored as 13.
            CurrentIndent = CInt(sIndent)
            cSettings.sSet("EditorIndent", CurrentIndent)

            ' The indent is applied to a hidden copy of the RTF and the result copied back, so
            ' txtMain is updated in one step.
            TBHidden.Rtf = txtMain.Rtf
            SetIndent(TBHidden)
            CopyTextBoxToMain(TBHidden)
            RaiseEvent EditorDidSomething(New EditorChangedSettingsEvent(LocalScID))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Disables read-aloud when speech is unavailable; if the check itself throws, the speech
    ''' buttons are hidden instead. The lists are set up in either case.
    ''' </summary>
    Private Sub frmEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If Not SpeechAvailable() Then
                tsbReadAloud.Enabled = False
                tsbReadAloud.ToolTipText = "Speech runtimes not found"
                tsbSetupSpeech.Visible = False
            End If
        Catch ex As Exception
            tsbReadAloud.Visible = False
            tsbSetupSpeech.Visible = False
            tsbSetupSpeech.Visible = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try


        SetupLists()


    End Sub

    ''' <summary>
    ''' Prepares the three scene lists and the three full project lists for items, locations and
    ''' characters.
    ''' </summary>
    Private Sub SetupLists()
        SetupSceneContainsItemsList(ListItemsUsed, False)
        SetupSceneContainsLocList(ListLocUsed, False)
        SetupSceneContainsCharList(ListCharUsed, False)

        SetupAllItemsList(ListItemsAll, False)
        SetupAllLocList(ListLocAll, False)
        SetupAllCharList(ListCharAll, False)
    End Sub

    ''' <summary>
    ''' Flips the stored setting to the opposite of the current checkmark, applies it, and tells
    ''' listeners that editor settings changed.
    ''' </summary>
    Private Sub UseRightctrlForDBCSEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UseRightctrlForDBCSEntryToolStripMenuItem.Click
        If UseRightctrlForDBCSEntryToolStripMenuItem.Checked Then
            cSettings.sSet("UseRightctrlForDBCSEntry", False)
        Else
            cSettings.sSet("UseRightctrlForDBCSEntry", True)
        End If
        SetControlKeyUsage()

        RaiseEvent EditorDidSomething(New EditorChangedSettingsEvent(LocalScID))
    End Sub

    ''' <summary>
    ''' The checkmark follows the stored setting, and UseRightControl is set to its opposite: with
    ''' the setting True it becomes False.
    ''' </summary>
    Private Sub SetControlKeyUsage()
        If cSettings.sGet("UseRightctrlForDBCSEntry", False) Then
            UseRightctrlForDBCSEntryToolStripMenuItem.Checked = True
            UseRightControl = False
        Else
            UseRightctrlForDBCSEntryToolStripMenuItem.Checked = False
            UseRightControl = True
        End If
    End Sub

    ''' <summary>
    ''' Toggles plain full screen: if this mode is already checked it returns to the normal window,
    ''' otherwise it enters full screen and checks the item.
    ''' </summary>
    Private Sub MaximiseMinimiseTextEditorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FullScreenEditorToolStripMenu.Click

        ResetFullScreenCheckmarks(eWindowStyle.Maximised)

        If FullScreenEditorToolStripMenu.Checked Then
            NormalEditorWindow()
            FullScreenEditorToolStripMenu.Checked = False
            Exit Sub
        End If

        FullScreenEditor(eWindowStyle.Maximised)

        FullScreenEditorToolStripMenu.Checked = True

    End Sub

    ''' <summary>
    ''' Undoes FullScreenEditor: shows the menu, panels and status strip again, restores a sizable
    ''' border and normal window state, puts txtMain back in TabContent and re-enables the lookup
    ''' menus.
    ''' </summary>
    Private Sub NormalEditorWindow()
        Me.SuspendLayout()

        Try
            Try
                ' Setting AllowTransparency can throw, so that failure is ignored and the rest of
                ' the layout is still restored.
                Me.AllowTransparency = False
            Catch ex As Exception
            End Try
            ResetFullScreenCheckmarks(eWindowStyle.None)
            HideFullScreenMargins()
            Me.BackColor = SystemColors.Control

            MainMenu1.Visible = True
            Panel2.Visible = True
            TableChapterSceneSelect.Visible = True
            StatusStrip1.Visible = True

            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            Me.WindowState = FormWindowState.Normal
            txtMain.Parent = TabContent
            txtMain.Dock = System.Windows.Forms.DockStyle.Fill

            txtMain.BringToFront()
            SetupDescTab()
            ' Docking is cleared and set again so the description box is laid out afresh to fill
            ' the parent that SetupDescTab gave it.
            txtDesc.Dock = System.Windows.Forms.DockStyle.None
            txtDesc.Dock = System.Windows.Forms.DockStyle.Fill
            ctxThesLookup.Enabled = True
            ctxDictLookup.Enabled = True
            Me.TopMost = False


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        Me.ResumeLayout()
        ' Lets pending paint and layout messages run so the switch appears at once.
        cDelay.DoEvents()

    End Sub

    ''' <summary>
    ''' Hides everything except the text, removes the border and reparents txtMain (and txtDesc when
    ''' shown) onto the form itself. Layout is suspended for the whole rearrangement.
    ''' </summary>
    Private Sub FullScreenEditor(eStyle As eWindowStyle)
        Me.SuspendLayout()
        Try

            MainMenu1.Visible = False
            TableChapterSceneSelect.Visible = False
            Panel2.Visible = False
            StatusStrip1.Visible = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None

            ' The description box is docked at the bottom before txtMain fills the rest, so the
            ' two do not overlap.
            If WithDescription Then
                txtDesc.Parent = Me
                txtDesc.Dock = DockStyle.Bottom
                txtDesc.BringToFront()

            End If

            txtMain.Parent = Me
            txtMain.Dock = DockStyle.Fill

            Select Case eStyle
                Case eWindowStyle.Maximised
                    Me.WindowState = FormWindowState.Maximized
                    HideFullScreenMargins()
                    ' TopMost keeps the borderless window above others until NormalEditorWindow
                    ' clears it.
                    Me.TopMost = True

                ' The margins are sized from the maximised form: each side takes a quarter of the
                ' width and top and bottom a fifteenth of the height. Example: 1600 by 900 gives
                ' 400 pixel sides, leaving 800 for text, and 60 pixel top and bottom.
                Case eWindowStyle.MaximisedWithMargins

                    Me.WindowState = FormWindowState.Maximized
                    MALeft.Parent = Me
                    MALeft.Dock = DockStyle.Left
                    MALeft.Width = Me.Width / 4
                    MALeft.BringToFront()
                    MALeft.ContextMenuStrip = ctxRC
                    MARight.Parent = Me
                    MARight.Dock = DockStyle.Right
                    MARight.Width = Me.Width / 4
                    MARight.BringToFront()
                    MARight.ContextMenuStrip = ctxRC
                    MATop.Parent = Me
                    MATop.Dock = DockStyle.Top
                    MATop.Height = Me.Height / 15
                    MATop.BringToFront()
                    MATop.ContextMenuStrip = ctxRC
                    MABottom.Parent = Me
                    MABottom.Dock = DockStyle.Bottom
                    MABottom.Height = Me.Height / 15
                    MABottom.BringToFront()
                    MABottom.ContextMenuStrip = ctxRC


                    SetMarginBackcolor()
                    MALeft.Visible = True
                    MARight.Visible = True
                    MATop.Visible = True
                    MABottom.Visible = True

                    Me.BackColor = SystemColors.Control
                    Me.TopMost = True

            End Select
            ' Thesaurus and dictionary lookups are turned off while full screen, and turned back
            ' on by NormalEditorWindow.
            ctxThesLookup.Enabled = False
            ctxDictLookup.Enabled = False

            ' Brought to the front last so txtMain takes the space left between the docked margins
            ' and description.
            txtMain.BringToFront()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        Me.ResumeLayout()
        cDelay.DoEvents()

    End Sub

    ''' <summary>
    ''' Flips the stored font bar setting against the current checkmark, re-reads it to update the
    ''' UI, and notifies listeners.
    ''' </summary>
    Private Sub HideFontBarToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles HideFontBarToolStripMenuItem1.Click
        If HideFontBarToolStripMenuItem1.Checked Then
            cSettings.sSet("HideFontBar", False)
        Else
            cSettings.sSet("HideFontBar", True)
        End If
        ReadFontBarSetting()
        RaiseEvent EditorDidSomething(New EditorChangedSettingsEvent(LocalScID))

    End Sub

    ''' <summary>
    ''' Toggles full screen with margins in the same way as the plain full-screen item.
    ''' </summary>
    Private Sub FullScreenEditorWithMarginsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FullScreenEditorWithMarginsToolStripMenuItem.Click
        ResetFullScreenCheckmarks(eWindowStyle.MaximisedWithMargins)
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Then
            NormalEditorWindow()
            FullScreenEditorWithMarginsToolStripMenuItem.Checked = False
            Exit Sub
        End If

        FullScreenEditor(eWindowStyle.MaximisedWithMargins)

        FullScreenEditorWithMarginsToolStripMenuItem.Checked = True

    End Sub

    ''' <summary>
    ''' Hides the four margin panels; used both when leaving full screen and for plain full screen.
    ''' </summary>
    Private Sub HideFullScreenMargins()
        Try
            MATop.Visible = False
            MABottom.Visible = False
            MALeft.Visible = False
            MARight.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The margin colour is derived from the editor background through DimOrBrighten with an amount
    ''' of 20, so it follows the current theme.
    ''' </summary>
    Private Sub SetMarginBackcolor()
        Try

            Dim col As Color = DimOrBrighten(cTheme.Colour(ColourNames.EditorBG), 20)

            MALeft.BackColor = col
            MARight.BackColor = col
            MATop.BackColor = col
            MABottom.BackColor = col


        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtCharDesc_TextChanged(sender As Object, e As EventArgs) Handles txtCharDesc.TextChanged

    End Sub

    Private Sub ManualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualToolStripMenuItem.Click
        Try
            cHelp.ShowHelp()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Acts as a toggle: stops speech if it is running, otherwise starts reading.
    ''' </summary>
    Private Sub tsbReadAloud_Click(sender As Object, e As EventArgs) Handles tsbReadAloud.Click
        Try
            If Talking Then
                StopTalking()
            Else
                StartTalking()

            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())

        End Try
    End Sub


End Class
