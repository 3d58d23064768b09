' Converts a YW4 project file into the current project's XML text. YW4toCurrent loads the file
' through clsYW4Project, copies the project-level fields, then builds a new clsProject record by
' record through the Transfer helpers. Notes, characters, items and locations go first, then
' chapters, then scenes. That order puts each chapter into the new project before the scenes that
' name it through BelongsToChID are added. Each step's progress and ID changes go to cLog, and any
' failure is passed up to the caller, so no partial XML is returned.
Imports LibLorbeto.Globals

Public Class clsImportYW4
    
    ''' <summary>
    ''' Returns the whole new project as XML, taken from EntireProjectAsXML once every record has
    ''' been added. A load failure or any exception from the helpers reaches the caller.
    ''' </summary>
    Public Function YW4toCurrent(YW4File As String) As String
        
        Dim cYW4Proj As New clsYW4Project
        Dim cNewProject As New clsProject
        Dim cChapter As clsChapter
        Dim cScene As clsScene
        Dim cNote As clsNote
        Dim [cChar] As clsCharacter
        Dim cItem As clsItem
        Dim cLocation As clsLocation
        Dim i As Integer

        Try

            ' ImportYW4 reports failure as False rather than throwing, so it is turned into an
            ' exception here to stop the conversion before anything is built.
            If cYW4Proj.ImportYW4(YW4File) = False Then
                Throw New Exception("There was an error loading your YW4 project")
            End If

            'Areas where YW6 project expands on YW4
            'ByPart for chapters and Total Scene Count for the project
            'Project Seetings, Find and Replace History SearchStrings, TextFormat, CorkBoardHeight, CorkBoardWidth
            'Custom Character Fields with six values - only populate the four values from YW4
        
            cNewProject.Title = cYW4Proj.Title
            cNewProject.AuthorName = cYW4Proj.AuthorName
            ' Both projects index their deadline pairs from 1 to 5, so each slot copies straight
            ' across.
            For i = 1 To 5
                cNewProject.DeadlineDate(i) = cYW4Proj.DeadlineDate(i)
                cNewProject.DeadlineStartDate(i) = cYW4Proj.DeadlineStartDate(i)
            Next i
        
            cNewProject.WordCountStart = cYW4Proj.WordCountStart
            cNewProject.WordTarget = cYW4Proj.WordTarget
            cNewProject.WordTargetEndDate = cYW4Proj.WordTargetEndDate
            cNewProject.WordTargetStartDate = cYW4Proj.WordTargetStartDate
            cNewProject.AuthorBio = cYW4Proj.AuthorBio
            cNewProject.DescText = cYW4Proj.DescText

            ' The chapter that ends the YW4 beginning becomes the chapter that starts the middle,
            ' and the one that ends the middle becomes the one that starts the end; the same
            ' chapter IDs carry over.
            cNewProject.StartMiddleChID = cYW4Proj.EndBeginningChID
            cNewProject.StartEndChID = cYW4Proj.EndMiddleChID
            ' Only field titles 1 to 4 are copied from YW4.
            For i = 1 To 4
                cNewProject.FieldTitle(i) = cYW4Proj.FieldTitle(i)
            Next i

            For Each cYW4Note As clsYW4Note In cYW4Proj.Notes
                cNote = New clsNote
                TransferNote(cYW4Note, cNote)
                cNewProject.AddNote(cNote)
            Next cYW4Note

            For Each YW4Char As clsYW4Character In cYW4Proj.Chars
                [cChar] = New clsCharacter
                TransferChar(YW4Char, [cChar])
                cNewProject.AddChar([cChar])
                ' AddChar can leave the character with an ID other than the one TransferChar
                ' copied, so each such change is logged with the old and new IDs.
                If [cChar].ID <> YW4Char.ID Then
                    cLog.AddAction("Char ID " & YW4Char.ID & " changed to " & [cChar].ID & " in new project.")
                End If
            Next YW4Char

            For Each YW4Item As clsYW4Item In cYW4Proj.Items
                cItem = New clsItem
                TransferItem(YW4Item, cItem)
                cNewProject.AddItem(cItem)
            Next YW4Item

            For Each YW4Location As clsYW4Location In cYW4Proj.Locations
                cLocation = New clsLocation
                TransferLocation(YW4Location, cLocation)
                cNewProject.AddLocation(cLocation)
            Next YW4Location
        
            ' Chapters are added before scenes, so the chapter each scene names already exists in
            ' the new project when AddSceneToProjectAndChapter runs.
            For Each YW4Chapter As clsYW4Chapter In cYW4Proj.Chapters
                cChapter = New clsChapter
                TransferChapter(cNewProject, YW4Chapter, cChapter)
                cNewProject.AddChapter(cChapter)
            Next YW4Chapter

            For Each YW4Scene As clsYW4Scene In cYW4Proj.Scenes
                cScene = New clsScene
                TransferScene(YW4Scene, cScene)
                ' Logged before the add, so the log shows the intended chapter even if the add
                ' throws.
                cLog.AddAction("Setting BelongsToChID to " & cScene.BelongsToChID & " in scene ID: " & cScene.ID)
                cNewProject.AddSceneToProjectAndChapter(cScene, cScene.BelongsToChID)
            Next YW4Scene

            YW4toCurrent = cNewProject.EntireProjectAsXML
            
        Catch ex As Exception
            
            Throw ex
            
        End Try
        
    End Function
    
    ''' <summary>
    ''' Copies each character field one to one, keeping the YW4 ID. AlternateNames becomes AKA.
    ''' </summary>
    Private Sub TransferChar(YW4Char As clsYW4Character, cCh As clsCharacter)
        
        Try
        With cCh
            .AKA = YW4Char.AlternateNames
            .Bio = YW4Char.Bio
            .DescText = YW4Char.DescText
            .FullName = YW4Char.FullName
            .Goals = YW4Char.Goals
            .ID = YW4Char.ID
            .ImageFile = YW4Char.ImageFile
            .Major = YW4Char.Major
            .Notes = YW4Char.Notes
            .SortOrder = YW4Char.SortOrder
            .Tags = YW4Char.Tags
            .Title = YW4Char.Title
            .Unused = YW4Char.Unused
        End With
        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub
    
    ''' <summary>
    ''' Copies each item field one to one, keeping the YW4 ID.
    ''' </summary>
    Private Sub TransferItem(YW4Item As clsYW4Item, cItem As clsItem)
        
        Try
        With cItem
            .DescText = YW4Item.DescText
            .ID = YW4Item.ID
            .ImageFile = YW4Item.ImageFile
            .SortOrder = YW4Item.SortOrder
            .Tags = YW4Item.Tags
            .Title = YW4Item.Title
            .Unused = YW4Item.Unused
        End With
        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub
    
    ''' <summary>
    ''' Copies each location field one to one, keeping the YW4 ID.
    ''' </summary>
    Private Sub TransferLocation(YW4Location As clsYW4Location, cLocation As clsLocation)
        
        Try
        With cLocation
            .DescText = YW4Location.DescText
            .ID = YW4Location.ID
            .ImageFile = YW4Location.ImageFile
            .SortOrder = YW4Location.SortOrder
            .Tags = YW4Location.Tags
            .Title = YW4Location.Title
            .Unused = YW4Location.Unused
        End With
        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub
    
    ''' <summary>
    ''' Copies the scene's scalar fields and converts its RTF text to markup. It then relinks items,
    ''' characters, locations and the viewpoint by their YW4 IDs, reading each list by 1-based
    ''' index.
    ''' </summary>
    Private Sub TransferScene(YW4Scene As clsYW4Scene, Scene As clsScene)
        
        Dim ItemCount As Integer
        Dim CharCount As Integer
        Dim LocationCount As Integer
        Dim i As Integer
        
        Try
            With Scene
                .BelongsToChID = YW4Scene.BelongsToChID
                .Conflict = YW4Scene.Conflict
                .Day_Renamed = YW4Scene.Day_Renamed
                .DescText = YW4Scene.DescText
                '.Field(1-4) = YW4Scene.Field(1-4)
                For i = 1 To 4
                    ' Reads the YW4 scene's default indexed property for each of fields 1 to 4.
                    .Field(i) = YW4Scene(i)
                Next i
                .Goal = YW4Scene.Goal
                .Hour_Renamed = YW4Scene.Hour_Renamed
                .ID = YW4Scene.ID
                .ImageFile = YW4Scene.ImageFile
                .LastsDays = YW4Scene.LastsDays
                .LastsHours = YW4Scene.LastsHours
                .LastsMinutes = YW4Scene.LastsMinutes
                .Minute_Renamed = YW4Scene.Minute_Renamed
                .Notes = YW4Scene.Notes
                ' YW4 scene text is RTF; the new scene keeps only the markup produced from it.
                .Markup = cRTF.RTFToMarkup(YW4Scene.TextRTF)
                .Outcome = YW4Scene.Outcome
                .ReactionScene = YW4Scene.ReactionScene
                .Status = YW4Scene.Status
                .SubPlot = YW4Scene.SubPlot
                .Tags = YW4Scene.Tags
                .Title = YW4Scene.Title
                .Unused = YW4Scene.Unused

                ' Each count is read once before its loop. A count of 0 skips the loop, so the
                ' scene gets no links of that kind.
                ItemCount = YW4Scene.ItemCount
                For i = 1 To ItemCount
                    .AddItemByID(YW4Scene.ItemIDByIndex(i))
                Next i
                CharCount = YW4Scene.CharCount
                For i = 1 To CharCount
                    .AddCharByID(YW4Scene.CharIDByIndex(i))
                Next i
                LocationCount = YW4Scene.LocationCount
                For i = 1 To LocationCount
                    .AddLocationByID(YW4Scene.LocationIDByIndex(i))
                Next i
                ' The viewpoint is set by the YW4 character ID, like the other links above.
                .SetViewpointByID(YW4Scene.ViewPointID)
        
            End With
        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub
    
    ''' <summary>
    ''' Copies the chapter's fields and marks every imported chapter as Normal, whatever the source.
    ''' It then attaches the scene IDs YW4 lists for it, in YW4 order, through AddSceneToChapter
    ''' with the target project. Finally it logs the scene list the new chapter ends up with, so it
    ''' can be compared against the YW4 order.
    ''' </summary>
    Private Sub TransferChapter(cProject As clsProject, YW4Chapter As clsYW4Chapter, cChapter As clsChapter)
    
        Dim i As Integer
        Dim intSCID As Integer

        Try

            With cChapter
                .DescText = YW4Chapter.DescText
                .ID = YW4Chapter.ID
                .SortOrder = YW4Chapter.SortOrder
                .Tags = YW4Chapter.Tags
                .Title = YW4Chapter.Title
                .Type = ChapterOrSceneType.Normal
                .Unused = YW4Chapter.Unused

                ' The scene IDs are taken by 1-based index, so a chapter with no scenes runs the
                ' loop zero times.
                For i = 1 To YW4Chapter.SceneCount
                    
                    intSCID = YW4Chapter.SceneIDByIndex(i)
                    AddSceneToChapter(cProject, cChapter, intSCID)
                    cLog.AddAction("Added scene ID " & intSCID & " to chapter ID " & YW4Chapter.ID)
    
                Next i
                
                ' This reads back from the new chapter, not the YW4 one, so the log shows what
                ' AddSceneToChapter actually produced.
                For i = 1 To cChapter.SceneCount
                   cLog.AddAction("In new chapter, scene #" & i & "'s ID is " & cChapter.SceneIDByIndex(i))
                Next i

                
            End With
        Catch ex As Exception
            Throw ex
        End Try
    
    End Sub
    
    ''' <summary>
    ''' Copies each note field one to one, keeping the YW4 ID.
    ''' </summary>
    Private Sub TransferNote(YW4Note As clsYW4Note, cNote As clsNote)
        
        Try
            With cNote
                .DescText = YW4Note.DescText
                .ID = YW4Note.ID
                .SortOrder = YW4Note.SortOrder
                .Tags = YW4Note.Tags
                .Title = YW4Note.Title
            End With 'cNote
        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub
    
End Class
