''' <summary>
''' Copies YW3 character, item, location and chapter records onto the project's own record types,
''' one property at a time, into objects supplied by the caller. Each transfer rethrows any
''' exception unchanged, so a failure can leave the target partly filled. Chapter transfer also
''' attaches the chapter's scenes to the target chapter through AddSceneToChapter, passing the
''' project along.
''' </summary>
Public Class clsImportYW3

    Private Sub TransferChar(YW3Char As clsYW3Character, cCh As clsCharacter)
        Try
            cCh.AKA = YW3Char.AlternateNames
            cCh.Bio = YW3Char.Bio
            cCh.DescText = YW3Char.DescText
            cCh.FullName = YW3Char.FullName
            cCh.Goals = YW3Char.Goals
            ' The source ID is copied unchanged, so the target keeps the YW3 record's ID.
            cCh.ID = YW3Char.ID
            cCh.ImageFile = YW3Char.ImageFile
            cCh.Major = YW3Char.Major
            cCh.Notes = YW3Char.Notes
            cCh.SortOrder = YW3Char.SortOrder
            cCh.Tags = YW3Char.Tags
            cCh.Title = YW3Char.Title
            cCh.Unused = YW3Char.Unused
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub TransferItem(YW3Item As clsYW3Item, cItem As clsItem)
        Try
            cItem.DescText = YW3Item.DescText
            cItem.ID = YW3Item.ID
            cItem.ImageFile = YW3Item.ImageFile
            cItem.SortOrder = YW3Item.SortOrder
            cItem.Tags = YW3Item.Tags
            cItem.Title = YW3Item.Title
            cItem.Unused = YW3Item.Unused
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub TransferLocation(YW3Location As clsYW3Location, cLocation As clsLocation)
        Try
            cLocation.DescText = YW3Location.DescText
            cLocation.ID = YW3Location.ID
            cLocation.ImageFile = YW3Location.ImageFile
            cLocation.SortOrder = YW3Location.SortOrder
            cLocation.Tags = YW3Location.Tags
            cLocation.Title = YW3Location.Title
            cLocation.Unused = YW3Location.Unused
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub TransferChapter(cProject As clsProject, YW3Chapter As clsYW3Chapter, cChapter As clsChapter)
        Try
            cChapter.DescText = YW3Chapter.DescText
            cChapter.ID = YW3Chapter.ID
            cChapter.SortOrder = YW3Chapter.SortOrder
            cChapter.Tags = YW3Chapter.Tags
            cChapter.Title = YW3Chapter.Title
            ' The chapter type is always set to Normal, whatever the source held.
            cChapter.Type = ChapterOrSceneType.Normal
            cChapter.Unused = YW3Chapter.Unused
            ' Scene indexes are 1-based and walked from SceneCount down to 1, so scene IDs are
            ' handed over last first.
            For i As Integer = YW3Chapter.SceneCount To 1 Step -1
                AddSceneToChapter(cProject, cChapter, YW3Chapter.SceneIDByIndex(i))
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
