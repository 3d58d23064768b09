' Turns an outline, one paragraph per scene, into scenes and chapters of a project. The text is
' converted from RTF when needed, line endings are made uniform CRLF, and each non-blank line
' becomes one scene whose description is the whole line and whose title is its first sentence. A
' new chapter is opened before every third scene, every scene takes a newly added placeholder
' character as viewpoint, and the project is saved once at the end.
Imports LibLorbeto.Globals.modGlobals
Imports LibLorbeto.Compat.modCompatGlobals
Imports LibLorbeto.Compat.CompatStd

Public Module modImportOutlineToScenes
    Private HelpText As String = "A suitable file will consist of separate paragraphs, one per scene." & vbCrLf & "Each paragraph is a " &
        "scene description. The first sentence will be used as the short description." & vbCrLf &
        "After importing, there will be one new chapter for every three scenes."
    Public Function ImportOutlineToScenes(cProject As clsProject, strContent As String, PlainText As Boolean) As Boolean
        Dim ChapterNumber As Integer
        Dim SceneCounter As Integer
        Dim varContent As String()
        Dim ShortDesc As String
        Dim SentenceEnd As Integer
        Dim i As Integer
        Dim cChapter As clsChapter
        Dim cScene As clsScene
        Dim cCharacter As clsCharacter
        Dim NewChapterID As Integer
        Try
            ' The project's title and author are overwritten before the import starts and stay
            ' changed even if the import then fails.
            cProject.Title = "Imported Project"
            cProject.AuthorName = ""
            Try
                'No need to create a blank project, because we are importing into an existing project.
                If Not PlainText Then strContent = cRTF.RTFToMarkup(strContent)
                ' Collapsing CRLF to LF and expanding every LF back to CRLF lets the split below
                ' treat bare LF and CRLF line ends alike.
                strContent = strContent.Replace(vbCrLf, vbLf)
                strContent = strContent.Replace(vbLf, vbCrLf)

                ChapterNumber = 0
                SceneCounter = 0
                varContent = Split(strContent, vbCrLf, False)
                cCharacter = New clsCharacter
                cCharacter.Title = "Unnamed"
                cProject.AddChar(cCharacter)
                For i = 0 To varContent.Length - 1
                    ' Blank or whitespace-only lines are skipped and not counted, so they never
                    ' start a chapter.
                    If Trim(varContent(i)) = "" Then Continue For
                    SentenceEnd = InStr(varContent(i), ".", CompareMethod.Text)
                    ' The short description ends at whichever comes first of '.' and '!', and
                    ' includes it: 'Tom flees! He hides.' gives 'Tom flees!'. With neither, the
                    ' text 'No short description' is used.
                    If InStr(varContent(i), "!", CompareMethod.Text) <> 0 And (SentenceEnd = 0 Or InStr(varContent(i), "!", CompareMethod.Text) < SentenceEnd) Then SentenceEnd = InStr(varContent(i), "!", CompareMethod.Text)
                    If SentenceEnd <> 0 Then ShortDesc = Left(varContent(i), SentenceEnd) Else ShortDesc = "No short description"
                    ' SceneCounter values 0, 3 and 6 open chapters 1, 2 and 3, so scenes 1 to 3 go
                    ' into Chapter 1 and scene 4 starts Chapter 2.
                    If SceneCounter Mod 3 = 0 Then
                        ChapterNumber = ChapterNumber + 1
                        cChapter = New clsChapter
                        With cChapter
                            .Title = "Chapter " & ChapterNumber
                            .DescText = ""
                        End With
                        cProject.AddChapter(cChapter)
                        NewChapterID = cChapter.ID
                    End If
                    cScene = New clsScene
                    With cScene
                        .Markup = ""
                        .Title = ShortDesc
                        .DescText = varContent(i)
                        .Goal = ""
                        .Conflict = ""
                        .Outcome = ""
                        .SetViewpointByID(cCharacter.ID)
                    End With
                    cProject.AddSceneToProjectAndChapter(cScene, NewChapterID)
                    SceneCounter = SceneCounter + 1
                Next
                cProject.CriticalSave()
                Return True
            Catch ex As Exception
                ' Errors in this block are logged and turned into a False result; only errors
                ' outside it, such as from setting the title, are rethrown.
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Module
