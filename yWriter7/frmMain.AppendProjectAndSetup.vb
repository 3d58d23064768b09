Imports System.Windows.Forms
Imports LibLorbeto
Imports LibLorbetoControls
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports yWriter7.modExportImportDeclarations

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form Events"

#Region "Menu Events"


    ''' <summary>
    ''' Menu item - append a yWriter project to this one
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The e.</param>
    Private Sub AppendYWriter5ProjectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AppendYWriter5ProjectToolStripMenuItem.Click
        '26/04/2010 start
        Try
            Dim Filename As String
            If cProject.IsEmpty Then
                cLang.TransMsgBox("No project loaded - cannot append to it.")
                Exit Sub
            End If
            Filename = ""
            Filename = cFileSel.GetFile(MRUFolder(), "yWriter Project.yw7", "Append a yWriter Project", "yWriter Projects|*.yw7;*.yw6;*.yw5")
            If Filename = "" Then Exit Sub
            ' Folders are compared after adding a trailing slash, so "C:\a" and "C:\a\" match. Any
            ' project in the same folder is refused, not only the same file.
            If ((cFile.AddSlashIfMissing(cFile.PathOnly(Filename))) = (cFile.AddSlashIfMissing(cProject.ProjectPath()))) Then
                cLang.TransMsgBox("You can't add a project to itself!")
                Exit Sub
            End If
            ' The backup runs before the donor is loaded or anything is changed.
            DoCompleteBackup(True)
            'Load donor project
            Dim NewProject As New clsProject
            NewProject.LoadProjV7(Filename)
            Dim CharCollection As New Collection
            Dim ItemCollection As New Collection
            Dim LocCollection As New Collection
            Dim ScnCollection As New Collection
            Dim ChCollection As New Collection
            Dim theID As Integer
            cSubs.BusyMouse()
            'Load characters
            For Each donChar As clsCharacter In NewProject.Chars
                Dim nunique = True
                ' A donor entry with the same ID and the same title counts as one already present.
                ' It is not added and gets no mapping entry, so scene links to it keep that ID.
                If cProject.Chars.IDUsed(donChar.ID) AndAlso cProject.CharByID(donChar.ID).Title = donChar.Title Then nunique = False
                If nunique Then
                    Dim newChar As New clsCharacter()
                    ' Keep the donor's ID from before the add. Tags below holds the ID read after
                    ' AddChar, which gives an old-to-new map for the scene links.
                    newChar.ID = donChar.ID
                    newChar.Title = donChar.Title
                    ' A zero ID lets AddChar give the character a new ID, as for chapters below.
                    donChar.ID = 0
                    cProject.AddChar(donChar)
                    theID = donChar.ID
                    newChar.Tags = theID
                    ' Keyed by the donor's ID. Collection keys must be unique. A repeated ID
                    ' throws, and the merge stops in the Catch after part of the donor has been added.
                    CharCollection.Add(Item:=newChar, Key:=CStr(newChar.ID))
                End If
            Next
            'Load items
            For Each donItem As clsItem In NewProject.Items
                Dim nunique = True
                If cProject.Items.IDUsed(donItem.ID) AndAlso cProject.ItemByID(donItem.ID).Title = donItem.Title Then nunique = False
                If nunique Then
                    Dim NewItem As New clsItem
                    NewItem.ID = donItem.ID
                    NewItem.Title = donItem.Title
                    donItem.ID = 0
                    cProject.AddItem(donItem)
                    theID = donItem.ID
                    NewItem.Tags = theID
                    ItemCollection.Add(NewItem, CStr(NewItem.ID))
                End If
            Next
            'Load locations
            For Each donLoc As clsLocation In NewProject.Locations
                Dim nunique = True
                If cProject.Locations.IDUsed(donLoc.ID) AndAlso cProject.LocationByID(donLoc.ID).Title = donLoc.Title Then nunique = False
                If nunique Then
                    Dim NewLoc As New clsLocation
                    NewLoc.ID = donLoc.ID
                    NewLoc.Title = donLoc.Title
                    donLoc.ID = 0
                    cProject.AddLocation(donLoc)
                    theID = donLoc.ID
                    NewLoc.Tags = theID
                    LocCollection.Add(NewLoc, CStr(NewLoc.ID))
                End If
            Next
            'Add chapters to get new IDs
            For Each donChap As clsChapter In NewProject.Chapters
                Dim newChap As New clsChapter
                newChap.ID = donChap.ID
                newChap.Title = donChap.Title
                ' A zero ID lets AddChapter give the chapter a new ID. The old ID stays in
                ' newChap.ID and the new one goes into Tags.
                donChap.ID = 0
                cProject.AddChapter(donChap)
                theID = donChap.ID
                newChap.Tags = theID
                ChCollection.Add(newChap)
            Next
            UpdateChapterSortOrder(cProject)
            'Load scenes
            ' The new ID of a donor character, item or location, by its old ID; an ID with no
            ' entry (a record already present) stays as it is.
            Dim NewID = Function(Col As Collection, ID As Integer) If(Col.Contains(CStr(ID)), CInt(Col(CStr(ID)).Tags), ID)
            For Each donScene As clsScene In NewProject.Scenes

                'replace old character, item and location IDs with new ones. Each list is
                'rebuilt in its order (the first character is the viewpoint), so a new ID that
                'equals another record's old ID is not replaced again.
                Dim OldIDs() As Integer = donScene.CharIDs.ToArray
                donScene.RemoveAllChar()
                For Each ID As Integer In OldIDs
                    donScene.AddCharByID(NewID(CharCollection, ID))
                Next
                OldIDs = donScene.ItemIDs.ToArray
                donScene.RemoveAllItems()
                For Each ID As Integer In OldIDs
                    donScene.AddItemByID(NewID(ItemCollection, ID))
                Next
                OldIDs = donScene.LocIDs.ToArray
                donScene.RemoveAllLoc()
                For Each ID As Integer In OldIDs
                    donScene.AddLocationByID(NewID(LocCollection, ID))
                Next

                'add to Scenes collection with new ID
                Dim NewScene As New clsScene
                NewScene.ID = donScene.ID
                NewScene.Title = donScene.Title
                ' With no donor chapters, scenes go to the focused chapter, or else the first
                ' listed one. If the list is empty, the scene keeps its donor chapter ID.
                If ChCollection.Count = 0 Then 'Adding only a scene, no chapters
                    If Me.ChapterListItems() Then
                        If FocusedChapterID() > 0 Then
                            donScene.BelongsToChID = FocusedChapter().ID
                        Else
                            donScene.BelongsToChID = ChapterListItemID(0)
                        End If
                    End If

                Else
                    For Each ch As clsChapter In ChCollection
                        'replace old chapter ID with new one in case this is the chapter the scene belongs to
                        If donScene.BelongsToChID = ch.ID Then donScene.BelongsToChID = CInt(ch.Tags) : Exit For
                    Next
                End If

                ' Same approach as chapters: zero the ID so a new one is given, with the old ID
                ' kept in NewScene.ID.
                donScene.ID = 0
                If ChCollection.Count = 0 Then cProject.AddSceneToProjectAndChapter(donScene, donScene.BelongsToChID) Else cProject.Scenes.AddScene(donScene)
                theID = donScene.ID
                NewScene.Tags = theID 'handle new chapter IDs later
                ScnCollection.Add(NewScene)
            Next

            'handle chapter ID mismatches, also
            'add new scene IDs
            'This ensures that the new scenes don't go to the end of the chapter's sort order, when the chapter is the one
            'that is current (filtered to) when the user asks to append a project.
            Dim RestoreSorts = New Collection
            ' Rebuild each merged chapter's scene list in donor order. The chapter still lists the
            ' donor's old scene IDs, so each is looked up by NewScene.ID and re-added by its new
            ' ID in Tags. For example, old list 4, 2 with 4→31 and 2→30 becomes 31, 30. An old ID
            ' with no match in ScnCollection is dropped.
            For Each ch As clsChapter In ChCollection
                Dim CurCh = cProject.ChapterByID(CInt(ch.Tags))
                RestoreSorts.Clear()

                For i = 1 To CurCh.SceneCount
                    RestoreSorts.Add(CurCh.SceneIDByIndex(i))
                Next
                ' Clear whatever the chapter holds at this point, so the list is built exactly
                ' once, from the copy in RestoreSorts.
                CurCh.ClearScenes()
                While RestoreSorts.Count > 0

                    'find the correct new ID for the scene tag and add it
                    For Each nsc As clsScene In ScnCollection
                        ' Collection indexes start at 1. Remove(1) below shifts the next ID to the
                        ' front, so the loop always reads the head.
                        If CInt(RestoreSorts(1)) = nsc.ID Then
                            modChapterScenes.AddSceneToChapter(cProject, CurCh, CInt(nsc.Tags))
                            Exit For
                        End If
                    Next
                    RestoreSorts.Remove(1)
                End While
            Next
            NewProject = Nothing
            SaveProject(True)
            ProcessQueueIfIdle()

        Catch ex As Exception
            ' The early Exit Subs above leave before BusyMouse, so they need no NormalMouse. Every
            ' path after BusyMouse reaches NormalMouse below.
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        '26/04/2010 end

        cSubs.NormalMouse()

    End Sub

    ''' <summary>
    ''' Menu - export project
    ''' </summary>
    ''' <param name="Sender">The sender.</param>
    ''' <param name="e">The e.</param>
    Private Sub mnuExportProj_DropDownOpening(Sender As Object, e As EventArgs) Handles mnuExportProj.DropDownOpening
        ' The enabled state is checked each time the menu opens, so it follows a project being
        ' opened or closed.
        If cProject.IsEmpty Then
            cMenuSubs.DisableDropdownItems(mnuExportProj)
        Else
            cMenuSubs.EnableDropdownItems(mnuExportProj)
        End If
    End Sub

    ''' <summary>
    ''' Menu - exort data
    ''' </summary>
    ''' <param name="Sender">The sender.</param>
    ''' <param name="e">The e.</param>
    Private Sub mnuExportData_DropDownOpening(Sender As Object, e As EventArgs) Handles mnuExportData.DropDownOpening
        If cProject.IsEmpty Then
            cMenuSubs.DisableDropdownItems(mnuExportData)
        Else
            cMenuSubs.EnableDropdownItems(mnuExportData)
        End If
    End Sub

    ''' <summary>
    ''' Menu - backup function
    ''' </summary>
    ''' <param name="Sender">The sender.</param>
    ''' <param name="e">The e.</param>
    Private Sub mnuBackupMenu_DropDownOpening(Sender As Object, e As EventArgs) Handles mnuBackupMenu.DropDownOpening
        If cProject.IsEmpty Then
            cMenuSubs.DisableDropdownItems(mnuBackupMenu)
        Else
            cMenuSubs.EnableDropdownItems(mnuBackupMenu)
        End If
    End Sub

    ''' <summary>
    ''' Check if edit windows are open. If yes show them.
    ''' </summary>
    ''' <returns>True if editor open.</returns>
    Private Function EditorWindowsOpenWarning() As Boolean
        ' True tells the caller to stop; the editors are brought forward for the user to close.
        If Editing() Then
            EditorWindowsOpenWarning = True
            cLang.TransMsgBox("Please close all editor windows first.")
            ShowAllEditorWindows()
        Else
            EditorWindowsOpenWarning = False
        End If
    End Function


    ''' <summary>
    ''' menu - import data
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub ImportDataToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ImportDataToolStripMenuItem.DropDownOpening
        If cProject.IsEmpty Then
            cMenuSubs.DisableDropdownItems(ImportDataToolStripMenuItem)
        Else
            cMenuSubs.EnableDropdownItems(ImportDataToolStripMenuItem)
        End If
    End Sub

    ''' <summary>
    ''' Menu-help-tutorials-quickstart guide
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub QuickstartGuidePDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuickstartGuidePDFToolStripMenuItem.Click
        cWWW.WebSiteVisit("http://quickstart-guide.example/q")
    End Sub

#End Region
#End Region

#Region "Private Functions"

#Region "Setup"
    ''' <summary>
    ''' Setup the scene statuses the user chose.
    ''' </summary>
    Private Sub SetupStatusNames()
        Try
            ' Clear first so a repeated call does not add the items twice.
            ctxSetStatus.DropDownItems.Clear()
            Dim StatusMenu As ToolStripMenuItem
            ' Index 0 of StatusNames gets no menu item, and the first listed status starts
            ' checked.
            For j As Integer = 1 To StatusNames.Length - 1
                StatusMenu = New ToolStripMenuItem
                StatusMenu.Text = cLang.GetTranslation(StatusNames(j))
                ' Tag and Name carry the status index, because every item shares one click
                ' handler.
                StatusMenu.Tag = j
                StatusMenu.Name = CStr(j)
                ctxSetStatus.DropDownItems.Add(StatusMenu)
                AddHandler StatusMenu.Click, AddressOf Me.mnuStatus_Click
                If j = 1 Then
                    StatusMenu.Checked = True
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Setup the window size and position. Also set the main form splitters.
    ''' </summary>
    Private Sub SetupWindows()

        'REGISTRY SETTINGS Read last pos and size
        Try
            ' Each group is in its own Try, so a failing setting is logged and the rest still
            ' apply.
            cSettingsW.ReadWindowSettings("Main", Me, True)
            cSettingsW.ReadColumnSettings("MainChapSJ", SJLChapters)
            cSettingsW.ReadColumnSettings("MainScnSJ", SJLScenes)
            cSettingsW.ReadColumnSettings("MainProjItemSJ", SJLProjectItems)
            cSettingsW.ReadColumnSettings("MainProjCharSJ", SJLProjectChars)
            cSettingsW.ReadColumnSettings("MainProjNotesSJ", SJLProjectNotes)
            cSettingsW.ReadColumnSettings("MainProjLocSJ", SJLProjectLoc)
            cSettingsW.ReadColumnSettings("MainCharUsedSJ", SJLCharUsed)
            cSettingsW.ReadColumnSettings("MainCharAllSJ", SJLCharAll)
            cSettingsW.ReadColumnSettings("MainItemsUsedSJ", SJLItemsUsed)
            cSettingsW.ReadColumnSettings("MainItemsAllSJ", SJLItemsAll)
            cSettingsW.ReadColumnSettings("MainLocUsedSJ", SJLLocUsed)
            cSettingsW.ReadColumnSettings("MainLocAllSJ", SJLLocAll)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            SplitContainer1.Width = CInt(cSettings.sGet("Splitter1", Splitter1.Left))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            'Give min/max sizes for subwindows
            Dim intTemp As Integer
            intTemp = CInt(cSettings.sGet("TabSceneHeight", TabControlScene.Height))
            ' Keep the scene tab between 30% and 70% of the main tab height. For example, at a
            ' height of 600 it stays between 180 and 420.
            If intTemp < TabControlMain.Height * 0.3 Then
                TabControlScene.Height = CInt(TabControlMain.Height * 0.3)
            ElseIf intTemp > TabControlMain.Height * 0.7 Then
                TabControlScene.Height = CInt(TabControlMain.Height * 0.7)
            Else
                TabControlScene.Height = intTemp
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            Dim val As Integer = CInt(cSettings.sGet("ChapterDescHeight", txtChapterDesc.Height))
            ' The setting holds the description height, and the splitter distance measures the top
            ' panel, so it is Height minus val. The range is 15% to 85%. For example, at a height
            ' of 400 with val 20, the distance is 340, leaving 60 for the description.
            If val < SplitContainer1.Height * 0.15 Then
                SplitContainer1.SplitterDistance = CInt(SplitContainer1.Height - SplitContainer1.Height * 0.15)
            ElseIf val > SplitContainer1.Height * 0.85 Then
                SplitContainer1.SplitterDistance = CInt(SplitContainer1.Height - SplitContainer1.Height * 0.85)
            Else
                SplitContainer1.SplitterDistance = SplitContainer1.Height - val
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            Dim val As Integer = CInt(cSettings.sGet("NoteEditorHeight", txtNoteEditor.Height))
            If val < TabControlMain.Height * 0.3 Then
                txtNoteEditor.Height = CInt(TabControlMain.Height * 0.3)
            ElseIf val > TabControlMain.Height * 0.7 Then
                txtNoteEditor.Height = CInt(TabControlMain.Height * 0.7)
            Else
                txtNoteEditor.Height = val
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            Dim val As Integer = CInt(cSettings.sGet("CharDescHeight", txtCharDesc.Height))
            If val < TabControlMain.Height * 0.3 Then
                txtCharDesc.Height = CInt(TabControlMain.Height * 0.3)
            ElseIf val > TabControlMain.Height * 0.7 Then
                txtCharDesc.Height = CInt(TabControlMain.Height * 0.7)
            Else
                txtCharDesc.Height = val
            End If
            ' Item and location descriptions always take the character description's height.
            txtItemDesc.Height = txtCharDesc.Height
            txtLocDesc.Height = txtCharDesc.Height
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Check if ebook and quit option. Load commandline file.
    ''' </summary>
    ''' <returns></returns>
    Private Function LoadFromCommandline() As Boolean
        ' The flags are reset before parsing, so only options on this command line take effect.
        LoadFromCommandline = False
        Dim pPath = ""
        GenEbookAndQuit = False
        GenWithNoUI = False
        GenPresetAndQuit = False
        Try
            If modMy.MyApplication.CommandLineArgs.Count > 0 Then
                ' The first argument is always taken as the project path, with quotes removed.
                pPath = modMy.MyApplication.CommandLineArgs(0)
                pPath = Replace(pPath, ascii_DblQuote, "")

                cLog.AddWarning("Commandline file: " & pPath, System.Reflection.MethodBase.GetCurrentMethod())
                ' The scan covers every argument, including the path. Matching is
                ' case-insensitive.
                For I = 0 To modMy.MyApplication.CommandLineArgs.Count - 1
                    cLog.AddWarning("Commandline " & I & ": " & modMy.MyApplication.CommandLineArgs(I), System.Reflection.MethodBase.GetCurrentMethod())
                    If modMy.MyApplication.CommandLineArgs(I).ToUpper = "/NOUI" Then
                        GenWithNoUI = True
                    End If
                    If modMy.MyApplication.CommandLineArgs(I).ToUpper = "/EBOOK" Then
                        GenEbookAndQuit = True
                        ' The profile name is the next argument. If /EBOOK comes last, the index
                        ' is out of range and the Catch runs, so the project is not loaded.
                        GenEbookProfileName = modMy.MyApplication.CommandLineArgs(I + 1)
                        GenEbookProfileName = Replace(GenEbookProfileName, ascii_DblQuote, "")
                    End If
                    If modMy.MyApplication.CommandLineArgs(I).ToUpper = "/PRESET" Then
                        GenPresetAndQuit = True
                        GenPresetName = modMy.MyApplication.CommandLineArgs(I + 1)
                        GenPresetName = Replace(GenPresetName, ascii_DblQuote, "")
                    End If
                Next
                If cFile.FileExists(pPath) Then
                    cLog.AddWarning("Loading from commandline: " & pPath, System.Reflection.MethodBase.GetCurrentMethod())
                    Splash.UpdateSplash("Loading " & cFile.FileOnly(pPath))
                    LoadProject(pPath, True)
                Else
                    cLog.AddAction(pPath & " not found. Could not load project")
                End If
                ' True means arguments were given, even when the file was not found.
                LoadFromCommandline = True
            End If
        Catch ex As Exception
            ' Re-enable the form so a failed command-line load does not leave the window unusable.
            Me.Enabled = True
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function
#End Region

#End Region
End Class
