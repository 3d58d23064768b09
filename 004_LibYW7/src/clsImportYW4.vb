' Copies YW4 character, item, location, chapter and note records onto the project's own record
' types, one property at a time, into objects supplied by the caller. Every transfer rethrows any
' exception unchanged, so a failure can leave the target partly filled. Chapter transfer also
' attaches each of the chapter's scenes by ID through AddSceneToChapter, logging every addition
' through cLog. It then logs the scene IDs the new chapter ends up holding, so the two lists can
' be compared in the log.
Imports LibLorbeto.Globals.modGlobals

Public Class clsImportYW4

    Private Sub TransferChar(YW4Char As clsYW4Character, cCh As clsCharacter)
        Try
            cCh.AKA = YW4Char.AlternateNames
            cCh.Bio = YW4Char.Bio
            cCh.DescText = YW4Char.DescText
            cCh.FullName = YW4Char.FullName
            cCh.Goals = YW4Char.Goals
            cCh.ID = YW4Char.ID
            cCh.ImageFile = YW4Char.ImageFile
            cCh.Major = YW4Char.Major
            cCh.Notes = YW4Char.Notes
            cCh.SortOrder = YW4Char.SortOrder
            cCh.Tags = YW4Char.Tags
            cCh.Title = YW4Char.Title
            cCh.Unused = YW4Char.Unused
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub TransferItem(YW4Item As clsYW4Item, cItem As clsItem)
        Try
            cItem.DescText = YW4Item.DescText
            cItem.ID = YW4Item.ID
            cItem.ImageFile = YW4Item.ImageFile
            cItem.SortOrder = YW4Item.SortOrder
            cItem.Tags = YW4Item.Tags
            cItem.Title = YW4Item.Title
            cItem.Unused = YW4Item.Unused
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub TransferLocation(YW4Location As clsYW4Location, cLocation As clsLocation)
        Try
            cLocation.DescText = YW4Location.DescText
            cLocation.ID = YW4Location.ID
            cLocation.ImageFile = YW4Location.ImageFile
            cLocation.SortOrder = YW4Location.SortOrder
            cLocation.Tags = YW4Location.Tags
            cLocation.Title = YW4Location.Title
            cLocation.Unused = YW4Location.Unused
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub TransferChapter(cProject As clsProject, YW4Chapter As clsYW4Chapter, cChapter As clsChapter)
        Try
            cChapter.DescText = YW4Chapter.DescText
            cChapter.ID = YW4Chapter.ID
            cChapter.SortOrder = YW4Chapter.SortOrder
            cChapter.Tags = YW4Chapter.Tags
            cChapter.Title = YW4Chapter.Title
            ' The chapter type is always set to Normal, whatever the source held.
            cChapter.Type = ChapterOrSceneType.Normal
            cChapter.Unused = YW4Chapter.Unused
            Dim i As Integer, SceneID As Integer
            ' Unlike the YW3 transfer, scenes are attached from index 1 up to SceneCount, in
            ' source order; indexes are 1-based.
            For i = 1 To YW4Chapter.SceneCount
                SceneID = YW4Chapter.SceneIDByIndex(i)
                AddSceneToChapter(cProject, cChapter, SceneID)
                cLog.AddAction("Added scene ID " & SceneID & " to chapter ID " & YW4Chapter.ID)
            Next
            ' Reading back the new chapter's own scene list shows what AddSceneToChapter actually
            ' produced, in its order.
            For i = 1 To cChapter.SceneCount
                cLog.AddAction("In new chapter, scene #" & i & "'s ID is " & cChapter.SceneIDByIndex(i))
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Notes carry no image file or unused flag, so only five fields are copied.
    ''' </summary>
    Private Sub TransferNote(YW4Note As clsYW4Note, cNote As clsNote)
        Try
            cNote.DescText = YW4Note.DescText
            cNote.ID = YW4Note.ID
            cNote.SortOrder = YW4Note.SortOrder
            cNote.Tags = YW4Note.Tags
            cNote.Title = YW4Note.Title
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
