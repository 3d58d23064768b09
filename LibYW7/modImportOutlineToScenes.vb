Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Module modImportOutlineToScenes
    
    Private HelpText As String = "A suitable file will consist of separate paragraphs, one per scene." & vbCrLf & _
                                            "Each paragraph is a scene description. The first sentence will be used as the short description." & vbCrLf & _
                                            "After importing, there will be one new chapter for every three scenes."

    ''' <summary>
    ''' Fills cProject from an outline: each non-blank paragraph becomes a scene, with the paragraph
    ''' as its description and the first sentence as its title. Returns False if the import failed,
    ''' with the error logged.
    ''' </summary>
    Public Function ImportOutlineToScenes(cProject As clsProject, strContent As String, PlainText As Boolean) As Boolean

        Dim Result As Boolean = False
        Dim ChapterNumber As Integer
        Dim ShortDesc As String
        Dim DotPos As Integer
        Dim CHID As Integer
        Dim SceneCount As Integer = 0
        Dim cScene As clsScene
        Dim cChapter As clsChapter
        Dim [cChar] As clsCharacter
        
        Try
        ' This overwrites the title and author of the project passed in, before parsing.
        cProject.Title = "Imported Project"
        cProject.AuthorName = ""
        Try
            
            If PlainText = False Then
                strContent = cRTF.RTFToMarkup(strContent)
            End If
            
            'Replace CRLF with LF so each paragraph is only on one line
            strContent = strContent.Replace(vbCrLf, vbLf)
            'Now replace LF with CRLF
            strContent = strContent.Replace(vbLf, vbCrLf)
            ChapterNumber = 0

            Dim paragraphs() As String
            paragraphs = Split(strContent, vbCrLf)
            
            'Placeholder character to hang scenes onto in indexes where there's no character:
            [cChar] = New clsCharacter
            [cChar].Title = "Unnamed"
            cProject.AddChar([cChar])

            For ParaIndex = 0 To paragraphs.Length - 1
                If Trim(paragraphs(ParaIndex)) <> "" Then
                    'First, find the end of the first sentence to use as the short description
                    DotPos = Instr(paragraphs(ParaIndex), ".", CompatStd.CompareMethod.Text)
                    ' If "!" comes before the first ".", the sentence ends there, e.g. "Run! Now."
                    ' gives "Run!".
                    If Instr(paragraphs(ParaIndex), "!", CompatStd.CompareMethod.Text) <> 0 And (DotPos = 0 Or Instr(paragraphs(ParaIndex), "!", CompatStd.CompareMethod.Text) < DotPos) Then
                        'And if there's an explamation mark BEFORE the full stop, shorten 
                        'short desc to end at that:
                        DotPos = Instr(paragraphs(ParaIndex), "!", CompatStd.CompareMethod.Text)
                    End If
                    If DotPos <> 0 Then
                        ' InStr is 1-based, so Left keeps the punctuation mark, e.g. "She runs.
                        ' Then" gives "She runs."
                        ShortDesc = Left(paragraphs(ParaIndex), DotPos)
                    Else
                        ShortDesc = "No short description"
                    End If
                    ' The test uses the count of scenes added so far, so a chapter
                    ' starts at scenes 0, 3, 6 and so on.
                    If (SceneCount Mod 3) = 0 Then
                        'Every three scenes, add a chapter
                        ChapterNumber = ChapterNumber + 1
                        cChapter = New clsChapter
                        cChapter.Title = "Chapter " & ChapterNumber
                        cChapter.DescText = ""
                        cProject.AddChapter(cChapter)
                        'Capture new chapter's ID to hang scenes onto:
                        CHID = cChapter.ID
                    End If
                    
                    cScene = New clsScene
                    cScene.Markup = ""
                    cScene.Title = ShortDesc
                    cScene.DescText = paragraphs(ParaIndex)
                    cScene.Goal = ""
                    cScene.Conflict = ""
                    cScene.Outcome = ""
                    cScene.SetViewpointByID([cChar].ID)
                    cProject.AddSceneToProjectAndChapter(cScene, CHID)
                    SceneCount = SceneCount + 1
                End If 'Not empty para
            Next ParaIndex

            ' The project is saved only when every paragraph was imported. The outer handler
            ' rethrows anything the inner one does not catch.
            cProject.CriticalSave()
            Result = True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Catch ex As Exception
            Throw ex
        End Try
        Return Result
    End Function
    
End Module
