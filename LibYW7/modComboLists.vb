Imports LibLorbeto

Public Module modComboLists
    'These discrete functions were used by comma separated lists, useful tough in UI code.
    'Returns list of scenes in chapter identified by ID ChID based on the ordering in Project.Scenes

    Public Function SceneList(P As clsProject, ChID As Integer, WithUnused As Boolean) As List(Of clsScene)

        Dim Ret As New List(Of clsScene)
        Try
            Dim cS As IEnumerator(Of clsScene) = Nothing
            Try
                ' Order and filtering come from ScenesInChapter. Any error returns the scenes
                ' gathered so far instead of throwing.
                cS = P.ScenesInChapter(ChID, WithUnused).GetEnumerator
                While cS.MoveNext
                    Dim S As clsScene = cS.Current
                    Ret.Add(S)
                End While

            Finally
                If cS IsNot Nothing Then
                    cS.Dispose()
                End If
            End Try


            Return Ret
        Catch ex As Exception
            Return Ret
        End Try
    End Function

    Public Function ChapterList(P As clsProject) As List(Of clsChapter)
        Dim Ch As clsChapter
        Dim Ret As New List(Of clsChapter)

        Try
            ' Chapters come in collection index order, and an error returns the partial list.
            For j As Integer = P.Chapters.FirstIndex To P.Chapters.LastIndex
                Ch = P.Chapters.ByIndex(j)
                Ret.Add(Ch)
            Next
            Return Ret
        Catch ex As Exception
            Return Ret
        End Try
    End Function

End Module
