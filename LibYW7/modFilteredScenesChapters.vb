Imports LibLorbeto

Public Module modFilteredScenesChapters
#Region "Get Filtered Chapters"
    Public Function AllChapters(ByVal P As clsProject) As clsCollection(Of clsChapter)
        Dim colChaps As clsCollection(Of clsChapter)

        colChaps = FilteredChapters(P, True, True)     'With unused, with all type

        Return colChaps
    End Function
    Public Function AllChaptersUsedAllTypes(ByVal P As clsProject) As clsCollection(Of clsChapter)
        Dim colChaps As clsCollection(Of clsChapter)

        colChaps = FilteredChapters(P, False, True)     'No unused chapters, but all type

        Return colChaps
    End Function
    Public Function AllChaptersUsedNoInfoType(ByVal P As clsProject) As clsCollection(Of clsChapter)
        Dim colChaps As clsCollection(Of clsChapter)

        colChaps = FilteredChapters(P, False, False)     'No unused chapters, normal type only

        Return colChaps
    End Function
#End Region
#Region "Get Filtered SceneIDs "
    Public Function SceneIDsInOrder(ByVal P As clsProject, WithUnused As Boolean) As clsCollection(Of Int32)
        ' This overload passes the project's own chapter collection.
        Return SceneIDsInOrder(P, P.Chapters.colObjects, WithUnused)
    End Function
#End Region
    ''' <summary>
    ''' Chapters are taken in index order and keyed by chapter ID. A chapter is kept only when it
    ''' passes both the unused filter and the type filter.
    ''' </summary>
    Public Function FilteredChapters(ByVal P As clsProject, ByVal WithUnused As Boolean, WithInfoType As Boolean) As clsCollection(Of clsChapter)
        '---------------------------------------------------------------
        'Return a filtered project chapters collection based on a selection of the filter settings
        'The filtering options reflect how the filter is staged in the StoryStream control.
        '---------------------------------------------------------------
        Try
            Dim colFiltered As New clsCollection(Of clsChapter)
            Dim ch As clsChapter
            For x As Int32 = P.Chapters.FirstIndex To P.Chapters.LastIndex()
                ch = P.Chapters.ByIndex(x)
                'Filter - is the chapter restricted by the filters for withunused and chapter type
                If Not ch.Unused Or (WithUnused) Then
                    ' Chapters that are not Normal pass only when WithInfoType is True.
                    If (ch.Type = ChapterOrSceneType.Normal) Or (WithInfoType) Then
                        colFiltered.Add(ch, ch.ID)
                    End If
                End If
            Next
            Return colFiltered
            '---------------
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Walks colChapters in its own order, so the scene IDs come out in story order.
    ''' </summary>
    Public Function SceneIDsInOrder(ByVal P As clsProject, ByVal colChapters As clsCollection(Of clsChapter), ByVal WithUnused As Boolean) As clsCollection(Of Int32)
        '-------------------------------
        'Return all the scene IDs in story order for the given project/chapter collection, 
        'with the option of including or excluding the unused scenes. 
        'This does not filter the chapter list.
        'Filtering for unused chapters, and inforotypes happens in the StoryStream control
        '-------------------------------
        Try
            Dim colSceneIDs As New clsCollection(Of Int32)
            Dim SceneID As Int32
            Dim ch As clsChapter
            For Each ch In colChapters
                ' With WithUnused, every scene of every chapter is added, including unused
                ' chapters, and no scene is looked up.
                If WithUnused Then
                    ' Scene indexes are 1-based. A chapter with SceneCount 0 adds nothing.
                    For xx As Int32 = 1 To ch.SceneCount
                        SceneID = ch.SceneIDByIndex(xx)
                        colSceneIDs.Add(SceneID)
                    Next
                Else
                    ' Otherwise an unused chapter drops all its scenes, even used ones, and each
                    ' remaining scene is checked on its own.
                    If Not ch.Unused Then
                        For xx As Int32 = 1 To ch.SceneCount
                            SceneID = ch.SceneIDByIndex(xx)
                            If Not P.SceneByID(SceneID).Unused Then
                                colSceneIDs.Add(SceneID)
                            End If
                        Next
                    End If
                End If
            Next
            Return colSceneIDs
            '---------------
        Catch ex As Exception
            Throw
        End Try
    End Function
End Module
