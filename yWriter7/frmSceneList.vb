' Shows the project's scenes in a list view, chapter by chapter, with columns for status, action
' or reaction, word count, timing, viewpoint character, title and duration. From this list the
' user can change the status of selected scenes, print an HTML table, copy the rows to the
' clipboard, and move scenes between chapters by drag and drop. Project change notifications from
' DidSomething are held in colUpdateQ and applied only when ProcessQueue runs. ProcessQueue sends
' each update to a chapter, scene or character handler, which refreshes one row, renames viewpoint
' cells, or rebuilds the list with FillList. DraggingScenes and HighlightedScene carry drag state
' across DragStart and the ListScenes drag handlers.
Imports LibYW7
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.cColours
Imports LibYW7.modConst
Imports LibYW7.modFilteredScenesChapters
Imports LibYW7.modChapterScenes
Imports LibLorbetoWin.Globals.modGlobals
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Drawing.Point
Imports LibYW7.modLockUnlock

Friend Class frmSceneList

    ''' <summary>
    ''' Raised when the user closes the window; the form is hidden rather than disposed, so the same
    ''' instance can be shown again.
    ''' </summary>
    Public Event ClosedForm()
    Public Event MovedScenes()
    Public Event EditScene(ScID As Integer)

    Private cProject As clsProject

    ''' <summary>
    ''' These names are given to the status and viewpoint subitems in SceneToItem, so later code can
    ''' find those cells by key instead of by column position.
    ''' </summary>
    Private Const nameStatus As String = "STATUS"
    Private Const nameVPTitle As String = "VPTITLE"
    ''' <summary>
    ''' True only while DragStart's DoDragDrop call is running, so DragOver refuses any drag that
    ''' did not start in this list.
    ''' </summary>
    Private DraggingScenes As Boolean
    ''' <summary>
    ''' Last row rectangle highlighted during DragOver; DragDrop and DragLeave invalidate it to
    ''' erase the highlight.
    ''' </summary>
    Private HighlightedScene As Rectangle = New Rectangle(0, 0, 0, 0)
    ''' <summary>
    ''' Pending project updates, kept until ProcessQueue applies and clears them.
    ''' </summary>
    Private colUpdateQ As clsCollection(Of ProjectUpdate) = New clsCollection(Of ProjectUpdate)

    Public Sub New(ProjectClass As clsProject)
        InitializeComponent()
        cProject = ProjectClass
        ' Registered here and removed in DeleteHandlers when the project reports that it closed.
        AddHandler cProject.DidSomething, AddressOf cProject_DidSomething
    End Sub

    Private Sub DeleteHandlers()
        RemoveHandler cProject.DidSomething, AddressOf cProject_DidSomething
    End Sub

    ''' <summary>
    ''' Project-level events are handled at once: a Closed event unhooks the handler, stores the
    ''' layout and hides the form, and all other project events are dropped. Every other record type
    ''' is queued.
    ''' </summary>
    Private Sub cProject_DidSomething(Update As IProjectUpdate)
        If Update.ToWhat = eRecord.Project Then
            If Update.DidWhat = eDidWhat.Closed Then
                DeleteHandlers()
                SaveFormSettings()
                Hide()
            End If
            Exit Sub
        End If
        colUpdateQ.Add(Update, "", Nothing, Nothing)
    End Sub

    Public Sub ProcessQueue()

        ' Updates for record types other than chapter, character and scene are skipped. The queue
        ' is cleared only after the loop, so each update is applied once.
        For Each cUpdate As ProjectUpdate In colUpdateQ
            Select Case cUpdate.toWhat
                Case eRecord.Chapter
                    ChapterEvent(cUpdate)
                Case eRecord.Character
                    CharacterEvent(cUpdate)
                Case eRecord.Scene
                    SceneEvent(cUpdate)
            End Select
        Next
        colUpdateQ.Clear()
    End Sub

    Private Sub ChapterEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            ' Any chapter change rebuilds the whole list, since it can change which scenes show
            ' and in what order.
            Case eDidWhat.Created, eDidWhat.Updated, eDidWhat.Undo
                AddedNewChapter(Update.ID)
        End Select
    End Sub

    Private Sub SceneEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            ' An edited scene only needs its own row refreshed in place.
            Case eDidWhat.Updated, eDidWhat.Undo
                SavedScene(Update.ID)
            ' Created and Removed both rebuild the list, because a row must appear or disappear.
            Case eDidWhat.Created, eDidWhat.Removed
                AddedNewScene(Update.ID)
        End Select
    End Sub

    Private Sub CharacterEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            ' Character changes matter here only for the viewpoint column, so SavedChar updates
            ' just that cell.
            Case eDidWhat.Created, eDidWhat.Updated, eDidWhat.Undo
                SavedChar(Update.ID)
        End Select
    End Sub

    Private Sub cmdChangeSelected_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdChangeSelected.Click
        Try
            ' The combo is filled from StatusNames starting at index 1, so combo index 0 means
            ' status 1; for example, the third entry gives status 3.
            Dim newStatus = cmbStatus.SelectedIndex + 1
            For Each scItem As ListViewItem In ListScenes.SelectedItems
                With scItem
                    ' Rows already showing the chosen status text are skipped, so those scenes are
                    ' not saved again.
                    If .SubItems.Item(nameStatus).Text <> cmbStatus.Text Then
                        ' The item Name holds the scene ID as text, set in SceneToItem.
                        Dim s As Integer : s = Val(.Name)
                        Dim cScene As clsScene = cProject.SceneByID(s)
                        cScene.Status = newStatus
                        .SubItems.Item(nameStatus).Text = cmbStatus.Text
                        cScene.TriggerSaveEvent()
                    End If
                End With
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
        SaveFormSettings()
        Me.Hide()
        cDelay.DoEvents()
    End Sub

    Private Sub frmSceneList_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        Dim Index As Integer

        Try

            Icon = My.Resources.yWriter7ico

            ' Layout is read under the key "SceneList", the same key SaveFormSettings writes.
            cSettingsW.ReadWindowSettings("SceneList", Me, True)
            cSettingsW.ReadColumnSettings("SceneList", ListScenes)

            cFormFont.SetFormFont(Me, cUIFont.UIFont)

            If cLang.CurrentLanguage<>"English" Then
                Text = cLang.GetTranslation(Text)
                cLang.TranslateForm(Me)
            End If

            ' Starts at 1, skipping StatusNames(0); cmdChangeSelected relies on this offset.
            For Index = 1 To StatusNames.Length - 1
                cmbStatus.Items.Add(cLang.GetTranslation(StatusNames(Index)))
            Next Index
            cmbStatus.SelectedIndex = 0

            FillList()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub frmSceneList_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a user close is cancelled, and the form is hidden for reuse. Other close reasons
        ' let the form close normally.
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            eventArgs.Cancel = True
            SaveFormSettings()
            RaiseEvent ClosedForm()
            Hide()
            cDelay.DoEvents()
        End If
    End Sub

    Private Sub SaveFormSettings()
        cSettingsW.StoreColumnSettings("SceneList", ListScenes)
        cSettingsW.StoreWindowSettings("SceneList", Me)
    End Sub

    Private Sub ListScenes_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles ListScenes.DoubleClick
        Try
            If ListScenes.FocusedItem Is Nothing Then
                Exit Sub
            End If
            ' Tag holds the integer scene ID.
            Dim s As Integer = ListScenes.FocusedItem.Tag
            RaiseEvent EditScene(s)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds all rows. It remembers the focused scene ID, clears the list, and walks every
    ''' chapter's scenes from index 1 to SceneCount in order, then restores focus to the remembered
    ''' scene if it is still listed.
    ''' </summary>
    Public Sub FillList()
        Dim lsItem As ListViewItem, sID As String
        Try
            Dim ShowUnused As Boolean : ShowUnused = chkShowUnused.Checked
            If ListScenes.FocusedItem IsNot Nothing Then
                sID = ListScenes.FocusedItem.Tag
            Else
                sID = ""
            End If

            ListScenes.BeginUpdate()
            ListScenes.Items.Clear()

            For Each cChapter As clsChapter In AllChapters(cProject)
                ' When ShowUnused is off, a whole unused chapter is hidden, including any used
                ' scenes it contains.
                If cChapter.Unused = False Or (cChapter.Unused = True And ShowUnused = True) Then
                    For Index = 1 To cChapter.SceneCount
                        Dim cScene As clsScene : cScene = cProject.SceneByChIDAndIndex(cChapter.ID, Index)
                        If cScene.Unused = False Or (cScene.Unused = True And ShowUnused = True) Then
                            ' The item key is the scene ID as text, which lets ContainsKey,
                            ' Items.Item(sID) and UpdateItem find the row.
                            lsItem = ListScenes.Items.Add(CStr(cScene.ID), "", "")
                            SceneToItem(lsItem, cScene)
                        End If
                    Next
                End If
            Next

            If ListScenes.Items.Count > 0 Then
                ' The remembered scene may have been removed or filtered out; in that case no
                ' focus is restored.
                If ListScenes.Items.ContainsKey(sID) = False Then
                    sID = ""
                End If
                ListScenes.Items.Item(0).Selected = False
                If sID <> "" Then
                    'Only scroll to the edited item
                    ListScenes.FocusedItem = ListScenes.Items.Item(sID)
                    ' Scrolling to the last row first and then back to the focused row places the
                    ' focused row at the top of the view, not at its bottom edge.
                    ListScenes.EnsureVisible(ListScenes.Items.Count - 1)
                    ListScenes.FocusedItem.EnsureVisible()
                End If
            End If
            ListScenes.EndUpdate()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Items.Item returns Nothing for a scene that is not listed, such as a hidden unused one, so
    ''' no row is created for it.
    ''' </summary>
    Public Sub UpdateItem(ScID As Integer)
        Try
            Dim lvItem As ListViewItem = ListScenes.Items.Item(CStr(ScID))
            If lvItem IsNot Nothing Then SceneToItem(lvItem, cProject.SceneByID(ScID))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cells by position, so the designer column order must match: 0 chapter, 1 status, 2
    ''' A/R, 3 words, 4 to 6 date and time or day/hour/minute, 7 viewpoint, 8 title, 9 to 11
    ''' duration.
    ''' </summary>
    Private Sub SceneToItem(Item As ListViewItem, cScene As clsScene)
        Try

            Dim cCharacter As clsCharacter : cCharacter = cProject.CharByID(cScene.ViewPointID)

            Item.Text = cProject.ChapterByID(cScene.BelongsToChID).Title
            ' Pads new rows up to the column count so the indexed assignments below stay in range;
            ' rows being refreshed keep their existing cells.
            Do While Item.SubItems.Count < ListScenes.Columns.Count
                Item.SubItems.Add("")
            Loop

            Item.SubItems(1).Text = cLang.GetTranslation(StatusNames(cScene.Status))
            If cScene.Unused Then
                Item.ForeColor = cTheme.Colour(ColourNames.Unused)
            Else
                Item.ForeColor = cTheme.Colour(ColourNames.Scenes)
            End If
            Item.SubItems(1).Name = nameStatus

            If cScene.ReactionScene Then
                Item.SubItems(2).Text = "R"
            Else
                Item.SubItems(2).Text = "A"
            End If

            Item.SubItems(3).Text = CStr(cScene.Wordcount)
            ' In specific-date mode, column 4 holds the date, column 5 holds the time as HH:mm
            ' (for example 14:05), and column 6 is blank. Otherwise the day, hour and minute
            ' values fill columns 4 to 6.
            If cScene.SpecificDateMode = True Then
                Item.SubItems(4).Text = CStr(cScene.SpecificDateTime.Date)
                Item.SubItems(5).Text = Format(cScene.SpecificDateTime, "HH:mm")
                Item.SubItems(6).Text = ""
            Else
                Item.SubItems(4).Text = CStr(cScene.Day_Renamed)
                Item.SubItems(5).Text = CStr(cScene.Hour_Renamed)
                Item.SubItems(6).Text = CStr(cScene.Minute_Renamed)
            End If

            Item.SubItems(7).Text = cCharacter.Title
            Item.SubItems(7).Name = nameVPTitle
            Item.SubItems(8).Text = cScene.Title
            If cScene.Unused Then Item.SubItems(8).ForeColor = cColours.GreyInk Else Item.SubItems(8).ForeColor = SystemColors.WindowText

            Item.SubItems(9).Text = CStr(cScene.LastsDays)
            Item.SubItems(10).Text = CStr(cScene.LastsHours)
            Item.SubItems(11).Text = CStr(cScene.LastsMinutes)
            ' Both Name and Tag carry the ID: lookups parse Name with Val, while double-click,
            ' drag and SavedChar read Tag.
            Item.Name = cScene.ID.ToString
            Item.Tag = cScene.ID

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SavedScene(ID As Integer)
        UpdateItem(ID)
    End Sub

    Private Sub SavedChar(ID As Integer)
        Dim ScID As Integer
        Dim Char_Renamed As String
        Try
            ListScenes.BeginUpdate()

            ' Reads the new character title once, then checks every listed row and rewrites the
            ' viewpoint cell wherever that scene's viewpoint is this character.
            Char_Renamed = cProject.CharByID(ID).Title
            For Each lvitem As ListViewItem In ListScenes.Items
                ScID = lvitem.Tag
                If cProject.SceneByID(ScID).ViewPointID = ID Then
                    lvitem.SubItems(nameVPTitle).Text = Char_Renamed
                End If
            Next
            ListScenes.EndUpdate()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AddedNewChapter(ID As Integer)
        FillList()
    End Sub

    Private Sub AddedNewScene(ID As Integer)
        FillList()
    End Sub

    ''' <summary>
    ''' Builds an HTML table: a header row from the column titles, then one row per listed item in
    ''' list order, with each cell coloured by the scene's unused state. The file is created in the
    ''' project export folder and then shown.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        cSubs.BusyBGmouse()
        Try
            tssStatus.Text = ""
            Dim Rep As New clsReport("Scene List")
            Rep.AddTitle()
            Rep.AddCentered(cProject.Title & " by " & cProject.AuthorName)
            Rep.AddBR(2)
            Rep.SetTableBorder(1)
            Rep.SetTablePercentWidth(100)
            Rep.OpenTable("cellpadding=5")
            Rep.OpenRow("")
            For Index = 0 To ListScenes.Columns.Count - 1
                Rep.AddCell("<b>" & ListScenes.Columns(Index).Text & "</b>", Rep.Class_Header)
            Next
            Rep.CloseRow()
            Dim rowcount As Integer
            ' The @ in this template becomes "R, G, B". For example, an Unused theme colour of
            ' 128,128,128 gives color: rgb(128, 128, 128); used scenes get 0, 0, 0.
            Dim p1 = "<p style=" & ascii_DblQuote & "color: rgb(@);" & ascii_DblQuote & ">"
            Dim p2 = "</p>"
            Dim pStyleUnused = Replace(p1, "@", $"{cTheme.Colour(ColourNames.Unused).R}, {cTheme.Colour(ColourNames.Unused).G}, {cTheme.Colour(ColourNames.Unused).B}")
            Dim pStyleCantFind = Replace(p1, "@", "0, 0, 0")
            For Each cItem As ListViewItem In ListScenes.Items
                rowcount += 1
                ' Shows per-row progress in the status strip while the report is built.
                tssStatus.Text = $"Printing scene {rowcount}"
                Dim SceneID As Integer
                Dim pStyle As String
                Dim cScene As clsScene
                SceneID = Val(cItem.Name)
                cScene = cProject.SceneByID(SceneID)
                Rep.OpenRow("")
                If cScene.Unused Then pStyle = pStyleUnused Else pStyle = pStyleCantFind
                For Index = 0 To cItem.SubItems.Count - 1
                    Rep.AddCell($"{pStyle}{cItem.SubItems(Index).Text}{p2}", "")
                Next
                Rep.CloseRow()
            Next cItem

            Rep.CloseTable()
            Rep.AddFooter(App.Title)
            Rep.GenFilenameCreateAndShow(cProject.ExportFolder)
            tssStatus.Text = "Printing Complete"
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        cSubs.NormalMouse()
    End Sub

    Private Sub ListScenes_DragDrop(sender As Object, e As DragEventArgs) Handles ListScenes.DragDrop
        Try
            Dim NewPoint As Point
            Dim NewNode As ListViewItem
            With HighlightedScene
                If .Equals(Rectangle.Empty) = False Then
                    ListScenes.Invalidate(HighlightedScene)
                End If
            End With

            ' A drop counts only when the drag started in this list and the effect is Move.
            If DraggingScenes Then
                If e.Effect = DragDropEffects.Move Then
                DraggingScenes = False
                    Dim DragToChID As Integer
                    Dim DragFromChID As Integer
                    Dim DraggedScenes As String()
                    ' A string array of scene IDs, built by DragStart from the selected rows'
                    ' Tags.
                    DraggedScenes = CType(e.Data.GetData(DataFormats.StringFormat), String())
                    If DraggedScenes.Length = 0 Then Exit Sub
                    ' Drop coordinates arrive in screen space and must be converted to list
                    ' coordinates before the hit test.
                    NewPoint = ListScenes.PointToClient(New Point(e.X, e.Y))
                    Dim DragOnID As Integer
                    NewNode = ListScenes.GetItemAt(NewPoint.X, NewPoint.Y)
                    If NewNode Is Nothing Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    DragOnID = NewNode.Tag
                    cProject.SceneByID(DragOnID).MarkUpdated(Now)
                    DragToChID = cProject.SceneByID(DragOnID).BelongsToChID
                    If DragOnID <= 0 Then Exit Sub ' Don't add scene before "Chapter End"
                    ' Each dragged scene is removed from its own chapter and inserted before the
                    ' target scene, in selection order, so the moved scenes end up in sequence
                    ' just ahead of the target. The source chapter is saved inside the loop
                    ' because the dragged scenes can come from different chapters.
                    For i = 0 To DraggedScenes.Length - 1
                        Dim DragScID As Integer : DragScID = DraggedScenes(i)
                        DragFromChID = cProject.SceneByID(DragScID).BelongsToChID
                        RemoveSceneFromChapterSKIPTRASH(cProject, DragFromChID, DragScID, False)
                        cProject.ChapterByID(DragFromChID).Save()
                        InsertSceneBeforeID(cProject, DragToChID, DragScID, DragOnID)
                        cProject.SceneByID(DragScID).MarkUpdated(Now)
                    Next i
                    cProject.ChapterByID(DragToChID).Save()
                    cProject.ChapterByID(DragFromChID).Save()
                    ' Sets focus to the top row before the rebuild, so FillList restores the view
                    ' to that row rather than to the previously focused one.
                    ListScenes.FocusedItem = ListScenes.TopItem
                    FillList()
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListScenes_DragLeave(sender As Object, e As EventArgs) Handles ListScenes.DragLeave
        Try
            With HighlightedScene
                If .Equals(Rectangle.Empty) = False Then
                    ListScenes.Invalidate(HighlightedScene)
                End If
            End With
            DraggingScenes = False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListScenes_DragOver(sender As Object, e As DragEventArgs) Handles ListScenes.DragOver
        ' Refuses drags that did not start in this list.
        If Not DraggingScenes Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        e.Effect = DragDropEffects.Move
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) = True Then
            ' Highlights the row under the pointer and records its rectangle in HighlightedScene
            ' for later erasing.
            Dim LH As clsListItemHighlight = New clsListItemHighlight : e.Effect = DragDropEffects.Move
            LH.HighlightTarget(e, ListScenes, HighlightedScene)
        End If
    End Sub

    Private Sub ListScenes_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListScenes.ItemDrag
        ' Moving scenes is refused while any scene is locked by an open editor.
        If AnyScenesLocked(cProject) Then
            MsgBox("You can't move scenes around unless all editor windows are closed (including external)")
        Else
            DragStart()
        End If
    End Sub

    Private Sub DragStart(Optional ByVal Effect As System.Windows.Forms.DragDropEffects = DragDropEffects.Move)
        Try
            ' Sized to the selection count; each entry is a selected row's scene ID as text.
            Dim DraggedScenes(ListScenes.SelectedItems.Count - 1) As String
            Dim Index As Integer : Index = 0
            For Each itm As ListViewItem In ListScenes.SelectedItems
                Dim sID As String : sID = itm.Tag
                DraggedScenes(Index) = sID
                Index = Index + 1
            Next
            DraggingScenes = True
            ' DoDragDrop blocks until the drop finishes, so DraggingScenes stays true for DragOver
            ' and DragDrop and is reset afterwards.
            DoDragDrop(New DataObject(DataFormats.StringFormat, DraggedScenes), Effect)
            DraggingScenes = False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListScenes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListScenes.SelectedIndexChanged
    End Sub

    Private Sub chkShowUnused_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowUnused.CheckedChanged
        FillList()
    End Sub

    ''' <summary>
    ''' Copies every listed row, not just the selected ones, as one text line. Each cell is passed
    ''' through cText.AddDoubleQuotes and followed by a comma, and the line ends with "Unused" if
    ''' the scene or its chapter is unused, otherwise "--".
    ''' </summary>
    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        Dim sbuf = New System.Text.StringBuilder
        Dim sid As Integer
        Dim scene As clsScene
        For Each cItem As ListViewItem In ListScenes.Items
            sid = Val(cItem.Name)
            scene = cProject.SceneByID(sid)
            For ndex = 0 To cItem.SubItems.Count - 1
                sbuf.Append($"{cText.AddDoubleQuotes(cItem.SubItems(ndex).Text)},")
            Next
            If scene.Unused Or cProject.ChapterByID(scene.BelongsToChID).Unused Then
                sbuf.AppendLine("Unused")
            Else
                sbuf.AppendLine("--")
            End If
        Next
        Clipboard.Clear() ' Clear Clipboard
        Clipboard.SetText(sbuf.ToString)    ' Send selection to clipboard
    End Sub

End Class
