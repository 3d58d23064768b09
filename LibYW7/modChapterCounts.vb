Imports LibLorbeto
Imports LibLorbeto.Compat

Public Module modChapterCounts
    'High level functions for getting the number of scenes in a chapter, the total wordcount in a chapter etc

    Public Function ChapterSceneCount(P As clsProject, ChID As Integer, WithUnused As Boolean) As Integer
        ' With WithUnused the raw scene count is returned, unused scenes included. Any exception
        ' yields 0, which cannot be told apart from an empty chapter.
        Try
            Dim Chapter As clsChapter = P.ChapterByID(ChID)
            If WithUnused Then
                Return Chapter.SceneCount
            End If

            Dim Total As Integer = 0
            For i As Integer = 1 To Chapter.SceneCount
                Dim SceneID As Integer = Chapter(i)
                Dim S As clsScene = P.SceneByID(SceneID)
                If S.Unused = False Then
                    Total += 1
                End If
            Next

            Return Total
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function ChapterWordcount(P As clsProject, ChID As Integer, WithUnused As Boolean) As Integer
        Try
            Dim Chapter As clsChapter = P.ChapterByID(ChID)
            'Wordcount caches once it's done its first pass so it's OK to call it every time.
            Dim Total As Integer = 0
            Dim cS As IEnumerator(Of clsScene) = Nothing
            Try
                ' Which scenes count is left to ScenesInChapter. Any failure makes the whole total
                ' 0.
                cS = P.ScenesInChapter(ChID, WithUnused).GetEnumerator
                While cS.MoveNext
                    Dim S As clsScene = cS.Current

                    Total += S.Wordcount

                End While
            Finally
                If cS IsNot Nothing Then
                    cS.Dispose()
                End If
            End Try
            Return Total
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function ChapterWordcount(P As clsProject, Chapter As clsChapter, WithUnused As Boolean) As Integer
        'Wordcount caches once it's done its first pass so it's OK to call it every time.

        Dim Total As Integer = 0
        For i As Integer = 1 To Chapter.SceneCount
            Dim S As clsScene = P.SceneByID(Chapter(i))

            If WithUnused Then
                Total += S.Wordcount()
            Else
                ' Without WithUnused a chapter that is not regular adds nothing, even for used
                ' scenes. With it, every scene counts whatever the chapter.
                If Chapter.RegularChapter AndAlso (Not S.Unused) Then

                    Total += S.Wordcount()

                End If
            End If
        Next

        Return Total
    End Function

    Public Function ChapterLetterCount(P As clsProject, ChID As Integer) As Long
        'Wordcount caches once it's done its first pass so it's OK to call it every time.
        Dim Chapter As clsChapter = P.ChapterByID(ChID)
        ' Long gives headroom beyond Integer when summing scene letter counts. Every scene counts,
        ' used or not, and errors are not caught here.
        Dim Total As Long = 0
        For i As Integer = 1 To Chapter.SceneCount
            Dim S As clsScene = P.SceneByChIDAndIndex(ChID, i)
            Total += S.Lettercount()
        Next

        Return Total
    End Function
End Module
