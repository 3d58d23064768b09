' Converts a loaded yW3 project into a new clsProject and returns it as XML from
' EntireProjectAsXML. Project settings are copied first, then characters, items, locations,
' chapters and finally scenes. Each of these goes through its own Transfer routine, which copies
' fields onto a fresh object before it is added. IDs are copied from the yW3 objects rather than
' assigned anew, so the character, item, location, chapter and viewpoint IDs that scenes carry
' keep pointing at the same records in the new project. Scenes come last and are attached to the
' chapter named by their BelongsToChID.
Imports LibLorbeto.Globals

Public Class clsImportYW3

    ''' <summary>
    ''' Convert a YW3 file to a current project and return the xml string
    ''' </summary>
    ''' <param name="YW3File">string containing yW3 file</param>
    ''' <returns>String containing the new project xml</returns>
    Public Function YW3ToCurrent(YW3File As String) As String

        Dim OldProject As New clsYW3Project
        Dim NewProject As New clsProject

        Try

            ' ImportYW3 signals failure by returning False; that result is turned into an
            ' exception, so no partial project is returned.
            If Not OldProject.ImportYW3(YW3File, False) Then
                Throw New Exception("There was an error loading your yW3 project")
            End If

            Dim Chapter As clsChapter
            Dim Scene As clsScene
            Dim Character As clsCharacter
            Dim NewItem As clsItem
            Dim NewLocation As clsLocation

            ' load the data into the new project
            With OldProject
                NewProject.Title = OldProject.Title
                NewProject.AuthorName = OldProject.AuthorName
                ' Deadline slots are indexed 1 to 5, and each slot's end and start dates are
                ' copied as a pair.
                For intChapter As Integer = 1 To 5 : NewProject.DeadlineDate(intChapter) = OldProject.DeadlineDate(intChapter) : NewProject.DeadlineStartDate(intChapter) = OldProject.DeadlineStartDate(intChapter) : Next intChapter
                NewProject.WordCountStart = OldProject.WordCountStart
                NewProject.WordTarget = OldProject.WordTarget
                NewProject.WordTargetEndDate = OldProject.WordTargetEndDate
                NewProject.WordTargetStartDate = OldProject.WordTargetStartDate

                ' work on the characters
                For Each YW3Char As clsYW3Character In OldProject.Chars
                    Character = New clsCharacter
                    TransferChar(YW3Char, Character)
                    NewProject.AddChar(Character)
                Next

                ' work with the items
                For Each YW3Item As clsYW3Item In OldProject.Items
                    NewItem = New clsItem
                    TransferItem(YW3Item, NewItem)
                    NewProject.AddItem(NewItem)
                Next

                ' work with the locations
                For Each YW3Location As clsYW3Location In OldProject.Locations
                    NewLocation = New clsLocation
                    TransferLocation(YW3Location, NewLocation)
                    NewProject.AddLocation(NewLocation)
                Next

                ' work on the chapters
                For Each YW3Chapter As clsYW3Chapter In OldProject.Chapters
                    ' Each chapter is built, and its scene list set up, by TransferChapter before
                    ' the chapter is added to the project.
                    Chapter = New clsChapter
                    TransferChapter(NewProject, YW3Chapter, Chapter)
                    NewProject.AddChapter(Chapter)
                Next

                ' work on the scenes
                For Each ow3Scene As clsYW3Scene In OldProject.Scenes
                    Scene = New clsScene
                    TransferScene(ow3Scene, Scene)
                    ' BelongsToChID has just been copied from the yW3 scene, so each scene goes
                    ' into the chapter with the same ID that was added above.
                    NewProject.AddSceneToProjectAndChapter(Scene, Scene.BelongsToChID)
                Next

            End With

            Return NewProject.EntireProjectAsXML
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub TransferChar(YW3Char As clsYW3Character,
                             cCh As clsCharacter)
        Try
            cCh.AKA = YW3Char.AlternateNames
            cCh.Bio = YW3Char.Bio
            cCh.DescText = YW3Char.DescText
            cCh.FullName = YW3Char.FullName
            cCh.Goals = YW3Char.Goals
            ' Keeping the yW3 ID lets scene character lists and viewpoints, which store IDs, match
            ' this character in the new project.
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

    Private Sub TransferItem(YW3Item As clsYW3Item,
                            cItem As clsItem)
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

    Private Sub TransferLocation(YW3Location As clsYW3Location,
                            cLocation As clsLocation)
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

    Private Sub TransferScene(YW3Scene As clsYW3Scene,
                              Scene As clsScene)

        Try

            Scene.BelongsToChID = YW3Scene.BelongsToChID
            Scene.Conflict = YW3Scene.Conflict
            Scene.Day_Renamed = YW3Scene.Day_Renamed
            Scene.DescText = YW3Scene.DescText
            ' The four custom fields use 1-based indices, matching the yW3 scene.
            For intField = 1 To 4 : Scene.Field(intField) = YW3Scene.Field(intField) : Next intField
            Scene.Goal = YW3Scene.Goal
            Scene.Hour_Renamed = YW3Scene.Hour_Renamed
            Scene.ID = YW3Scene.ID
            Scene.ImageFile = YW3Scene.ImageFile
            Scene.LastsDays = YW3Scene.LastsDays
            Scene.LastsHours = YW3Scene.LastsHours
            Scene.LastsMinutes = YW3Scene.LastsMinutes
            Scene.Minute_Renamed = YW3Scene.Minute_Renamed
            Scene.Notes = YW3Scene.Notes
            Scene.Outcome = YW3Scene.Outcome
            Scene.ReactionScene = YW3Scene.ReactionScene
            Scene.Status = YW3Scene.Status
            Scene.SubPlot = YW3Scene.SubPlot
            Scene.Tags = YW3Scene.Tags
            'ignore translated narrative and fiction language content. Will import fine but status = Edit


            Scene.Markup = cRTF.RTFToMarkup(YW3Scene.TextRTF)

            Scene.Title = YW3Scene.Title
            Scene.Unused = YW3Scene.Unused

            ' add the items, characters and locations to the scene
            Dim i As Integer
            ' The yW3 scene's item, character and location lists are read by 1-based index and
            ' copied as IDs. These line up with the entries added in YW3ToCurrent because those
            ' entries kept their yW3 IDs.
            For i = 1 To YW3Scene.ItemCount
                Scene.AddItemByID(YW3Scene.ItemIDByIndex(i))
            Next i

            For i = 1 To YW3Scene.CharCount
                Scene.AddCharByID(YW3Scene.CharIDByIndex(i))
            Next i

            For i = 1 To YW3Scene.LocationCount
                Scene.AddLocationByID(YW3Scene.LocationIDByIndex(i))
            Next i

            ' set the viewpoint character by ID
            Scene.SetViewpointByID(YW3Scene.ViewPointID)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub TransferChapter(cProject As clsProject,
                                YW3Chapter As clsYW3Chapter,
                              cChapter As clsChapter)

        Try

            cChapter.DescText = YW3Chapter.DescText
            cChapter.ID = YW3Chapter.ID
            cChapter.SortOrder = YW3Chapter.SortOrder
            cChapter.Tags = YW3Chapter.Tags
            cChapter.Title = YW3Chapter.Title
            ' Every imported chapter is set to the Normal type, whatever the source chapter held.
            cChapter.Type = ChapterOrSceneType.Normal
            cChapter.Unused = YW3Chapter.Unused

            ' starting with the last scene and working backwards to the first, add them to the overall project scene list and
            ' to this new chapter
            For intScene = YW3Chapter.SceneCount To 1 Step -1
                ' Only scene IDs are passed here; the scenes' own contents are transferred later
                ' by TransferScene in YW3ToCurrent.
                AddSceneToChapter(cProject, cChapter, YW3Chapter.SceneIDByIndex(intScene))
            Next intScene

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
