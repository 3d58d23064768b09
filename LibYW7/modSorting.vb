Imports LibLorbeto
Imports LibLorbeto.XMLClasses

''' <summary>
''' Puts the records of a project in SortOrder and numbers the chapters by their place.
''' </summary>
Public Module modSorting

    ''' <summary>
    ''' Orders the chapters by SortOrder (equal values keep their place), then renumbers them 1, 2, 3...
    ''' </summary>
    Public Sub ResortChapters(P As clsProject)
        SortBySortOrder(P.Chapters.colObjects)
        UpdateChapterSortOrder(P)
    End Sub

    ''' <summary>
    ''' Sets each chapter's SortOrder to its place in the chapter list.
    ''' </summary>
    Public Sub UpdateChapterSortOrder(P As clsProject)
        Dim i As Integer = 0
        For Each C As clsChapter In P.Chapters.colObjects
            i += 1
            C.SortOrder = i
        Next
    End Sub

    Public Sub ResortCharacters(P As clsProject)
        SortBySortOrder(P.Chars.colObjects)
    End Sub

    Public Sub ResortItems(P As clsProject)
        SortBySortOrder(P.Items.colObjects)
    End Sub

    Public Sub ResortLocations(P As clsProject)
        SortBySortOrder(P.Locations.colObjects)
    End Sub

    Private Sub SortBySortOrder(Of T As clsBase)(col As clsCollection(Of T))
        Dim lst As New List(Of T)
        For Each R As T In col
            lst.Add(R)
        Next
        Dim Sorted As List(Of T) = lst.OrderBy(Function(R) R.SortOrder).ToList
        col.Clear()
        For Each R As T In Sorted
            col.Add(R, R.ID.ToString)
        Next
    End Sub

End Module
