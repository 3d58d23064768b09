' Handles drag and drop between the main form's lists, plus several export, section and note menu
' commands. Each ItemDrag handler records the dragged kind in DraggingWhat and hands the source
' list to DragHandler.StoreDraggingRows. The drop handlers read those rows back with
' ReadDraggingRows and then branch on DraggingWhat. Depending on the kind, they move scenes
' between chapters, reorder chapters or scenes, apply characters, items or locations to scenes, or
' import dropped files as new scenes. Refresh flags are set along the way, and ProcessQueueIfIdle
' runs once the drop has been handled.
Imports System.Reflection
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbetoWin.modShowError
Imports LibYW7
Imports LibYW7.modGlobals
Imports LibYW7.modSorting
Imports yWriter7.MainFormSubs.modMainCutPaste
Imports yWriter7.MainFormSubs.modMainDisplay

Partial Friend Class frmMain
    Inherits Form

#Region "Constants"
#End Region

#Region "Properties"

#Region "Controls"

#End Region

#Region "ySeriesControl"


#End Region

#Region "Variables"

#End Region

#End Region

#Region "Flags"

#End Region

#Region "Dragging"

    ''' <summary>
    ''' Handles a drop onto the chapter list; the chapter under the pointer is the target for every
    ''' branch. Scenes are moved into that chapter, and chapters are reordered around it.
    ''' Characters, items and locations are applied to every scene of the selected chapters. Any
    ''' other kind, including None from a drag-locked project, is only logged.
    ''' </summary>
    Private Sub HandleChapterDrop(sender As Object, e As DragEventArgs, effect As DragDropEffects)

        Dim ChID As Integer
        Dim Row As LibLorbetoControls.CustomControls.clsRow
        Dim dragRows As LibLorbetoControls.CustomControls.clsRow() = DragHandler.ReadDraggingRows()
        Dim dropSourceList As LibLorbetoControls.CustomControls.SJList = DragHandler.LocalSourceList
        Dim dragTarget As LibLorbetoControls.CustomControls.SJList = CType(sender, LibLorbetoControls.CustomControls.SJList)
        Dim RowChID As Integer

        'Get ID of row where the drop occurs
        Dim dropPoint As Point = SJLChapters.PointToClient(New Point(e.X, e.Y))
        Dim targetRow As LibLorbetoControls.CustomControls.clsRow = SJLChapters.GetItemAt(dropPoint.X, dropPoint.Y)

        If targetRow Is Nothing Then
            ' No row exists at the drop point
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        ' Row keys on the chapter list hold chapter IDs as text.
        ChID = CInt(targetRow.Key)

        If DraggingWhat = LibYW7.eRecord.Scene Then

            ' Each dragged scene is taken out of the chapter it currently belongs to and added to
            ' the target chapter. Its BelongsToChID is then rewritten to match, and it is stamped
            ' with the current time.
            For s As Integer = 0 To dragRows.Length - 1

                Dim dropScID As Integer = CInt(dragRows(s).Key)
                RowChID = cProject.SceneByID(dropScID).BelongsToChID

                'remove from old chapter
                modChapterScenes.RemoveSceneFromChapterSKIPTRASH(cProject, RowChID, dropScID, False)
                'add to new chapter
                modChapterScenes.AddSceneToChapter(cProject, ChID, dropScID)
                cProject.SceneByID(dropScID).BelongsToChID = ChID
                cProject.SceneByID(dropScID).MarkUpdated(Now)

            Next
            ' RowChID holds the old chapter of the last scene in the loop and stays 0 when nothing
            ' was dragged, so the refresh flags are set only when at least one scene moved onto a
            ' valid chapter.
            If RowChID > 0 And ChID > 0 Then

                ChapterListNeedsRefreshing = True
                SceneListNeedsRefill = True
                ProgressiveNeedsRecount = True

            End If
        ElseIf DraggingWhat = LibYW7.eRecord.Chapter Then
            If dragRows.Length > 0 Then
                Dim firstDraggedChID As Integer = CInt(dragRows(0).Key)
                ' Direction is judged from the first dragged chapter alone. If it sits at index 2
                ' and the target at index 5, the loop runs from the last dragged row back to the
                ' first; otherwise it runs first to last. Every call passes the same target
                ' chapter ID.
                If cProject.ChapterIndex(firstDraggedChID) < cProject.ChapterIndex(ChID) Then
                    'moving down one chapter
                    For r As Integer = dragRows.Length - 1 To 0 Step -1
                        RowChID = CInt(dragRows(r).Key)
                        cProject.Chapters.ChangeSortOrder(RowChID, ChID)
                    Next
                Else
                    'moving up one chapter
                    For r As Integer = 0 To dragRows.Length - 1
                        RowChID = CInt(dragRows(r).Key)
                        cProject.Chapters.ChangeSortOrder(RowChID, ChID)
                    Next
                End If
                ' Once all sort orders have been changed, the chapters are re-sorted and the list
                ' is flagged for a full refill.
                ResortChapters(cProject)
                ChapterListNeedsRefill = True
            End If
        ElseIf DraggingWhat = LibYW7.eRecord.Character Or DraggingWhat = LibYW7.eRecord.Item Or DraggingWhat = LibYW7.eRecord.Location Then
            ' Despite its name, the collection gathers scene IDs: every scene of every selected
            ' chapter.
            Dim colChIDs As New LibLorbeto.clsCollection(Of Integer)
            ' Selecting the target row adds it to whatever is already selected, so
            ' GetSelectedChapterIDs includes the chapter under the pointer.
            SJLChapters.Items.Item(ChID.ToString).Selected = True
            For Each s As Integer In GetSelectedChapterIDs(Me)
                For Each scID As Integer In cProject.ChapterByID(s).SceneIDs
                    colChIDs.Add(scID)
                Next
            Next

            ApplyDropToScenes(colChIDs, dragRows)

        Else
            cLog.AddWarning("Attempt to drag/drop unknown data onto chapter list - failed", MethodBase.GetCurrentMethod())
        End If

        ' Runs the refreshes requested by the flags set above.
        ProcessQueueIfIdle()

    End Sub

    Private Sub SJLCharUsed_ItemDrag(sender As Object, e As DragEventArgs) Handles SJLCharUsed.ItemDrag
        Try

            ' Rows dragged from the used lists carry Character, Item or Location, which both drop
            ' handlers apply to scenes.
            DraggingWhat = LibYW7.eRecord.Character
            DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub SJLCharAll_ItemDrag(sender As Object, e As DragEventArgs) Handles SJLCharAll.ItemDrag

        Try

            ' Rows dragged from the all-items lists carry the list kinds. The chapter drop only
            ' logs a warning for these, and the scene drop has no branch for them.
            DraggingWhat = LibYW7.eRecord.CharacterList
            DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub SJLItemsAll_ItemDrag(sender As Object, e As DragEventArgs) Handles SJLItemsAll.ItemDrag
        Try
            DraggingWhat = LibYW7.eRecord.Itemlist
            DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub SJLLocAll_ItemDrag(sender As Object, e As DragEventArgs) Handles SJLLocAll.ItemDrag

        Try
            DraggingWhat = LibYW7.eRecord.LocationList
            DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub SJLItemsUsed_ItemDrag(sender As Object, e As DragEventArgs) Handles SJLItemsUsed.ItemDrag

        Try

            DraggingWhat = LibYW7.eRecord.Item
            DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub SJLLocUsed_ItemDrag(sender As Object, e As DragEventArgs) Handles SJLLocUsed.ItemDrag
        Try

            DraggingWhat = LibYW7.eRecord.Location
            DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub SJLChapters_ItemDrag(sender As Object, e As DragEventArgs) Handles SJLChapters.ItemDrag

        Try

            ' With drag operations disabled the kind is None, which the drops onto the lists ignore.
            DraggingWhat = If(cProject.DragLocked, LibYW7.eRecord.None, LibYW7.eRecord.Chapter)
            DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub


#End Region

#Region "SJL Scenes"

    Private Sub SJLScenes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SJLScenes.SelectedIndexChanged

        ' Skips the update while focus changes are being ignored, while Shift is held, or when
        ' more than one scene is selected, so only a single, settled selection drives the scene
        ' tab.
        If IgnoreFocusChange = True Or LibLorbetoWin.modMy.MyComputer.Keyboard.ShiftKeyDown Or SJLScenes.SelectedItems.Count > 1 Then Exit Sub
        cLog.AddIfTrue(EXTRALOGGING, MethodBase.GetCurrentMethod.Name)
        Try

            ' While the mouse is still held down the selection may be the start of a drag, so the
            ' scene tab is left alone.
            If MouseHeldOnSceneListNew = True Then
                cLog.AddIfTrue(EXTRALOGGING, "Mouse held down. Skipping.")
                Exit Sub
            End If

            CurrentScID = GetFocusedSceneId()
            UpdateSceneTab(CurrentScID)

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())

        End Try

    End Sub

    Private Sub SJLScenes_MouseClick(sender As Object, e As MouseEventArgs) Handles SJLScenes.MouseClick
        Dim m_ID As Integer

        ' -1 means no scene has focus.
        m_ID = GetFocusedSceneId()

        ' UpdatingSceneTab guards against re-entry while the tab is being filled. It is cleared
        ' after the Try, so an exception swallowed below cannot leave it set.
        If UpdatingSceneTab = True Then Exit Sub
        UpdatingSceneTab = True
        Try
            If m_ID <> -1 Then
                CurrentScID = m_ID

                UpdateSceneTab(CurrentScID)

            End If
        Catch ex As Exception
            'If we're dragging, then an exception is expected.
            'in that case, do nothing

        End Try
        UpdatingSceneTab = False

    End Sub

    Private Sub SJLScenes_MouseDoubleClick(sender As Object, e As EventArgs) Handles SJLScenes.MouseDoubleclick

        Try
            EditSelectedScene()

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Scene drags are refused at the drop end by storing None when the project has dragging
    ''' locked; the rows are still stored.
    ''' </summary>
    Private Sub SJLScenes_ItemDrag(sender As Object, e As DragEventArgs) Handles SJLScenes.ItemDrag

        Try
            ' With drag operations disabled the kind is None, which the drops onto the lists ignore.
            DraggingWhat = If(cProject.DragLocked, LibYW7.eRecord.None, LibYW7.eRecord.Scene)

            DragHandler.StoreDraggingRows(CType(sender, LibLorbetoControls.CustomControls.SJList))

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub SJLScenes_DragDrop(sender As Object, e As DragEventArgs) Handles SJLScenes.DragDrop
        HandleSceneDrop(sender, e, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Handles a drop onto the scene list. Dragged scenes are reordered inside the focused chapter,
    ''' and characters, items or locations are applied to the selected scenes. Dropped .rtf, .txt
    ''' and .docx files become new scenes in the focused chapter. Errors are logged and shown to the
    ''' user.
    ''' </summary>
    Private Sub HandleSceneDrop(sender As Object, e As DragEventArgs, effect As DragDropEffects)

        Dim dragRows As LibLorbetoControls.CustomControls.clsRow() = DragHandler.ReadDraggingRows()
        Dim dropSourceList As LibLorbetoControls.CustomControls.SJList = DragHandler.LocalSourceList
        Dim dragTarget As LibLorbetoControls.CustomControls.SJList = CType(sender, LibLorbetoControls.CustomControls.SJList)
        Dim importScID As Integer = -1
        Dim chID As Integer

        'Get ID of row where the drop occurs
        Dim dropPoint As Point = SJLChapters.PointToClient(New Point(e.X, e.Y))
        Dim targetRow As LibLorbetoControls.CustomControls.clsRow = SJLChapters.GetItemAt(dropPoint.X, dropPoint.Y)
        If targetRow IsNot Nothing Then chID = CInt(targetRow.Key)
        Try

            ' The drop point is hit-tested again, this time on the scene list. Scene rows store
            ' their scene ID in Tag, and importScID stays -1 when the pointer is over empty space.
            dropPoint = SJLScenes.PointToClient(New Point(e.X, e.Y))
            targetRow = SJLScenes.GetItemAt(dropPoint.X, dropPoint.Y)

            If targetRow Is Nothing = False Then
                importScID = CInt(targetRow.Tag)
            End If

            If DraggingWhat = LibYW7.eRecord.Scene Then

                Dim RowScID As Integer
                Dim c As LibYW7.clsChapter
                Dim Chapter As Integer
                Chapter = FocusedChapterID()

                ' A chapter with only one scene has nothing to reorder, so the drop is refused.
                If cProject.ChapterByID(Chapter).SceneCount = 1 Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If

                c = cProject.ChapterByID(Chapter)

                ' Each dragged scene is removed and re-placed relative to the scene under the
                ' pointer. If the dragged scene is at index 1 and the target at index 3, it goes
                ' after the target. If the target is at index 1 and the dragged scene at index 3,
                ' it goes before it. A scene dropped on itself is left in place.
                For s As Integer = 0 To dragRows.Length - 1

                    RowScID = CInt(dragRows(s).Key)

                    If importScID > 0 Then
                        If importScID <> RowScID Then
                            If c.SceneIndex(importScID) > c.SceneIndex(RowScID) Then
                                'remove from old position;add below destination scene
                                modChapterScenes.RemoveSceneFromChapterSKIPTRASH(cProject, c, RowScID, True)
                                modChapterScenes.AppendSceneAfterID(cProject, c, RowScID, importScID)
                            Else
                                'remove from old position; add before destination scene
                                modChapterScenes.RemoveSceneFromChapterSKIPTRASH(cProject, c, RowScID, True)
                                modChapterScenes.InsertSceneBeforeID(cProject, c, RowScID, importScID)
                            End If
                        End If
                    Else
                        ' When the drop lands below the last row, the scene is removed and added
                        ' back with AddSceneToChapter.
                        modChapterScenes.RemoveSceneFromChapterSKIPTRASH(cProject, c, RowScID, True)
                        modChapterScenes.AddSceneToChapter(cProject, c, RowScID)
                    End If

                Next

                ResetDraggingWhat()

            ElseIf DraggingWhat = LibYW7.eRecord.Character Or DraggingWhat = LibYW7.eRecord.Item Or DraggingWhat = LibYW7.eRecord.Location Then

                Dim colSceneIDs As LibLorbeto.clsCollection(Of Integer) = GetSelectedSceneIDs(Me)

                ' The names of the dragged characters, items or locations come from the string
                ' payload of the drag data, not from the stored rows.
                Dim values() As String = CType(e.Data.GetData(DataFormats.StringFormat), String())

                ApplyDropToScenes(colSceneIDs, values)
                ResetDraggingWhat()

            ElseIf DraggingWhat = LibYW7.eRecord.File Then
                Dim TargetChID As Integer = GetFocusedChapterID()
                ' File imports need a focused chapter to receive the new scenes.
                If TargetChID <= 0 Then Exit Sub
                Dim values() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
                Dim s As String = ""
                Dim OK As Boolean
                Dim fName As String
                Dim OnlyExtFound As Boolean
                Dim mark As String = ""
                For i As Integer = 0 To values.Length - 1

                    OK = False
                    fName = values(i)

                    ' The file type is chosen by extension, ignoring case. RTF is read as ASCII,
                    ' normalised through a rich text box and converted to markup. TXT text is used
                    ' as is, and DOCX is converted straight to markup.
                    If fName.ToLower.EndsWith(".rtf") Then
                        If cFile.ReadAsciiForced(fName, s) Then
                            Dim s2 As String = cRTF.PassThroughRichTextBox(s)
                            mark = cRTF.RTFToMarkup(s2)
                            OK = True
                        End If
                    ElseIf values(i).ToLower.EndsWith(".txt") Then
                        If cFile.ReadTextAuto(fName, s, False) Then
                            mark = s
                            OK = True
                        End If
                    ElseIf values(i).ToLower.EndsWith(".docx") Then
                        mark = New LibLorbeto.DocX.clsReadDocX().ReadFileToMarkup(values(i))
                        OK = True

                    Else
                        OK = False
                        ' Other extensions are skipped and remembered so the user can be told once
                        ' after the loop.
                        OnlyExtFound = True

                    End If

                    If OK Then
                        ' Each readable file becomes its own new scene, titled "Imported scene",
                        ' with the source path in its description.
                        Dim s3 As New LibYW7.clsScene
                        s3.Markup = mark
                        s3.DescText = "Imported from " & fName
                        s3.Title = "Imported scene"
                        cProject.AddSceneToProjectAndChapter(s3, TargetChID)

                    End If
                Next
                If OnlyExtFound Then
                    ' This is thrown after the loop, so scenes already created from supported
                    ' files in the same drop remain. The catch below logs and shows the message.
                    Throw (New Exception("You can only drag and drop RTF and TXT files onto the scene list"))
                End If

            End If

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())

        End Try

        ProcessQueueIfIdle()

    End Sub

#End Region

#Region "SJL Chapters"

    Private Sub SJLScenes_Load(sender As Object, e As EventArgs) Handles SJLScenes.Load

    End Sub

    Private Sub SJLChapters_Load(sender As Object, e As EventArgs) Handles SJLChapters.Load

    End Sub

#End Region

#Region "Show input controls and fill contents"

#End Region

#Region "Fill Control Values"

    Private Sub mnuExportProj_Click(sender As Object, e As EventArgs) Handles mnuExportProj.Click

    End Sub

    Private Sub tsmToDocX_Click(sender As Object, e As EventArgs) Handles tsmToDocX.Click

        ' The chapter picker edits po in place. After it is confirmed, the user is asked for a
        ' .docx path, and the last argument is the negation of the OverwriteExport setting, which
        ' defaults to False.
        Dim po As New LibYW7.clsPickOpts With {.EnableAllPresets = True}
        Dim f As New frmPickChapters(cProject, po)
        If f.ShowDialog() = DialogResult.OK Then
            Dim fn As String = cFileSel.GetOutputFilename("Specify a .docx file to export to",
                                                             cProject.ExportFolder, "Exported Project.docx",
                                                             "*.docx", Not cSettings.sGet("OverwriteExport", False))
            ' An empty filename means no file was chosen, and nothing is exported.
            If fn.Length > 0 Then
                po.OutputFilename = fn
                ' ByChapter False produces a single document rather than one per chapter.
                po.ByChapter = False
                Dim exporter As New LibYW7.clsExportToDocX
                Try
                    exporter.ExportToDocX(cProject, po)
                Catch ex As Exception
                    LogAndShow(ex, MethodBase.GetCurrentMethod())
                End Try
            End If
        End If
    End Sub

#End Region

#Region "Scene view tab"

    Private Sub TabChapterScenes_Click(sender As Object, e As EventArgs) Handles TabChapterScenes.Click

    End Sub

    Private Sub ToDocXToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToDocXToolStripMenuItem.Click
        ' Exports the selected chapters without a dialog, scene text only and without unused
        ' scenes. Output goes to ExportedChapters.docx in the project's export folder, and nothing
        ' happens when no chapter is selected.
        Dim po As New LibYW7.clsPickOpts With {.EnableAllPresets = True, .SceneTextOnly = True, .WithUnused = False}
        If GetSelectedChapterIDs(Me).Count > 0 Then
            Dim FileName As String = System.IO.Path.Combine(cProject.ExportFolder, "ExportedChapters.docx")
            For Each i As Integer In GetSelectedChapterIDs(Me)
                po.colPickedChIDs.Add(i)
            Next
            po.OutputFilename = FileName
            po.ByChapter = False
            Dim exporter As New LibYW7.clsExportToDocX
            Try
                exporter.ExportToDocX(cProject, po)
            Catch ex As Exception
                LogAndShow(ex, MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub

    Private Sub tsmExportSingleChapter_Click(sender As Object, e As EventArgs) Handles tsmExportSingleChapter.Click

    End Sub

    Private Sub tsmNewSection_Click(sender As Object, e As EventArgs) Handles tsmNewSection.Click
        Dim chID As Integer = GetFocusedChapterID()
        If chID <= 0 Then Exit Sub
        Dim c As LibYW7.clsChapter = cProject.ChapterByID(chID)

        ' Toggles whether the focused chapter starts a section, then raises its save event so the
        ' change is stored.
        If c.SectionStart = True Then
            c.SectionStart = False
        Else
            c.SectionStart = True
        End If
        c.TriggerSaveEvent()

        ProgressiveNeedsRefreshing = True
        ' Unlike the drop handlers, this calls ProcessQueue directly rather than only when idle.
        ProcessQueue()

    End Sub

    Private Sub tsmExportToEpubNew_Click(sender As Object, e As EventArgs) Handles tsmExportToEpubNew.Click

        Try

            ' Runs the EPUB export with default settings. ExportToEbookNew catches its own errors
            ' and returns quietly when the picker is cancelled, so the status text reads "Export
            ' Done" in those cases as well.
            Dim cExportSettings As New LibYW7.clsEbookExportSettings()
            ExportToEbookNew(cExportSettings)
            tssProgress.Visible = False
            tssPrintProgress.Text = "Export Done"
            cDelay.DoEvents()

        Catch ex As Exception
            tssPrintProgress.Text = "Export Failed"

            LogAndShow(ex, MethodBase.GetCurrentMethod())

        End Try

    End Sub

    ''' <summary>
    ''' Builds the pick options from the export settings and the named exporter. Unless the settings
    ''' suppress the form, the chapter picker is shown and the exporter named in its combo box
    ''' replaces ExporterName; cancelling ends the export. Progress events drive the status bar
    ''' while the EPUB is written.
    ''' </summary>
    Private Sub ExportToEbookNew(cExportSettings As LibYW7.clsEbookExportSettings, Optional ExporterName As String = "")
        Try

            Dim po As New LibYW7.clsPickOpts With {.EnableAllPresets = True}
            po.ApplySettings(cProject, cExportSettings, ExporterName)
            cProject.MobiEpubEnabled = True
            If cExportSettings.DoNotShowForm = False Then
                Dim f As New frmPickChapters(cProject, po)
                If f.ShowDialog() = DialogResult.OK Then
                    ExporterName = f.cmbEbookExporters.Text
                Else
                    Exit Sub
                End If
            End If
            Dim e As New LibYW7.clsExportToEPUBIntegrated
            AddHandler e.Progress, AddressOf PrintProgressBar
            e.ExportToEpub(cProject, cExportSettings, po, ExporterName)
            RemoveHandler e.Progress, AddressOf PrintProgressBar
            ' A non-empty EpubChkResult from the export is shown to the user in a message box.
            If e.EpubChkResult.Length > 0 Then MsgBox(e.EpubChkResult)
            tssProgress.Visible = False
            tssPrintProgress.Text = "Export Done"

        Catch ex As Exception
            LogAndShow(ex, MethodBase.GetCurrentMethod())

        End Try
    End Sub

#End Region

#Region "Project Notes"

    Private Sub SJLProjectNotes_Load(sender As Object, e As EventArgs) Handles SJLProjectNotes.Load

    End Sub

    Private Sub SJLProjectNotes_Enter(sender As Object, e As EventArgs) Handles SJLProjectNotes.Enter
    End Sub


    Private Sub SJLProjectNotes_MouseDoubleclick(sender As Object, e As MouseEventArgs) Handles SJLProjectNotes.MouseDoubleclick
        ' Edits the note whose ID is held in lblNoteTitle.Tag, which need not be the row under the
        ' pointer. An empty Tag means no note is shown, so there is nothing to edit.
        If CStr(lblNoteTitle.Tag) = "" Then Exit Sub
        Dim n As LibYW7.clsNote = cProject.NoteByID(CInt(lblNoteTitle.Tag))
        EditNote(n)
    End Sub

    Private Sub SJLProjectNotes_MouseClick(sender As Object, e As MouseEventArgs) Handles SJLProjectNotes.MouseClick

    End Sub

    Private Sub SJLProjectNotes_MouseWheel(sender As Object, e As MouseEventArgs) Handles SJLProjectNotes.MouseWheel

    End Sub

#End Region

#Region "Settings"
#Region "Menu Commands"
    Private Sub mnuUIFont_Click(sender As Object, e As EventArgs) Handles mnuUIFont.Click

    End Sub

#End Region

#Region "Process"

    Private Sub TimerSceneTabUpdater_Tick(sender As Object, e As EventArgs) Handles TimerSceneTabUpdater.Tick

        ' The timer is stopped first, so each Start produces a single refresh of the scene content
        ' tab.
        TimerSceneTabUpdater.Stop()

        Try

            Dim ScID As Integer = TabDisplayedScID
            ' When no scene is displayed, or the displayed ID is no longer in the project, the
            ' details are cleared instead of filled. Exceptions during the fill are swallowed.
            If ScID <= 0 Or Not cProject.Scenes.Contains(ScID) Then
                ClearSceneDetails(True)
                Exit Sub
            End If
            Dim s As LibYW7.clsScene = cProject.SceneByID(ScID)
            FillSceneContentTab(s)

        Catch ex As Exception
        End Try

    End Sub

    Private Sub SJLProjectChars_Load(sender As Object, e As EventArgs) Handles SJLProjectChars.Load

    End Sub

#End Region
#End Region

End Class
