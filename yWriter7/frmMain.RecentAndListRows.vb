' Keeps the main form's recent-files menu, problem-word menu and scene and chapter list rows in
' step with the settings store and the open project. It also selects and shows scenes, passes
' update checks to Updater, and adds characters or locations to the current scene. AddToRecent
' rewrites the numbered "Recent" settings and then calls UpdateRecent, which rebuilds the menu
' from them and deletes entries that no longer point to usable files. The row fillers copy scene
' and chapter data from cProject into clsRow cells. The methods share form state such as
' CurrentScID, IgnoreFocusChange, CurrentSceneNeedsRefresh and RunOnExit.
Imports System.IO
Imports System.Reflection
Imports LibYW7
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibLorbetoControls
Imports LibLorbetoControls.CustomControls
Imports yWriter7.MainFormSubs

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' UpdateRecent reads slots 0 through MAXRECENT inclusive, which is 13 keys. AddToRecent scans
    ''' slots 0 to 36 and does not use this constant.
    ''' </summary>
    Private Const MAXRECENT As Integer = 12

#Region "Functions"
    ''' <summary>
    ''' When the new scene list is in use, an ID with no matching row key is only logged and nothing
    ''' changes. With the other list there is no such check, and the ID is stored and displayed
    ''' directly.
    ''' </summary>
    Private Sub SelectSceneAndShowByID(ScID As Integer)
        Try

            If UseNewSceneList Then
                ' Rows in SJLScenes are keyed by the scene ID written as text, and the same key is
                ' used for selecting and focusing below.
                If Not SJLScenes.Items.ContainsKey(ScID.ToString) Then
                    cLog.AddDebug($"Scene list does not contain ScID {ScID} so we can't display it.")
                    Return
                End If
            End If


            CurrentScID = ScID
            ' IgnoreFocusChange stays True while the selection moves and the scene is displayed.
            ' It is cleared on both the normal path and the exception path, so it never remains
            ' True after this method.
            IgnoreFocusChange = True
            If UseNewSceneList = True Then
                ' Deselecting first leaves the requested scene as the only selected row before it
                ' is focused and the body is repainted.
                SJLScenes.DeselectAllAndDefocus(False)
                SJLScenes.Items(ScID.ToString).Selected = True
                SJLScenes.FocusedItem = SJLScenes.Items(ScID.ToString)
                SJLScenes.RedrawBody()
            End If
            DisplayCurrentScene()
            IgnoreFocusChange = False
        Catch ex As Exception
            IgnoreFocusChange = False
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the scene list and repaints it; any error is logged rather than passed to the
    ''' caller.
    ''' </summary>
    Private Sub ClearSceneList()
        Try
            SJLScenes.Items.Clear()
            SJLScenes.RedrawBody()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region 'Functions

#Region "Updates"

    ''' <summary>
    ''' The Beta flag picks both links and the installer name. For example, a ProgName of "X" gives
    ''' "XBetaUpd.exe" for beta and "XUpd.exe" otherwise. DATAPATH, the running version and the
    ''' executable root are passed along with them.
    ''' </summary>
    Private Sub CheckForUpdate(SuppressForm As Boolean, Beta As Boolean)
        Dim VersionLink As String
        Dim DetailsLink As String
        Dim UpdateFilename As String
        VersionLink = cWWW.GenVersionLink(ProgName, Beta)
        DetailsLink = cWWW.GenDetailsLink(ProgName, Beta)
        If Beta Then
            UpdateFilename = $"{ProgName}BetaUpd.exe"
        Else
            UpdateFilename = $"{ProgName}Upd.exe"
        End If

        Updater.CheckForUpdate(SuppressForm, VersionLink, DetailsLink, UpdateFilename, DATAPATH,
            App.App.Version(), App.App.ExeRoot)
    End Sub

    ''' <summary>
    ''' Shows the new version in the status bar text.
    ''' </summary>
    Private Sub Updater_NewVersionAvailable(VersionString As String) Handles Updater.NewVersionAvailable
        tssStatus.Text = $"{VersionString} is available. Click here for details."
    End Sub

    Sub Updater_Finished() Handles Updater.Finished
        cLog.AddWarning($"Updater has finished.", MethodBase.GetCurrentMethod)
    End Sub

    Sub Updater_Status(Message As String) Handles Updater.Status
        tssStatus.Text = Message
    End Sub

    ''' <summary>
    ''' Only records the full path of the downloaded installer in RunOnExit; this handler does not
    ''' start it.
    ''' </summary>
    Sub Updater_InstallFile(SaveToFolder As String, UpdateFilename As String) Handles Updater.InstallFile
        RunOnExit = Path.Combine(SaveToFolder, UpdateFilename)
    End Sub

    ''' <summary>
    ''' Switches the scene tab control to page 0, then selects the match in txtBody by offset and
    ''' length.
    ''' </summary>
    Private Sub DisplaySearchResult(StringMatched As String, SearchLoc As Integer)
        Try
            If TabControlScene.SelectedIndex <> 0 Then
                TabControlScene.SelectedIndex = 0
            End If
            txtBody.Select(SearchLoc, StringMatched.Length)
            'Is the string displayed?
            If Not (txtBody.SelectedText = StringMatched) Then
                SearchLoc = txtBody.Find(StringMatched, SearchLoc, RichTextBoxFinds.MatchCase)
            End If
            txtBody.Focus()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region

#Region "Problem Words"
    ''' <summary>
    ''' Rebuilds the problem-word menu. The first item always opens the setup dialog and carries the
    ''' string tag "0".
    ''' </summary>
    Private Sub LoadUDW()
        Try
            Dim BadWord As String = ""
            mnuUD.DropDownItems.Clear()
            Dim i As Integer
            Dim mnu As New ToolStripMenuItem
            mnu.Text = "Edit problem words"
            mnu.Tag = "0"
            mnuUD.DropDownItems.Add(mnu)
            AddHandler mnu.Click, AddressOf mnuUDWSetup_Click
            ' Settings BadWord1 to BadWord30 are read, and blank ones are skipped. Each remaining
            ' word gets an item whose tag is its slot number as an Integer, so numbering can have
            ' gaps; if only BadWord3 is set, there is one search item tagged 3.
            For i = 1 To 30
                BadWord = cSettings.sGet("BadWord" & i, "")
                If BadWord <> "" Then
                    mnu = New ToolStripMenuItem
                    mnu.Text = "Search for '" & BadWord & "'"
                    mnu.Tag = i
                    mnuUD.DropDownItems.Add(mnu)
                    AddHandler mnu.Click, AddressOf mnuUDW_Click
                End If
            Next i
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is modal, so the menu is rebuilt only after it closes and then reflects any
    ''' edited words.
    ''' </summary>
    Private Sub mnuUDWSetup_Click(eventSender As Object, eventArgs As EventArgs)
        Call New frmProblemWords().ShowDialog()
        LoadUDW()
    End Sub
#End Region 'Problem Words

#Region "Recent"
    ''' <summary>
    ''' Records the file's folder as the MRU folder, then moves the file to the top of the numbered
    ''' recent list.
    ''' </summary>
    Private Sub AddToRecent(Filename As String)
        Try
            SetMRUFolder(cFile.PathOnly(Filename))
            Dim colRecent As Collection
            Dim RecentFile As String = ""
            Dim i As Integer
            Dim j As Integer
            Dim Entry As String = ""
            colRecent = New Collection
            ' Each key is deleted as it is read, and only non-blank, distinct entries are kept in
            ' their first-seen order. This ensures no stale keys stay past the new count within
            ' slots 0 to 36.
            For i = 0 To 36
                Entry = cSettings.sGet("Recent" & i, "")
                cSettings.DeleteSettingByName("Recent" & i)
                If Entry <> "" Then
                    For j = 1 To colRecent.Count
                        RecentFile = CStr(colRecent(j))
                        If RecentFile = Entry Then
                            Entry = ""
                            Exit For
                        End If
                    Next j
                    If Entry <> "" Then
                        colRecent.Add(Entry)
                    End If
                End If
            Next i
            If colRecent.Count = 0 Then
                colRecent.Add(Filename)
            Else
                ' Every copy of the new file is removed, walking backward so that Remove(j) does
                ' not shift items not yet visited.
                For j = colRecent.Count To 1 Step -1
                    RecentFile = CStr(colRecent(j))
                    If RecentFile = Filename Then
                        colRecent.Remove(j)
                    End If
                Next j
                ' Inserting before index 1 needs at least one existing item, so a list emptied by
                ' the removal gets a plain Add. Example: stored A, B, A, C and adding B gives the
                ' collected list A, B, C, then A, C, then B, A, C.
                If colRecent.Count = 0 Then
                    colRecent.Add(Filename)
                Else
                    colRecent.Add(Filename, , 1)
                End If
            End If
            ' The Collection is 1-based, so i - 1 writes consecutive keys from Recent0. The
            ' example above ends as Recent0=B, Recent1=A and Recent2=C.
            For i = 1 To colRecent.Count
                RecentFile = CStr(colRecent(i))
                If RecentFile <> "" Then
                    cSettings.sSet("Recent" & (i - 1), RecentFile)
                End If
            Next i
            UpdateRecent()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the Open Recent submenu from slots 0 to MAXRECENT. An entry is listed only if it is
    ''' non-blank, its lower-cased extension is in ValidYWExtensions and the file exists.
    ''' </summary>
    Private Sub UpdateRecent()
        Dim i As Integer, RecentCount As Integer
        Dim RecentFile As String = ""
        Try
            mnuOpenRecent.DropDownItems.Clear()
            For i = 0 To MAXRECENT
                RecentFile = cSettings.sGet("Recent" & i, "")
                Dim mnu As ToolStripMenuItem
                Dim Valid As Boolean = True
                If RecentFile = "" Then
                    Valid = False
                End If
                If Not ValidYWExtensions.Contains(cFile.ExtOnly(RecentFile).ToLower) Then
                    Valid = False
                End If
                If Not cFile.FileExists(RecentFile) Then
                    Valid = False
                End If
                If Valid Then
                    mnu = New ToolStripMenuItem
                    mnu.Tag = RecentFile
                    ' The tag keeps the full path for the click handler. The shown text joins
                    ' cFile.LastFolder of the file's folder with the bare file name.
                    mnu.Text = Path.Combine(cFile.LastFolder(cFile.PathOnly(RecentFile)), cFile.FileOnly(RecentFile))
                    mnuOpenRecent.DropDownItems.Add(mnu)
                    AddHandler mnu.Click, AddressOf mnuRecent_Click
                    RecentCount += 1
                Else
                    ' Invalid slots are deleted in place, which leaves gaps in the numbering until
                    ' the next AddToRecent rewrites the keys consecutively.
                    cSettings.DeleteSettingByName("Recent" & i)
                End If
            Next i
            ' The form is brought forward only when no editor windows are open.
            If Not Editing() Then
                Me.BringToFront()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region 'Recent

#Region "Detect"
    ''' <summary>
    ''' True when colEditors holds at least one entry; a failure is logged and treated as not
    ''' editing.
    ''' </summary>
    Private Function Editing() As Boolean
        Try
            If colEditors.Count > 0 Then Return True
            Return False
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' An Index of 0 reads the used-characters list, and any other value reads the full character
    ''' list. The result is the focused row's Name converted to an integer. It is -1 when nothing is
    ''' focused, and also when the conversion fails, because CharID is then never assigned.
    ''' </summary>
    Private Function SelectedCharID(Index As Integer) As Integer
        Dim CharID As Integer = -1
        Try
            Dim sl As SJList
            If Index = 0 Then
                sl = SJLCharUsed
            Else
                sl = SJLCharAll
            End If
            If sl.FocusedItem Is Nothing Then Return CharID
            CharID = CInt(sl.FocusedItem.Name())
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Return CharID
    End Function

#End Region 'Detection

#Region "Lists"
    Private Sub EditSelectedChapter()
        Try
            Dim ChID As Integer = FocusedChapterID()
            ' FocusedChapterID values of zero or below are treated as having no chapter to edit.
            If ChID <= 0 Then Return
            modEditChapter.EditChapter(cProject, ChID, 0)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Fills one scene row. Cells 0 to 11 hold the viewpoint name, word count, title, translated
    ''' status, R or A, tags, letter count, characters, locations, items, time and ID.
    ''' </summary>
    Private Function UpdateListItemFromSceneNew(oItem As clsRow, ScID As Integer, Redraw As Boolean) As Boolean
        Dim Success As Boolean = True
        Dim oScene As clsScene = cProject.SceneByID(ScID)
        Dim oChar As clsCharacter = cProject.CharByID(oScene.ViewPointID)
        ' Each group of cells has its own Try, so a failure in one group is logged and later
        ' groups still run. Any logged failure makes the method return False.
        Try
            ' The row is padded with empty cells up to the column count so that the indexed cells
            ' below exist.
            Do While oItem.Subitems.Count < SJLScenes.Columns.Count
                oItem.Subitems.Add(New clsCell, "", Nothing, Nothing)
            Loop
        Catch ex As Exception
            Success = False
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Try
            oItem.Text = oChar.Title
            oItem.Subitems(1).Text = CStr(oScene.Wordcount)
            oItem.Subitems(2).Text = oScene.Title
            oItem.Subitems(3).Text = cLang.GetTranslation(StatusNames(oScene.Status))
        Catch ex As Exception
            Success = False
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Try
            If oScene.ReactionScene Then
                oItem.Subitems(4).Text = "R"
            Else
                oItem.Subitems(4).Text = "A"
            End If
            oItem.Subitems(5).Text = oScene.Tags
        Catch ex As Exception
            Success = False
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Try
            If oScene.IsNote Then
                If oScene.Locked Then
                    oItem.ImageKey = "New_Ico_Lock_Sml"
                Else
                    oItem.ImageKey = "New_Ico_Note_Sml"
                    oItem.ForeColor = cTheme.Colour(ColourNames.Notes)
                End If
            ElseIf oScene.IsTodo Then
                If oScene.Locked Then
                    oItem.ImageKey = "New_Ico_Lock_Sml"
                Else
                    oItem.ImageKey = "New_Ico_Todo_Sml"
                    oItem.ForeColor = cTheme.Colour(ColourNames.Todo)
                End If
            ElseIf oScene.Unused Then
                If oScene.Locked Then
                    oItem.ImageKey = "New_Ico_Lock_Sml"
                Else
                    oItem.ImageKey = "New_Ico_Unused_Sml"
                    oItem.ForeColor = cTheme.Colour(ColourNames.Unused)
                End If
            Else
                oItem.ForeColor = cTheme.Colour(ColourNames.Scenes)
                If oScene.Locked Then
                    oItem.ImageKey = "New_Ico_Lock_Sml"
                Else
                    oItem.ImageKey = "New_Ico_Scene_Sml"
                End If
            End If
        Catch ex As Exception
            Success = False
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Try
            oItem.Subitems(6).Text = CStr(oScene.Lettercount())
            oItem.Subitems(7).Text = CharacterList(cProject, ScID, ", ")
            oItem.Subitems(8).Text = LocationList(cProject, ScID, ", ")
            oItem.Subitems(9).Text = ItemList(cProject, ScID, ", ")
            ' Without a specific date, the relative time is shown instead; day 2, hour 14, minute
            ' 5 gives "D:2 H:14 M:5".
            If oScene.SpecificDateMode Then
                oItem.Subitems(10).Text = CStr(oScene.SpecificDateTime)
            Else
                oItem.Subitems(10).Text = "D:" & oScene.Day_Renamed & " H:" & oScene.Hour_Renamed & " M:" & oScene.Minute_Renamed
            End If
            oItem.Subitems(11).Text = oScene.ID.ToString
        Catch ex As Exception
            Success = False
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Try
            ' The cut colour overrides the earlier colours when the scene or the chapter that owns
            ' it is being cut. A failure here is ignored and does not change Success.
            If Cutting AndAlso (IsBeingCut(Me, CuttingWhat.Scene, ScID) Or IsBeingCut(Me, CuttingWhat.Chapter, cProject.ChapterThatOwns(ScID).ID)) Then
                oItem.ForeColor = cTheme.Colour(ColourNames.Cutting)
            End If
        Catch ex As Exception
        End Try
        Try
            oItem.Tag = ScID.ToString
        Catch ex As Exception
            Success = False
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        ' Callers updating many rows can pass False and draw the grid once afterwards.
        If Redraw Then
            SJLScenes.DrawGrid()
        End If
        Return Success
    End Function

    ''' <summary>
    ''' Fills one chapter row: title, word count, scene count, progressive count and description. A
    ''' Nothing row is ignored.
    ''' </summary>
    Private Sub UpdateListItemFromChapterNew(oItem As clsRow, ChID As Integer)
        Try
            If oItem Is Nothing Then Return
            Dim oChapter As clsChapter = cProject.ChapterByID(ChID)
            Dim Desc As String = ""
            Dim Progressive As Integer, SceneTotal As Integer, Words As Integer
            ' The row's own font is preferred as the base for bolding, and the form font is used
            ' only when the row has none.
            Dim BaseFont As Font = Me.Font
            If oItem.RowFont IsNot Nothing Then
                BaseFont = oItem.RowFont
            End If
            Do While oItem.Subitems.Count < SJLChapters.Columns.Count
                oItem.Subitems.Add(New clsCell, "", Nothing, Nothing)
            Loop
            Words = ChapterWordcount(cProject, ChID, False)
            oItem.Subitems(1).Text = Words.ToString
            SceneTotal = oChapter.SceneCount
            oItem.Subitems(2).Text = SceneTotal.ToString
            Progressive = oChapter.ProgressiveCount
            oItem.Subitems(3).Text = Progressive.ToString
            ' A trailing space is added before the markers and trimmed afterwards. "Ch 1" with
            ' both flags becomes "Ch 1 #@", and with neither flag it becomes "Ch 1".
            Dim ChTitle As String = oChapter.Title & " "
            If oChapter.SuppressChapterBreak Then
                ChTitle &= "#"
            End If
            If oChapter.SuppressChapterTitle Then
                ChTitle &= "@"
            End If
            oItem.Text = ChTitle.Trim
            oItem.Tag = CStr(ChID)
            If oChapter.IsTrash Then
                oItem.ImageKey = "New_Ico_Trash_Sml"
                oItem.FG = cTheme.Colour(ColourNames.Trash)
            ElseIf oChapter.Type = ChapterOrSceneType.Notes Then
                oItem.ImageKey = "New_Ico_Note_Sml"
                oItem.FG = cTheme.Colour(ColourNames.Notes)
            ElseIf oChapter.Type = ChapterOrSceneType.Todo Then
                oItem.ImageKey = "New_Ico_Todo_Sml"
                oItem.FG = cTheme.Colour(ColourNames.Todo)
            ElseIf oChapter.Unused Then
                oItem.ImageKey = "New_Ico_Unused_Sml"
                oItem.FG = cTheme.Colour(ColourNames.Unused)
            Else
                oItem.ImageKey = "New_Ico_Chapter_Sml"
                oItem.FG = cTheme.Colour(ColourNames.Chapters)
            End If
            ' The cut check runs here without the Cutting guard that the scene rows use, and it
            ' overrides the type colour.
            If IsBeingCut(Me, CuttingWhat.Chapter, ChID) Then
                oItem.FG = cTheme.Colour(ColourNames.Cutting)
            End If
            ' Line breaks become spaces and double spaces are collapsed, then the text is cut to
            ' 60 characters plus " ...". A 75-character description shows as 64 characters.
            Desc = cText.CRLFToSpaces(oChapter.DescText)
            Desc = cText.RemoveDblSpaces(Desc)
            If Desc.Length > 60 Then
                Desc = Desc.Substring(0, 60) & " ..."
            End If
            oItem.Subitems(4).Text = Desc
            ' Section-start rows are made bold, and a new Font is built only when the current one
            ' is not already bold. Other rows with a non-regular font are reset to regular, and
            ' rows with no font are left alone. Font errors are ignored.
            Try
                If oChapter.SectionStart Then
                    If oItem.RowFont Is Nothing OrElse oItem.RowFont.Style <> FontStyle.Bold Then
                        oItem.RowFont = New Font(BaseFont, FontStyle.Bold)
                    End If
                ElseIf oItem.RowFont IsNot Nothing AndAlso oItem.RowFont.Style <> FontStyle.Regular Then
                    oItem.RowFont = New Font(oItem.RowFont, FontStyle.Regular)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region 'Lists

#Region "Edit Scenes"
    ''' <summary>
    ''' Needs a current scene, otherwise a translated message is shown. Character IDs come from each
    ''' selected row's Tag.
    ''' </summary>
    Private Sub AddCharToSelectedScene()
        Try

            Dim sl As frmListRecords
            Dim i As Integer
            Dim CharID As Integer
            Dim ScID As Integer

            ScID = CurrentScID
            If ScID <= 0 Then
                cLang.TransMsgBox("Select a scene first")
                Exit Sub
            End If

            sl = New frmListRecords(cProject, eRecord.Characters)
            If sl.ShowDialog(False, eRecord.Characters) = DialogResult.OK Then
                For i = 0 To sl.SJL.SelectedItems.Count - 1
                    CharID = CInt(sl.SJL.SelectedItems(i).Tag)
                    ' When the scene has no viewpoint, the first chosen character becomes it and
                    ' the focused scene row is redrawn from data. Later picks in the same loop are
                    ' added as ordinary characters unless they equal the viewpoint. Selecting 4
                    ' and then 7 makes 4 the viewpoint and adds 7.
                    If cProject.SceneByID(ScID).ViewPointID <= 0 Then
                        'use first char as viewpoint for the scene
                        cProject.SceneByID(ScID).SetViewpointByID(CharID)
                        UpdateListItemFromSceneNew(SJLScenes.FocusedRow, ScID, False)
                    Else
                        If CharID <> cProject.SceneByID(ScID).ViewPointID Then
                            'not in scene in buffer - add it
                            cProject.SceneByID(ScID).AddCharByID(CharID)
                        End If
                    End If
                Next i
                ' The refresh flag is set only when the dialog returns OK.
                CurrentSceneNeedsRefresh = True
            End If
            sl.Dispose()

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as adding characters, but location IDs are read from each selected row's Key, and
    ''' no viewpoint rule applies.
    ''' </summary>
    Private Sub AddLocationToSelectedScene()
        Try
            Dim sl As frmListRecords
            Dim i As Integer
            Dim LocID As Integer
            Dim ScID As Integer

            ScID = CurrentScID
            If ScID <= 0 Then
                cLang.TransMsgBox("Select a scene first")
                Exit Sub
            End If

            sl = New frmListRecords(cProject, eRecord.Locations)
            If sl.ShowDialog(False, eRecord.Locations) = DialogResult.OK Then
                For i = 0 To sl.SJL.SelectedItems.Count - 1
                    LocID = CInt(sl.SJL.SelectedItems(i).Key)
                    'Add this location
                    cProject.SceneByID(ScID).AddLocationByID(LocID)
                Next i
            End If
            sl.Dispose()

            ' This runs after the dialog closes whatever its result, so the current scene is
            ' flagged for refresh even when the dialog is cancelled.
            CurrentSceneNeedsRefresh = True

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region 'Edit Scenes


End Class
