Imports LibLorbeto.Globals

''' <summary>
''' Converts a yWriter2 project file into current project XML.
''' </summary>
Public Class clsImportYW2

    ''' <summary>
    ''' An empty path skips loading and returns the XML of an empty project.
    ''' </summary>
    Public Function YW2ToCurrent(YW2File As String) As String

        Dim OldProject As New yWriter2.clsYW2Project
        Dim NewProject As New clsProject

        Dim intChapter As Integer
        Dim intScene As Integer
        Dim Chapter As clsChapter
        Dim Scene As clsScene
        Dim strActor As String
        Dim idActor As Integer
        Dim strViewPointID As String = ""
        Dim blnThisActorExists As Boolean

        Try
            If YW2File <> "" Then

                ' read in the project data
                OldProject.LoadProject(YW2File)

                ' set the project data
                NewProject.Title = OldProject.ProjectTitle
                NewProject.AuthorName = OldProject.AuthorName
                ' Deadline slots 1 to 5 are copied pairwise, start date with end date.
                For intChapter = 1 To 5 : NewProject.DeadlineDate(intChapter) = OldProject.DeadlineDate(intChapter) : NewProject.DeadlineStartDate(intChapter) = OldProject.DeadlineStartDate(intChapter) : Next intChapter
                NewProject.WordCountStart = OldProject.WordCountStart
                NewProject.WordTarget = OldProject.WordTarget
                NewProject.WordTargetEndDate = OldProject.WordTargetEndDate
                NewProject.WordTargetStartDate = OldProject.WordTargetStartDate

                ' Old chapters and scenes are 1-based. Each chapter is added before its scenes so
                ' Chapter.ID is set when they attach.
                For intChapter = 1 To OldProject.ChapterCount

                    ' make sure we add the chapters correctly, and populate the scenes afterwards
                    Chapter = New clsChapter
                    Chapter.Title = OldProject.Chapter(intChapter).ChapterTitle
                    NewProject.AddChapter(Chapter)

                    For intScene = 1 To OldProject.Chapter(intChapter).SceneCount

                        ' work some magic on the scene entries too
                        Scene = New clsScene
                        With Scene
                            ' direct copies between version 2 and 3 below
                            .Conflict = OldProject.Chapter(intChapter)(intScene).Conflict
                            .Day_Renamed = OldProject.Chapter(intChapter)(intScene).Day_Renamed
                            .DescText = OldProject.Chapter(intChapter)(intScene).LongDesc
                            .Field(1) = OldProject.Chapter(intChapter)(intScene).Field1
                            .Field(2) = OldProject.Chapter(intChapter)(intScene).Field2
                            .Field(3) = OldProject.Chapter(intChapter)(intScene).Field3
                            .Field(4) = OldProject.Chapter(intChapter)(intScene).Field4
                            .Goal = OldProject.Chapter(intChapter)(intScene).Goal
                            .Hour_Renamed = OldProject.Chapter(intChapter)(intScene).Hour_Renamed
                            .LastsDays = OldProject.Chapter(intChapter)(intScene).LastsDays
                            .LastsHours = OldProject.Chapter(intChapter)(intScene).LastsHours
                            .LastsMinutes = OldProject.Chapter(intChapter)(intScene).LastsMinutes
                            .Minute_Renamed = OldProject.Chapter(intChapter)(intScene).Minute_Renamed
                            ' Result becomes Outcome. Below, Desc becomes the title, while
                            ' LongDesc became DescText above.
                            .Outcome = OldProject.Chapter(intChapter)(intScene).Result
                            .Status = OldProject.Chapter(intChapter)(intScene).Status
                            ' changes for yW3 below
                            .Markup = OldProject.Chapter(intChapter)(intScene).Content
                            .Title = OldProject.Chapter(intChapter)(intScene).Desc

                            ' one little difference is the characters. For yW3 we add characters to the scenes by their ID.
                            ' For yW2 we store it as an actor name. To fix this we need to check if the actor exists yet
                            ' add them if not, then get the actor ID and use that for the scene

                            strActor = OldProject.Chapter(intChapter)(intScene).Actor
                            ' Only a positive actor number sets a viewpoint. Otherwise the scene
                            ' has none.
                            idActor = OldProject.ActorNum(strActor)
                            If idActor > 0 Then

                                ' do a quick check to see if we already have this character
                                blnThisActorExists = False
                                ' Matching by title with StringsEqual means an actor seen in an
                                ' earlier scene reuses the same character.
                                For Each Existing_Char As clsCharacter In NewProject.Chars
                                    If cText.StringsEqual(Existing_Char.Title, strActor) Then
                                        strViewPointID = CStr(Existing_Char.ID)
                                        blnThisActorExists = True
                                        Exit For
                                    End If
                                Next Existing_Char

                                ' if the actor doesn't exist create a new character for them
                                If blnThisActorExists = False Then
                                    Dim Viewpoint As New clsCharacter
                                    Viewpoint.Title = OldProject.Actor(idActor).ActorName
                                    Viewpoint.AKA = OldProject.Actor(idActor).AlternateNames
                                    Viewpoint.Bio = OldProject.Actor(idActor).Bio
                                    Viewpoint.FullName = OldProject.Actor(idActor).FullName
                                    Viewpoint.Goals = OldProject.Actor(idActor).Goals
                                    NewProject.AddChar(Viewpoint)
                                    strViewPointID = CStr(Viewpoint.ID)
                                End If

                                ' call the viewpoint routine with the character ID
                                .SetViewpointByID(CInt(strViewPointID))

                            End If

                            ' Wordcount is read after Markup is set, so it reflects the scene
                            ' text.
                            cLog.AddAction("Added " & .Title & " of " & .Wordcount & " words")

                        End With

                        ' add to the project by chapter
                        NewProject.AddSceneToProjectAndChapter(Scene, Chapter.ID)

                    Next intScene
                Next intChapter

                ' now that we've done OK with the scenes, let's add anyone who hasn't been used as a viewpoint
                For intChapter = 1 To OldProject.ActorCount
                    strActor = OldProject.Actor(intChapter).ActorName

                    blnThisActorExists = False
                    For Each Existing_Char As clsCharacter In NewProject.Chars
                        If cText.StringsEqual(Existing_Char.Title, strActor) Then
                            blnThisActorExists = True
                            Exit For
                        End If
                    Next Existing_Char

                    ' if the actor doesn't exist create a new character for them
                    If blnThisActorExists = False Then
                        Dim Viewpoint As New clsCharacter
                        Viewpoint.Title = OldProject.Actor(intChapter).ActorName
                        Viewpoint.AKA = OldProject.Actor(intChapter).AlternateNames
                        Viewpoint.Bio = OldProject.Actor(intChapter).Bio
                        Viewpoint.FullName = OldProject.Actor(intChapter).FullName
                        Viewpoint.Goals = OldProject.Actor(intChapter).Goals
                        NewProject.AddChar(Viewpoint)

                        cLog.AddAction("Added " & Viewpoint.Title & " (Unused Character)")
                    End If
                Next intChapter

            End If


            ' The XML is returned, not the project object.
            Return NewProject.EntireProjectAsXML

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
