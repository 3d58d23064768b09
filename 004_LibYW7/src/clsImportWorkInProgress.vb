' Turns a manuscript held as RTF or plain text into chapters and scenes of an existing project.
' ImportWorkInProgressFromFile reads the file, sets the RTF converter's debug folder, picks plain
' or RTF handling from the extension and hands the text to ExtractWorkInProgress. That method
' converts RTF to the project's markup, adds one placeholder character, then cuts the text at each
' numbered chapter heading and each chapter at each scene separator. Every piece becomes a scene
' attached through cProject to the chapter just added, titled from up to 80 characters of its
' plain text. OLDExtractWorkInProgress splits on the bare heading text instead and keeps material
' before the first heading as a prologue chapter.
Imports LibLorbeto.Globals.modGlobals
Imports LibLorbeto.Compat.modCompatGlobals
Imports LibLorbeto.Compat.CompatStd

Public Class clsImportWorkInProgress
    ''' <summary>
    ''' Usage text appended to the error OLDExtractWorkInProgress raises when it finds no chapter
    ''' headings.
    ''' </summary>
    Private HelpText As String

    Sub New()
        HelpText = "A work in progress is an HTML, RTF or TXT file with the following delimiters:" & vbCrLf &
            "The file should contain chapter headings such as 'Chapter 1', 'Chapter 2' and so on." & vbCrLf &
            "Optional: if there are multiple scenes per chapter, they should be separated with three asterisks on a blank line: * * *"
    End Sub

    ''' <summary>
    ''' Returns whatever ExtractWorkInProgress returns; the extension test ignores case, so 'RTF'
    ''' and 'Txt' both pass. Every exception raised inside, including the one for other extensions,
    ''' reaches the caller as a new exception whose message names the file and suggests it may be
    ''' open in another program.
    ''' </summary>
    Public Function ImportWorkInProgressFromFile(cProject As clsProject, ImportFilename As String, ChapterHeading As String, SceneSep As String) As Boolean
        Try
            ' The RTF converter's debug output is pointed at the folder holding the imported file
            ' before any conversion runs.
            cRTF.DebugPath = cFile.PathOnly(ImportFilename)
            Dim strContents = cFile.ReadAsciiForcedF(ImportFilename)
            If cFile.ExtOnly(ImportFilename).ToLower = "rtf" Then
                Return ExtractWorkInProgress(cProject, strContents, ChapterHeading, SceneSep, False)
            End If
            If cFile.ExtOnly(ImportFilename).ToLower = "txt" Then
                Return ExtractWorkInProgress(cProject, strContents, ChapterHeading, SceneSep, True)
            End If
            Throw New Exception("Only RTF and TXT files can be imported")
        Catch ex As Exception
            Throw New Exception("Unable to read " & ImportFilename & vbCrLf & "Please ensure the file is not open in another program.")
        End Try
    End Function

    ''' <summary>
    ''' Returns True once every chapter and scene has been added; an exception is logged with the
    ''' method name and rethrown, leaving anything already added in cProject.
    ''' </summary>
    Public Function ExtractWorkInProgress(cProject As clsProject, strRTF As String, ChapterHeading As String, Scenesep As String, PlainText As Boolean) As Boolean
        Try
            Dim strMarkup As String = ""
            Dim strScene As String = ""
            Dim Raw As String
            Dim NewChapterID As Integer

            Try
                If PlainText Then
                    strMarkup = strRTF
                Else
                    strMarkup = cRTF.RTFToMarkup(strRTF)
                End If
                Dim NewCharacter = New clsCharacter
                NewCharacter.Title = "Unnamed"
                NewCharacter.DescText = "Rename and update the fields to suit your primary character"
                ' The character is added before any heading is searched for, so even text with no
                ' matching heading leaves it in the project and still returns True.
                cProject.AddChar(NewCharacter)
                'Find the chapter headings
                'OK this is where it gets sneaky:
                'Find the locations of the chapter headings, then extract the content into new files
                Dim oRegex = New Text.RegularExpressions.Regex(Text.RegularExpressions.Regex.Escape(ChapterHeading) & "[ ]+\d+")
                Dim oMatch As Text.RegularExpressions.Match
                Dim NewChapter As clsChapter
                Dim i As Integer
                Dim oMatches As Text.RegularExpressions.MatchCollection
                ' The heading text is escaped so it matches literally, and it must be followed by
                ' one or more spaces and a number: with 'Chapter', 'Chapter 12' and 'Chapter   3'
                ' match but 'Chapter12' and 'Chapter One' do not. Matches come in order of
                ' position, so consecutive matches bound each chapter.
                oMatches = oRegex.Matches(strMarkup)
                For i = 0 To oMatches.Count - 1
                    oMatch = oMatches(i)
                    'Create a new chapter
                    NewChapter = New clsChapter
                    ' The chapter title is the matched text itself, number and spacing included.
                    NewChapter.Title = oMatch.Value
                    NewChapter.DescText = ""
                    cProject.AddChapter(NewChapter)
                    ' The ID is read after AddChapter, and every scene below is attached by this
                    ' ID.
                    NewChapterID = NewChapter.ID
                    ' Each chapter's text runs from the end of its heading to the start of the
                    ' next heading, or to the end of the text for the last one; text before the
                    ' first heading is not placed in any chapter.
                    If i < oMatches.Count - 1 Then
                        'Scan ahead and grab all of the text between this heading and the next one
                        Dim oMatch2 = oMatches(i + 1)
                        ' A heading at index 100 of length 9 followed by the next at index 500
                        ' gives Substring(109, 391).
                        Raw = strMarkup.Substring(oMatch.Index + oMatch.Length, oMatch2.Index - oMatch.Index - oMatch.Length)
                    Else
                        'Last chapter
                        Raw = strMarkup.Substring(oMatch.Index + oMatch.Length)
                    End If
                    'Now this raw chapter could contain many scene separators (*  *  *)
                    Dim varScenes = Split(Raw, Scenesep, False)
                    Dim NewScene As clsScene
                    ' Each piece between scene separators becomes one scene, numbered from 1 by j
                    ' + 1 for fallback titles and descriptions.
                    For j = 0 To varScenes.Count - 1
                        'Create a new scene
                        NewScene = New clsScene
                        'VB.net has an insertion hack
                        'Pressing Return inserts simple crlf (line break)
                        'Pressing Enter inserts hard end of paragraph
                        Raw = varScenes(j)
                        ' Collapsing CRLF to LF and then expanding every LF back to CRLF gives
                        ' uniform breaks without doubling: 'a' CRLF 'b' LF 'c' becomes 'a' LF 'b'
                        ' LF 'c', then 'a' CRLF 'b' CRLF 'c'.
                        Raw = Replace(Raw, vbCrLf, vbLf)
                        Raw = Replace(Raw, vbLf, vbCrLf)
                        strScene = Raw
                        ' A piece with nothing left once markup is stripped and junk trimmed gets
                        ' empty markup and title; the title becomes 'Scene n' below and the scene
                        ' is still added.
                        If cText.EatJunkFromBothEnds(cRTF.StripMarkupFormatting(strScene)).Length = 0 Then
                            NewScene.Title = ""
                            NewScene.Markup = ""
                        Else
                            'Break markup that straddles scene boundaries
                            'Potentially markup could begin (but not end) on one line and extend across several lines
                            Dim TruncLength As Integer = strScene.Length
                            If TruncLength > 20 Then TruncLength = 20
                            Dim trunc As String = strScene.Substring(0, TruncLength)
                            Dim temp As String = trunc
                            temp = Replace(temp, vbCrLf, "")
                            temp = System.Text.RegularExpressions.Regex.Replace(temp, "\[\/[a-z]+[0-9]?\]", "")
                            ' The rewrite applies only when the head changed and the scene is
                            ' longer than 20 characters, so scenes of 20 characters or fewer keep
                            ' stray tags and breaks.
                            If temp <> trunc AndAlso strScene.Length > 20 Then
                                strScene = temp & strScene.Substring(TruncLength)
                            End If
                            'Markup could end (but not begin) on one line and extend back to previous lines
                            If TruncLength > 10 Then TruncLength = 10
                            ' Tail cleanup looks at the last 10 characters, or fewer for short
                            ' scenes; the second cap is needed because head cleanup can shorten
                            ' the scene below the earlier length, which would make Substring fail.
                            If TruncLength > strScene.Length Then TruncLength = strScene.Length
                            trunc = strScene.Substring(strScene.Length - TruncLength)
                            temp = trunc
                            ' Opening tags left dangling at the end are removed: a tail 'he
                            ' end.[i]' becomes 'he end.'.
                            temp = System.Text.RegularExpressions.Regex.Replace(temp, "\[[a-z]+[0-9]?\]", "")
                            If temp <> trunc Then
                                strScene = strScene.Substring(0, strScene.Length - TruncLength) & temp
                            End If
                            'Now set the scene markup
                            NewScene.Markup = strScene
                            ' Markup must be set before the title, because TruncatedSceneTitle
                            ' reads the scene's plain text.
                            NewScene.Title = TruncatedSceneTitle(NewScene)
                            NewScene.DescText = "Scene " & j + 1
                        End If
                        If NewScene.Title.Length = 0 Then NewScene.Title = "Scene " & j + 1
                        NewScene.Goal = ""
                        NewScene.Conflict = ""
                        NewScene.Outcome = ""
                        NewScene.SetViewpointByID(1)
                        cProject.AddSceneToProjectAndChapter(NewScene, NewChapterID)
                    Next
                Next
                Return True
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Cuts on the bare heading text via cText.Split, throws with HelpText when that yields one
    ''' piece or fewer, and treats the first piece as a prologue. Chapters are titled by piece
    ''' position, so the pieces after three headings become 'Chapter 1', 'Chapter 2' and 'Chapter 3'
    ''' whatever numbers the file used.
    ''' </summary>
    Public Function OLDExtractWorkInProgress(cProject As clsProject, strRTF As String, ChapterHeading As String, Scenesep As String, PlainText As Boolean) As Boolean
        Try
            Dim ItemsMatched As Integer
            Dim strMarkup As String = ""
            Dim strScene As String = ""
            Dim NewChapterID As Integer

            Try
                If PlainText Then
                    strMarkup = strRTF
                Else
                    strMarkup = cRTF.RTFToMarkup(strRTF)
                End If
                ItemsMatched = 0
                Dim ChapterContent = cText.Split(strMarkup, ChapterHeading, True)
                If ChapterContent.Count <= 1 Then
                    Throw New Exception("I can't see any chapter headings in your file." & vbCrLf & HelpText)
                End If
                Dim NewCharacter = New clsCharacter
                NewCharacter.Title = "Unnamed"
                cProject.AddChar(NewCharacter)
                For i As Integer = 0 To ChapterContent.Length - 1
                    Dim NewChapter = New clsChapter
                    Dim ChapterNumber = i + 1
                    Dim Eof = ChapterContent.Length - 1

                    If i = 0 Then
                        'Material at start of RTF
                        NewChapter.Title = cLang.GetTranslation("Prologue")
                        NewChapter.DescText = cLang.GetTranslation("This 'chapter' contains everything before the first '" &
                                                                   ChapterHeading & "' heading")
                    Else
                        'Proper chapter
                        NewChapter.Title = ChapterHeading & " " & ChapterNumber - 1
                        NewChapter.DescText = ""
                    End If
                    ' Pieces blank after trimming add no chapter and no scenes, the prologue
                    ' included, but titles still follow piece position, so numbering can skip.
                    If ChapterContent(i).Trim.Length <> 0 Then cProject.AddChapter(NewChapter) Else Continue For
                    NewChapterID = NewChapter.ID
                    Dim SceneContent = Split(ChapterContent(i), Scenesep, False)
                    For j As Integer = 0 To SceneContent.Length - 1
                        Dim NewScene = New clsScene
                        strScene = SceneContent(j)
                        'VB.net has an insertion hack
                        'Pressing Return inserts simple crlf (line break)
                        'Pressing Enter inserts hard end of paragraph
                        strScene = Replace(strScene, vbCrLf, vbLf)
                        strScene = Replace(strScene, vbLf, vbCrLf)
                        ' With the heading 'Book ', the chapter title becomes the heading plus the
                        ' first line of the first scene, up to the first LF, with markup and line
                        ' breaks stripped.
                        If ChapterHeading = "Book " And j = 0 Then
                            Dim BookTitle As String = ChapterHeading & Left(SceneContent(j), If(InStr(SceneContent(j), vbLf, CompareMethod.Text) > 0, InStr(SceneContent(j), vbLf, CompareMethod.Text) - 1, Len(SceneContent(j))))
                            BookTitle = cRTF.StripMarkupFormatting(BookTitle)
                            BookTitle = cText.StripCRLF(BookTitle)
                            NewChapter.Title = BookTitle
                        End If
                        If cText.EatJunkFromBothEnds(cRTF.StripMarkupFormatting(strScene)).Length = 0 Then
                            NewScene.Title = ""
                            NewScene.Markup = ""
                        Else
                            ' Drops the rest of the heading line when a blank line starts within
                            ' the first 9 characters: InStr is 1-based, so for ' 3' CRLF CRLF 'It
                            ' was' the pair starts at 3 and Substring(6) leaves 'It was'.
                            If InStr(strScene, vbCrLf & vbCrLf, CompareMethod.Text) > 0 And InStr(strScene, vbCrLf & vbCrLf, CompareMethod.Text) <= 9 Then
                                strScene = strScene.Substring(InStr(strScene, vbCrLf & vbCrLf, CompareMethod.Text) + 3)
                            End If
                            ' A single line break within the first 4 characters is then dropped
                            ' with everything before it: '12' CRLF 'X' has the break at 3, and
                            ' Substring(4) leaves 'X'.
                            If InStr(strScene, vbCrLf, CompareMethod.Text) > 0 And InStr(strScene, vbCrLf, CompareMethod.Text) <= 4 Then strScene = strScene.Substring(InStr(strScene, vbCrLf, CompareMethod.Text) + 1)
                            NewScene.Markup = strScene
                            NewScene.Title = TruncatedSceneTitle(NewScene)
                            NewScene.DescText = "Scene " & j + 1
                        End If
                        If NewScene.Title.Length = 0 Then NewScene.Title = "Scene " & j + 1
                        NewScene.Goal = ""
                        NewScene.Conflict = ""
                        NewScene.Outcome = ""
                        NewScene.SetViewpointByID(1)
                        cProject.AddSceneToProjectAndChapter(NewScene, NewChapterID)
                    Next
                Next
                Return True
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Trims junk from both ends via cText.EatJunkFromBothEnds; Index does not affect the result.
    ''' </summary>
    Private Function Cleanup(Index As Integer, strContent As String) As String
        strContent = cText.EatJunkFromBothEnds(strContent)
        Return strContent
    End Function
    ''' <summary>
    ''' Builds a title from the scene's plain text with line breaks stripped and spaces trimmed, cut
    ''' to 80 characters; an empty result makes callers fall back to 'Scene n'.
    ''' </summary>
    Private Function TruncatedSceneTitle(Scene As clsScene) As String
        Dim strTitle = Scene.PlainText
        strTitle = cText.StripCRLF(strTitle).Trim
        If strTitle.Length = 0 Then
            Return ""
        ElseIf strTitle.Length > 80 Then
            Return Left(strTitle, 80)
        Else
            Return strTitle
        End If
    End Function


End Class
