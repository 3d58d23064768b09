' Maintains the ordered, 1-based list of scene IDs held by each chapter and keeps each scene's
' owning chapter and type in step with it. A chapter's SceneIDs collection is keyed by the scene
' ID as a string, which is how adds and inserts detect a scene that is already present.
' AddSceneToChapter, InsertSceneIDBeforeIndex and AppendSceneIDAfterIndex set the scene's owner
' through SetBelongsTo and raise change notifications for the scene and the chapter.
' CreateNewScene builds on these to place a new scene next to a given one, and the remaining
' functions read the lists to build narrative scene lists and a text summary.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Module modChapterScenes
    Public Function RemoveSceneFromChapterSKIPTRASH(P As clsProject, ChID As Integer, ScID As Integer, SuppressNotify As Boolean) As Boolean
        Return RemoveSceneFromChapterSKIPTRASH(P, P.ChapterByID(ChID), ScID, SuppressNotify)
    End Function

    ''' <summary>
    ''' Removes the ID only from this chapter's list; the scene record and its BelongsToChID are
    ''' left alone. An ID not in the list gives False with no notification. SuppressNotify lets
    ''' callers skip the scene change event.
    ''' </summary>
    Public Function RemoveSceneFromChapterSKIPTRASH(P As clsProject, cCh As clsChapter, ScID As Integer, SuppressNotify As Boolean) As Boolean
        'Remove a scene from a chapter
        Dim SceneIndex As String = ScID.ToString

        If cCh.SceneIDs.Contains(SceneIndex) Then
            cCh.SceneIDs.Remove(SceneIndex)
            If Not SuppressNotify Then P.RaiseChanged(eRecord.eScene, ScID)
            Return True
        End If

        Return False
    End Function

    Public Function AddSceneToChapter(P As clsProject, ChID As Integer, ScID As Integer) As Boolean
        'Add a scene to a chapter
        Return AddSceneToChapter(P, P.ChapterByID(ChID), ScID)
    End Function

    Public Function AddSceneToChapter(P As clsProject, cCh As clsChapter, ScID As Integer) As Boolean
        'Add a scene to a chapter
        Dim SceneIndex As String = ScID.ToString

        Try


            If cCh.SceneIDs.Contains(SceneIndex) Then
                Return False
            End If

            ' With no before or after position, Add appends to the end. The owner, the type and
            ' the notifications are updated only when Add reports success.
            If cCh.SceneIDs.Add(ScID, SceneIndex, Nothing, Nothing) Then
                SetBelongsTo(P, cCh.ID, ScID)
                SetSceneToParentType(P, cCh.ID, ScID)
                P.RaiseChanged(eRecord.eScene, ScID)
                P.RaiseChanged(eRecord.eChapter, cCh.ID)
                Return True
            Else
                Return False
            End If
        Catch e As Exception
            ' Any exception reaches the caller only as False.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns False instead of throwing when the scene cannot be reached or assigned.
    ''' </summary>
    Public Function SetBelongsTo(P As clsProject, ChID As Integer, ScID As Integer) As Boolean
        'Assign BelongsToCh to the scene
        Try
            P.SceneByID(ScID).BelongsToChID = ChID
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function SetSceneToParentType(P As clsProject, ChID As Integer, ScID As Integer) As Boolean
        'When a scene is added to a chapter it inherits the type of that chapter
        Return SetSceneToParentType(P, P.ChapterByID(ChID), P.SceneByID(ScID))
    End Function
    ''' <summary>
    ''' Only promotes a Normal scene to a non-Normal chapter's type; a scene already of another type
    ''' keeps it, and nothing here resets a scene to Normal. A Normal scene in a Normal chapter is
    ''' left untouched and False is returned.
    ''' </summary>
    Public Function SetSceneToParentType(P As clsProject, cCh As clsChapter, Scene As clsScene) As Boolean
        If cCh.Type <> ChapterOrSceneType.Normal AndAlso Scene.Type = ChapterOrSceneType.Normal Then
            Scene.Type = cCh.Type
            Return True
        End If

        Return False
    End Function

    Public Sub UpdateAllTypes(P As clsProject)
        'Ensure that the type of all scenes conform to the type of the chapter they are in, nothing to do with the scenes list in P
        For j As Integer = P.Chapters.FirstIndex To P.Chapters.LastIndex
            Dim Ch As clsChapter = P.Chapters.ByIndex(j)
            For i As Integer = 1 To Ch.SceneCount
                Dim S As clsScene = P.SceneByID(Ch(i))

                ' Only scenes with a positive ID are passed on. The ID overload then looks up the
                ' chapter and the scene again.
                If S.ID > 0 Then
                    SetSceneToParentType(P, Ch.ID, S.ID)
                End If
            Next
        Next

    End Sub

    Public Sub InsertSceneBeforeID(P As clsProject, ChID As Integer, ScID As Integer, BeforeScID As Integer)
        'Insert a scene into a chapter before another scene
        Dim Ch As clsChapter = P.ChapterByID(ChID)

        ' SceneIndex gives the 1-based position of BeforeScID, which becomes the insert point.
        Dim BeforeScIndex As Integer = Ch.SceneIndex(BeforeScID)
        InsertSceneIDBeforeIndex(P, Ch, ScID, BeforeScIndex)
    End Sub

    Public Sub InsertSceneBeforeID(P As clsProject, cCh As clsChapter, ScID As Integer, BeforeScID As Integer)
        'Insert a scene into a chapter before another scene
        Dim BeforeScIndex As Integer = cCh.SceneIndex(BeforeScID)
        InsertSceneIDBeforeIndex(P, cCh, ScID, BeforeScIndex)
    End Sub

    Public Function InsertSceneIDBeforeIndex(P As clsProject, ChID As Integer, ScID As Integer, BeforeSceneIndex As Integer) As Boolean
        'Insert a scene into a chapter before a given index
        Dim cCh As clsChapter = P.ChapterByID(ChID)
        Return InsertSceneIDBeforeIndex(P, cCh, ScID, BeforeSceneIndex)
    End Function

    Public Function InsertSceneIDBeforeIndex(P As clsProject, cCh As clsChapter, ScID As Integer, BeforeSceneIndex As Integer) As Boolean
        'Insert a scene into a chapter before a given index
        Try
            ' The function name doubles as the result variable throughout.
            InsertSceneIDBeforeIndex = False
            Dim Index As String = ScID.ToString
            ' A duplicate is logged and refused, leaving the list unchanged.
            If cCh.SceneIDs.Contains(Index) Then
                cLog.AddAction("Tried to add sceneid " & Index & " to chapter " & cCh.ID & " but it's already there!")
                Return False
            End If

            ' An empty chapter or index 0 appends, an index from 1 to SceneCount inserts before
            ' that position, and a larger index appends. With A, B, C, index 2 gives A, new, B, C,
            ' and index 7 gives A, B, C, new.
            If cCh.SceneCount = 0 Or BeforeSceneIndex = 0 Then
                InsertSceneIDBeforeIndex = cCh.SceneIDs.Add(ScID, Index, Nothing, Nothing)
            Else
                If BeforeSceneIndex <= cCh.SceneCount Then
                    InsertSceneIDBeforeIndex = cCh.SceneIDs.Add(ScID, Index, BeforeSceneIndex, Nothing)
                Else
                    InsertSceneIDBeforeIndex = cCh.SceneIDs.Add(ScID, Index, Nothing, Nothing)
                End If
            End If
            SetBelongsTo(P, cCh.ID, ScID)
            ' Change events are raised only when Add reported success.
            If InsertSceneIDBeforeIndex Then
                P.RaiseChanged(eRecord.eScene, ScID)
                P.RaiseChanged(eRecord.eChapter, cCh.ID)
                Return True
            End If
            InsertSceneIDBeforeIndex = False
        Catch ex As Exception
            ' Exceptions are logged with the current method and turned into False.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    Public Function AppendSceneAfterID(P As clsProject, cCh As clsChapter, ScID As Integer, AfterID As Integer) As Boolean
        'Append a scene into a chapter after another scene
        Try
            ' A non-positive AfterID is refused before any lookup.
            If AfterID <= 0 Then
                Return False
            End If
            Dim BeforeScIndex As Integer = cCh.SceneIndex(AfterID)
            Return AppendSceneIDAfterIndex(P, cCh, ScID, BeforeScIndex)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function AppendSceneIDAfterIndex(P As clsProject, cCh As clsChapter, ScID As Integer, AfterSceneIndex As Integer) As Boolean
        'Probably best though simply append it directly via the scenes collection in Project
        Dim Success As Boolean = False
        Try
            Dim Index As String = ScID.ToString

            ' This mirrors the insert placement but passes the index as the after position. With
            ' A, B, C and index 2, the list becomes A, B, new, C. Duplicate handling is left to
            ' SceneIDs.Add, whose result is returned.
            If cCh.SceneCount = 0 Or AfterSceneIndex = 0 Then
                Success = cCh.SceneIDs.Add(ScID, Index, Nothing, Nothing)
            ElseIf AfterSceneIndex <= cCh.SceneCount Then
                Success = cCh.SceneIDs.Add(ScID, Index, Nothing, AfterSceneIndex)
            Else
                Success = cCh.SceneIDs.Add(ScID, Index, Nothing, Nothing)
            End If

            SetBelongsTo(P, cCh.ID, ScID)
            P.RaiseChanged(eRecord.eScene, ScID)
            P.RaiseChanged(eRecord.eChapter, cCh.ID)

            Return Success
        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try

    End Function

    Public Function CreateNewScene(P As clsProject, cCh As clsChapter, Optional InsertBeforeScID As Integer = -1, Optional InsertAfterScID As Integer = -1) As Integer
        'Create a new scene, returning the ID of the new scene (which will be the last ID in Project.Scenes)
        'Calling this function absolves the programmer from messing about with the ordering
        Try
            Dim NewID As Integer = -1
            Dim ChID As Integer = cCh.ID

            ' AddNewScene yields the new ID for this chapter. When the target's index is positive,
            ' the new ID is taken out of the list and put back beside the target. InsertBeforeScID
            ' wins when both targets are given, and otherwise the scene stays where AddNewScene
            ' placed it.
            NewID = P.AddNewScene(ChID)
            Dim BeforeIndex As Integer

            If InsertBeforeScID > 0 Then
                BeforeIndex = cCh.SceneIndex(InsertBeforeScID)
                If BeforeIndex > 0 Then
                    RemoveSceneFromChapterSKIPTRASH(P, cCh, NewID, False)
                    ' The index is looked up again after removal, because taking out the new ID
                    ' shifts the target down one place if the new ID came before it.
                    BeforeIndex = cCh.SceneIndex(InsertBeforeScID)
                    InsertSceneIDBeforeIndex(P, cCh, NewID, BeforeIndex)
                End If
                SetBelongsTo(P, cCh.ID, NewID)
            ElseIf InsertAfterScID > 0 Then
                BeforeIndex = cCh.SceneIndex(InsertAfterScID)
                If BeforeIndex > 0 Then
                    RemoveSceneFromChapterSKIPTRASH(P, cCh, NewID, False)
                    BeforeIndex = cCh.SceneIndex(InsertAfterScID)
                    AppendSceneIDAfterIndex(P, cCh, NewID, BeforeIndex)
                End If
                SetBelongsTo(P, cCh.ID, NewID)
            End If

            Return NewID
        Catch ex As Exception
            ' Any failure returns -1, the same value NewID starts with.
            Return -1
        End Try
    End Function

    Public Function MakeSceneSummary(P As clsProject, cCh As clsChapter) As String
        'Return a summary of the scene names in a chapter with their desc fields
        Dim sb As New Text.StringBuilder
        Try
            ' Each scene contributes a "Scene: n" line and its DescText, with two blank lines
            ' between scenes but none after the last. An exception stops the loop, and the text
            ' built so far is returned.
            For i As Integer = 1 To cCh.SceneCount
                sb.AppendLine("Scene: " & i)
                sb.AppendLine(P.SceneByChIDAndIndex(cCh.ID, i).DescText)
                If i < cCh.SceneCount Then
                    sb.AppendLine()
                    sb.AppendLine()
                End If
            Next
        Catch ex As Exception

        End Try

        Return sb.ToString
    End Function

    Public Function NarrativeSceneIDs(P As clsProject) As List(Of Integer)
        'Get all the scene IDs in the narrative chapters of the project
        Dim Ret As New List(Of Integer)

        Dim S As clsScene
        Dim C As clsChapter

        ' Chapters are visited in index order and scenes in chapter order. A scene is included
        ' only if its chapter passes ChapterIsInNarrative and its own type is Normal.
        For i As Integer = P.Chapters.FirstIndex To P.Chapters.LastIndex
            C = P.Chapters.ByIndex(i)
            If ChapterIsInNarrative(P, C.ID) Then
                For Each ScID As Integer In C.SceneIDs
                    S = P.SceneByID(ScID)
                    If S.Type = ChapterOrSceneType.Normal Then
                        Ret.Add(S.ID)
                    End If
                Next
            End If
        Next

        Return Ret
    End Function

    Public Function NarrativeSceneIDs(P As clsProject, C As clsChapter) As List(Of Integer)
        'Get all the narrative scene IDs in the chapter
        Dim Ret As New List(Of Integer)

        Dim S As clsScene

        ' Unlike the project-wide overload, this does not check the chapter with
        ' ChapterIsInNarrative; only the scene type filters.
        For Each ScID As Integer In C.SceneIDs
            S = P.SceneByID(ScID)
            If S.Type = ChapterOrSceneType.Normal Then
                Ret.Add(S.ID)
            End If
        Next

        Return Ret
    End Function

    Public Function GetNarrativeScenesInOrder(P As clsProject) As clsCollection(Of clsScene)
        'Get all of the narrative scenes in order
        Dim Ret As New clsCollection(Of clsScene)

        Dim S As clsScene
        Dim C As clsChapter

        For i As Integer = P.Chapters.FirstIndex To P.Chapters.LastIndex
            C = P.Chapters.ByIndex(i)
            If ChapterIsInNarrative(P, C.ID) Then
                For Each ScID As Integer In C.SceneIDs
                    S = P.SceneByID(ScID)
                    If S.Type = ChapterOrSceneType.Normal Then
                        ' Uses the same filter and order as NarrativeSceneIDs, but collects the
                        ' scenes themselves, keyed by their ID string.
                        Ret.Add(S, S.ID.ToString, Nothing, Nothing)
                    End If
                Next
            End If
        Next

        Return Ret
    End Function
End Module
