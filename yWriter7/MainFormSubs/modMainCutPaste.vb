Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibLorbetoControls.CustomControls
Imports LibYW7

Namespace MainFormSubs
    ''' <summary>
    ''' Cut and paste of chapters and scenes in the main window lists. A cut only marks the IDs;
    ''' they move when pasted, and Escape (ClearCut) forgets them.
    ''' </summary>
    Friend Module modMainCutPaste

        Public Enum CuttingWhat
            Scene = 0
            Chapter = 1
        End Enum

        ''' <summary>True while a cut is waiting to be pasted.</summary>
        Public Cutting As Boolean = False
        Public CurrentCut As CuttingWhat = CuttingWhat.Scene
        Private colCutIDs As New clsCollection(Of Integer)

        ''' <summary>
        ''' The IDs of the selected rows, in list order, indexed from 1. Each row's Key is the ID.
        ''' </summary>
        Private Function GetSelectedIDs(List As SJList) As clsCollection(Of Integer)
            Dim IDs As New clsCollection(Of Integer)
            For i As Integer = 0 To List.SelectedItems.Count - 1
                Dim ID As Integer
                If Integer.TryParse(List.SelectedItems.Item(i).Key, ID) AndAlso Not IDs.Contains(ID.ToString) Then
                    IDs.Add(ID, ID.ToString)
                End If
            Next
            Return IDs
        End Function

        Public Function GetSelectedSceneIDs(frm As frmMain) As clsCollection(Of Integer)
            Return GetSelectedIDs(frm.SJLScenes)
        End Function

        Public Function GetSelectedChapterIDs(frm As frmMain) As clsCollection(Of Integer)
            Return GetSelectedIDs(frm.SJLChapters)
        End Function

        Public Function GetSelectedNoteIDs(frm As frmMain) As clsCollection(Of Integer)
            Return GetSelectedIDs(frm.SJLProjectNotes)
        End Function

        Private Sub StartCut(What As CuttingWhat, IDs As clsCollection(Of Integer))
            colCutIDs = New clsCollection(Of Integer)
            For Each ID As Integer In IDs
                colCutIDs.Add(ID, ID.ToString)
            Next
            CurrentCut = What
            Cutting = colCutIDs.Count > 0
        End Sub

        Public Sub CutSceneIDs(frm As frmMain, IDs As clsCollection(Of Integer))
            StartCut(CuttingWhat.Scene, IDs)
            modMainDisplay.SceneListNeedsRefreshing = True
        End Sub

        Public Sub CutChapterIDs(frm As frmMain, IDs As clsCollection(Of Integer))
            StartCut(CuttingWhat.Chapter, IDs)
            modMainDisplay.ChapterListNeedsRefreshing = True
        End Sub

        ''' <summary>True when ID is waiting in a cut of the given kind.</summary>
        Public Function IsBeingCut(frm As frmMain, What As CuttingWhat, ID As Integer) As Boolean
            Return Cutting AndAlso CurrentCut = What AndAlso colCutIDs.Contains(ID.ToString)
        End Function

        Public Sub ClearCut(frm As frmMain)
            Cutting = False
            colCutIDs.Clear()
        End Sub

        ''' <summary>
        ''' Moves the cut scenes into chapter ChID, after the current scene when it is in that
        ''' chapter, otherwise at the end.
        ''' </summary>
        Public Sub PasteIDsToSceneList(frm As frmMain, P As clsProject, ChID As Integer)
            If Not Cutting OrElse CurrentCut <> CuttingWhat.Scene Then Exit Sub
            Try
                Dim cCh As clsChapter = P.ChapterByID(ChID)
                Dim AfterID As Integer = -1
                If cCh.ContainsSceneID(frm.CurrentScID) AndAlso Not colCutIDs.Contains(frm.CurrentScID.ToString) Then AfterID = frm.CurrentScID
                For Each ScID As Integer In colCutIDs
                    Dim OldCh As clsChapter = P.ChapterThatOwns(ScID)
                    If OldCh IsNot Nothing Then modChapterScenes.RemoveSceneFromChapterSKIPTRASH(P, OldCh, ScID, True)
                    If AfterID > 0 Then
                        modChapterScenes.AppendSceneAfterID(P, cCh, ScID, AfterID)
                    Else
                        modChapterScenes.AddSceneToChapter(P, cCh, ScID)
                    End If
                    modChapterScenes.SetBelongsTo(P, ChID, ScID)
                    AfterID = ScID
                Next
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
            ClearCut(frm)
            modMainDisplay.ChapterListNeedsRefreshing = True
            modMainDisplay.SceneListNeedsRefill = True
            modMainDisplay.ProgressiveNeedsRecount = True
        End Sub

        ''' <summary>
        ''' Moves the cut chapters (with their scenes) to follow chapter InsertAfterChID, or to the
        ''' top of the list when it is -1.
        ''' </summary>
        Public Sub PasteIDsToChapterList(frm As frmMain, P As clsProject, InsertAfterChID As Integer)
            If Not Cutting OrElse CurrentCut <> CuttingWhat.Chapter Then Exit Sub
            Try
                If colCutIDs.Contains(InsertAfterChID.ToString) Then Exit Sub
                Dim AfterID As Integer = InsertAfterChID
                For Each ChID As Integer In colCutIDs
                    Dim cCh As clsChapter = P.ChapterByID(ChID)
                    P.Chapters.RemoveChapterByID(ChID)
                    If AfterID > 0 Then
                        P.Chapters.InsertChapterAfter(cCh, P.ChapterIndex(AfterID))
                    Else
                        P.Chapters.InsertChapterBefore(cCh, 1)
                    End If
                    AfterID = ChID
                Next
                modSorting.UpdateChapterSortOrder(P)
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
            ClearCut(frm)
            modMainDisplay.ChapterListNeedsRefill = True
            modMainDisplay.ProgressiveNeedsRecount = True
        End Sub

    End Module
End Namespace
