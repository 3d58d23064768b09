Imports LibLorbeto

''' <summary>
''' The tags used in a project, per kind of record: each tag once, keyed by itself, in
''' alphabetical order. A record's Tags hold its tags separated by ";".
''' </summary>
Public Module modTagLists

    ''' <summary>
    ''' Scenes marked Unused are left out unless WithUnused is set; the other kinds take the tags of
    ''' every record.
    ''' </summary>
    Public Function SceneTags(P As clsProject, WithUnused As Boolean) As clsCollection(Of String)
        Dim lst As New List(Of String)
        For Each S As clsScene In P.Scenes
            If WithUnused Or Not S.Unused Then lst.Add(S.Tags)
        Next
        Return TagList(lst)
    End Function

    Public Function CharTags(P As clsProject) As clsCollection(Of String)
        Return TagList(From C As clsCharacter In P.Chars Select C.Tags)
    End Function

    Public Function LocationTags(P As clsProject) As clsCollection(Of String)
        Return TagList(From L As clsLocation In P.Locations Select L.Tags)
    End Function

    Public Function ItemTags(P As clsProject) As clsCollection(Of String)
        Return TagList(From I As clsItem In P.Items Select I.Tags)
    End Function

    Private Function TagList(AllTags As IEnumerable(Of String)) As clsCollection(Of String)
        ' The set compares ignoring case under the current culture, so "Hero" and "hero" make one
        ' tag, keeping the spelling met first, and it enumerates in that culture's alphabetical
        ' order.
        Dim Found As New SortedSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
        For Each Tags As String In AllTags
            If Tags Is Nothing Then Continue For
            For Each Tag As String In Tags.Split(";"c)
                ' Trimming before the test drops empty pieces from ";;" or a trailing ";", so "a;
                ' ;b;" gives "a" and "b".
                If Tag.Trim.Length > 0 Then Found.Add(Tag.Trim)
            Next
        Next
        Dim col As New clsCollection(Of String)
        For Each Tag As String In Found
            ' The set has already removed duplicates, so no key is added twice.
            col.Add(Tag, Tag)
        Next
        Return col
    End Function
End Module
