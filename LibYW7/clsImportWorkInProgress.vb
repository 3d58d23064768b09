' Turns a manuscript file or string into a project. The text is reduced to markup, split into
' chapters wherever the heading word is followed by spaces and a number, and each chapter is split
' into scenes on the scene separator. RTF is converted to markup first, DOCX is read to markup by
' the DocX reader, and plain text is passed through unchanged, so every route ends in
' ExtractWorkInProgressFromMarkup. That method adds one placeholder character, then one chapter
' per heading match and one scene per separator piece, trimming stray tags left at each scene's
' edges. Failures are logged and rethrown rather than reported through the return value.
Imports System.Text.RegularExpressions
Imports LibLorbeto.Globals
Imports LibLorbeto.Compat

Public Class clsImportWorkInProgress

    Private HelpText As String = "A work in progress is an HTML, RTF or TXT file with the following delimiters:" & vbCrLf &
                                    "The file should contain chapter headings such as 'Chapter 1', 'Chapter 2' and so on." & vbCrLf &
                                    "Optional: if there are multiple scenes per chapter, they should be separated with three asterisks on a blank line: * * *"

    ' ImportFilename only needs to be a file we can open for reading

 Public Function ImportWorkInProgressFromFile(cProject As clsProject,
                                              ImportFilename As String,
                                              ChapterHeading As String,
                                              SceneSep As String) As Boolean
        Try
            ' The extension is lowercased, so RTF and rtf are treated alike; anything other than
            ' rtf, txt or docx is rejected.
            Select Case LibLorbeto.Globals.modGlobals.cFile.ExtOnly(ImportFilename).ToLower
                Case "rtf"
                    Dim strRTF As String
                    ' DebugPath is set to the file's folder before the read; the RTF text itself
                    ' is only parsed later, in ExtractWorkInProgressFromRTF.
                    cRTF.DebugPath = LibLorbeto.Globals.modGlobals.cFile.PathOnly(ImportFilename)
                    strRTF = LibLorbeto.Globals.modGlobals.cFile.ReadAsciiForcedF(ImportFilename)
                    Return Me.ExtractWorkInProgressFromRTF(cProject, strRTF, ChapterHeading, SceneSep)

                Case "txt"
                    Dim strTEXT As String
                    strTEXT = LibLorbeto.Globals.modGlobals.cFile.ReadAsciiForcedF(ImportFilename)
                    Return Me.ExtractWorkInProgressFromText(cProject, strTEXT, ChapterHeading, SceneSep)

                Case "docx"
                    Dim strTEXT As String
                    Dim cDocx As New LibLorbeto.DocX.clsReadDocX
                    strTEXT = cDocx.ReadFileToMarkup(ImportFilename)
                    Return Me.ExtractWorkInProgressFromMarkup(cProject, strTEXT, ChapterHeading, SceneSep)

                Case Else
                    Throw New Exception("Only RTF, DOCX and TXT files can be imported")
            End Select

        Catch ex As Exception
            ' Every failure inside the Try, including the unsupported-extension exception above,
            ' reaches the caller as this single message naming the file; the inner exception is
            ' not attached.
            Throw New Exception("Unable to read " & ImportFilename & vbCrLf &
                                "Please ensure the file is not open in another program.")
        End Try
    End Function

    Public Function ExtractWorkInProgress(cProject As clsProject,
                                          strContent As String,
                                          ChapterHeading As String,
                                          Scenesep As String,
                                          PlainText As Boolean) As Boolean

        ' PlainText True skips RTF conversion and parses strContent as markup directly; False
        ' treats strContent as RTF and converts it first.
        If PlainText Then
            Return ExtractWorkInProgressFromMarkup(cProject, strContent, ChapterHeading, Scenesep)
        Else
            Return ExtractWorkInProgressFromRTF(cProject, strContent, ChapterHeading, Scenesep)
        End If

    End Function

    Public Function ExtractWorkInProgressFromRTF(cProject As clsProject,
                                                 strRTF As String,
                                                 ChapterHeading As String,
                                                 Scenesep As String) As Boolean

        Dim strMarkup As String
        strMarkup = cRTF.RTFToMarkup(strRTF)

        Return ExtractWorkInProgressFromMarkup(cProject, strMarkup, ChapterHeading, Scenesep)

    End Function

    Public Function ExtractWorkInProgressFromText(cProject As clsProject,
                                                  strPlainText As String,
                                                  ChapterHeading As String,
                                                  Scenesep As String) As Boolean

        ' Plain text has no markup to convert, so it goes straight to the markup parser and passes
        ' through the same chapter and scene splitting.
        Return ExtractWorkInProgressFromMarkup(cProject, strPlainText, ChapterHeading, Scenesep)

    End Function

    Public Function ExtractWorkInProgressFromMarkup(cProject As clsProject,
                                                    strMarkup As String,
                                                    ChapterHeading As String,
                                                    Scenesep As String) As Boolean

        Try

            Dim cScene As clsScene
            Dim cChapter As clsChapter
            Dim cCharacter As clsCharacter
            Dim strChapterContent As String
            Dim intCurrentChapterID As Integer
            Dim SceneContent As String
            Dim Matches As MatchCollection
            Dim Match As Match
            Dim i As Integer

            Dim strInputNarrative As String = ""      ' used to hold markup at each stage of parsing

            Dim strProcessedNarrative As String = ""      ' used to hold markup at each stage of parsing

            Try

                strInputNarrative = strMarkup

                ' add a character
                cCharacter = New clsCharacter
                ' A single placeholder character is added before any chapters, even when no
                ' chapter headings are found.
                cCharacter.Title = "Unnamed"
                cCharacter.DescText = "Rename and update the fields to suit your primary character"
                cProject.AddChar(cCharacter)

                ' The heading is escaped so it matches literally, and it must be followed by one
                ' or more spaces and a number. With ChapterHeading "Chapter", "Chapter 12" matches
                ' and becomes the title, while "Chapter One" or "Chapter12" does not. Matching is
                ' case-sensitive, and any text before the first match belongs to no chapter and is
                ' dropped.
                Dim Regex As New Regex(Regex.Escape(ChapterHeading) & "[ ]+\d+")
                Matches = Regex.Matches(strInputNarrative)

                For i = 0 To Matches.Count - 1
                    Match = Matches.Item(i)

                    ' create a new chapter and add it to the project
                    cChapter = New clsChapter
                    cChapter.Title = Match.Value
                    cChapter.DescText = ""
                    cProject.AddChapter(cChapter)

                    ' for readability, create new variable to hold the chapter ID
                    intCurrentChapterID = cChapter.ID

                    ' A chapter's body runs from the end of its heading to the start of the next
                    ' heading. For example, "Chapter 1" at index 0 (length 9) with the next match
                    ' at 100 gives Substring(9, 91). The last chapter runs to the end of the text.
                    If i < Matches.Count - 1 Then
                        Dim NextMatch As Match = Matches.Item(i + 1)
                        strChapterContent = strInputNarrative.Substring(Match.Index + Match.Length, NextMatch.Index - Match.Index - Match.Length)
                    Else
                        strChapterContent = strInputNarrative.Substring(Match.Index + Match.Length)
                    End If

                    ' count and extract the scenes
                    Dim arrScenes() As String
                    ' With no separator in the body, the chapter gets a single scene. Text on each
                    ' side of every separator becomes its own scene, so a separator at the very
                    ' start or end yields an empty piece.
                    arrScenes = Split(strChapterContent, Scenesep)

                    ' cycle through the scenes in the chapter
                    For j = 0 To arrScenes.Count - 1

                        ' create a new scene
                        cScene = New clsScene

                        ' for readability, create new variables to hold the indexes
                        SceneContent = arrScenes(j)

                        ' replace the original vbcrlf carriage returns with vblf ready to work with the text
                        SceneContent = Replace(SceneContent, vbCrLf, vbLf)
                        ' Converting CRLF to LF and back turns any bare LF into CRLF while leaving
                        ' existing CRLF pairs as they were.
                        SceneContent = Replace(SceneContent, vbLf, vbCrLf)

                        ' A scene that is empty once formatting and junk are removed still becomes
                        ' a scene, with blank markup; its title falls back to "Scene n" below.
                        If cText.EatJunkFromBothEnds(cRTF.StripMarkupFormatting(SceneContent)).Length = 0 Then
                            cScene.Title = ""
                            cScene.Markup = ""
                        Else

                            ' Head cleanup looks at the first 20 characters at most, removing line
                            ' breaks and closing tags such as [/b] or [/h1] that can remain there
                            ' after the split.
                            Dim intDelimeterStart As Integer = SceneContent.Length
                            If intDelimeterStart > 20 Then intDelimeterStart = 20
                            Dim DelimeterStart As String = SceneContent.Substring(0, intDelimeterStart)

                            Dim DelimeterStartProcessed As String = DelimeterStart

                            DelimeterStartProcessed = Replace(DelimeterStartProcessed, vbCrLf, "")

                            DelimeterStartProcessed = Regex.Replace(DelimeterStartProcessed, "\[\/[a-z]+[0-9]?\]", "")

                            ' The cleaned head replaces the first 20 characters only when the
                            ' scene is longer than 20; a shorter scene keeps its head unchanged
                            ' even if tags were found.
                            If DelimeterStartProcessed <> DelimeterStart Then
                                If SceneContent.Length > 20 Then
                                    SceneContent = DelimeterStartProcessed & SceneContent.Substring(20)
                                End If
                            End If

                            ' The tail length comes from the length before the head cleanup,
                            ' capped at 10 and at what the head cleanup left.
                            Dim intDelimeterEnd As Integer = intDelimeterStart
                            If intDelimeterEnd > 10 Then intDelimeterEnd = 10
                            If intDelimeterEnd > SceneContent.Length Then intDelimeterEnd = SceneContent.Length
                            Dim DelimeterToProcess As String = SceneContent.Substring(SceneContent.Length - intDelimeterEnd)

                            Dim strDelimeterProcessed As String = DelimeterToProcess

                            ' Opening tags such as [i] or [h1] found in the tail are dropped; for
                            ' example, a tail "ran away.[b]" becomes "ran away.".
                            strDelimeterProcessed = Regex.Replace(strDelimeterProcessed, "\[[a-z]+[0-9]?\]", "")

                            If strDelimeterProcessed <> DelimeterToProcess Then
                                SceneContent = SceneContent.Substring(0, SceneContent.Length - intDelimeterEnd) & strDelimeterProcessed
                            End If

                            cScene.Markup = SceneContent
                            ' The title is the first 80 characters of the scene's plain text,
                            ' while DescText records the scene's position within its chapter,
                            ' counting from 1.
                            cScene.Title = TruncatedSceneTitle(cScene)
                            cScene.DescText = "Scene " & j + 1

                        End If

                        If cScene.Title.Length = 0 Then
                            cScene.Title = "Scene " & j + 1
                        End If

                        ' other clsScene properties
                        cScene.Goal = ""
                        cScene.Conflict = ""
                        cScene.Outcome = ""

                        ' tag our character as ViewPoint
                        cScene.SetViewpointByID(1)

                        ' Each scene is attached to the chapter created for the current heading,
                        ' using the ID captured when that chapter was added.
                        cProject.AddSceneToProjectAndChapter(cScene, intCurrentChapterID)

                    Next j

                Next i

                ' Success is signalled only by True; every failure is logged and rethrown, so
                ' False is never returned.
                Return True
            Catch ex As Exception
                ' wrap the error in our own error handler
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Function Cleanup(Index As Integer,
                             strContent As String) As String

        ' strip junk from both ends
        strContent = cText.EatJunkFromBothEnds(strContent)

        Return strContent

    End Function

    ''' <summary>
    ''' Return the first 80 characters of a scene
    ''' </summary>
    ''' <param name="Scene">The scene to use</param>
    ''' <returns>The first 80 characters</returns>
    Private Function TruncatedSceneTitle(Scene As clsScene) As String

        ' we'll use this function to create a scene descriptor from the scene to make it more meaningful
        Dim tempText As String = Scene.PlainText
        ' Line breaks are removed and the text is trimmed before measuring, so a scene of only
        ' whitespace yields an empty title and the caller falls back to "Scene n".
        tempText = cText.StripCRLF(tempText).Trim

        If tempText.Length = 0 Then
            Return ""
        ElseIf tempText.Length > 80 Then
            Return Left(tempText, 80)
        Else
            Return tempText
        End If
    End Function

End Class
