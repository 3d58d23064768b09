Public Module modFrontAndBackmatter

    Public Function ChapterIsInNarrative(ByVal P As clsProject, ByVal ChID As Int32) As Boolean
        ChapterIsInNarrative = True
        Dim ChIndex As Int32 = P.ChapterIndex(ChID)
        ' A value of zero or below means there is no front matter. Every chapter then counts, with
        ' no back matter or trash checks.
        If P.EndFrontMatterChID <= 0 Then
            Return True   'Everything is in the narrative
        Else
            ' Chapters at or before the end of the front matter are excluded.
            If P.ChapterIndex(P.EndFrontMatterChID) >= ChIndex Then Return False
            If ChID = P.EndFrontMatterChID Then Return False   'Last chapter of frontmatter - not part of the narrative
            If ChIndex >= P.ChapterIndex(P.StartBackmatterChID) Then Return False   'This and the other chapters in backmatter are not part of the narrative
            ' Any chapter not excluded above keeps the True set at the start.
            If ChID = P.TrashChapter.ID Then Return False   'Do not count the trash chapter as part of the narrative
        End If
    End Function
End Module
