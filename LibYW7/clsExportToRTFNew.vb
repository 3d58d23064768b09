' Converts a project's picked chapters to RTF: one file with all of them, one file per preset, or
' one file per chapter. ExportToRTF fills the shared fields cProject, colVars and SaveUnused and
' chooses the mode. DoExport builds tagged markup from chapter titles and scene text, filters
' scenes with PassesExportFilters, cleans the markup with ReplaceBreaks and ClearUnwanted, and
' converts it with cRTF.MarkupToRTF before writing. Those fields must be set before DoExport runs.
Imports System.Reflection
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.RTB

Public Class clsExportToRTFNew

    ''' <summary>
    ''' Read from settings when the exporter is created, falling back to Segoe UI at 10 points; used
    ''' as the base font of every file written.
    ''' </summary>
    Private DefaultFontName As String = cSettings.sGet("EditorFontName", "Segoe UI")
    Private DefaultFontSize As Single = cSettings.sGet("EditorFontSize", 10.0F)

    ''' <summary>
    ''' Copied from cOpt.WithUnused; keeps both non-regular chapters and unused scenes in the
    ''' output.
    ''' </summary>
    Private SaveUnused As Boolean
    Private colVars As clsCollection(Of clsVar)
    Private cProject As clsProject


    Public Sub ExportToRTF(ProjectClass As clsProject, cOpt As clsPickOpts)

        Try

            cProject = ProjectClass

            'Extract all the variables for use later
            colVars = ExtractVars(cProject)

            cOpt.OutputFolder = cProject.ExportFolder

            SaveUnused = cOpt.WithUnused

            ' By-chapter mode names its files in DoExport, so no OutputFilename is needed.
            If cOpt.ByChapter = True Then

                DoExport(cProject, cOpt)

                cFile.RunFile(cOpt.OutputFolder)

            Else
                ' All presets share one cOpt, whose chapter list and file name are overwritten
                ' before each DoExport call.
                If cOpt.UseAllPresets = True Then

                    For Each pr In cProject.cPresets
                        Dim strFilename As String = pr.RecipeFilename

                        ' A preset without a recipe name falls back to a name built from the
                        ' project file path.
                        If strFilename = "" Then
                            strFilename = IO.Path.Combine(cProject.ExportFolder, cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".rtf")
                        Else
                            strFilename = System.IO.Path.Combine(cProject.ExportFolder, strFilename & ".rtf")
                        End If

                        cOpt.colPickedChIDs = cProject.SelectedChapterIDsInOrder(pr.LEGACY_ChIDsSemiColonSeparated, cOpt.WithUnused)

                        cOpt.OutputFilename = strFilename

                        DoExport(cProject, cOpt)

                    Next


                    cFile.RunFile(cProject.ExportFolder)
                ElseIf cOpt.OutputFilename <> "" Then
                    DoExport(cProject, cOpt)

                    cFile.RunFile(cOpt.OutputFolder)

                Else
                    Throw New Exception("Export filename cannot be empty in export options!")

                End If
            End If


        Catch ex As Exception
            ' Rethrown with Throw, which keeps the original exception and stack trace for the
            ' caller.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Appends each exported chapter of cOpt.colPickedChIDs, in order, to one builder. By chapter,
    ''' the builder is written and cleared after every chapter; otherwise a [pb] follows each
    ''' chapter and all text is written once at the end.
    ''' </summary>
    Private Sub DoExport(cProject As clsProject, cOpt As clsPickOpts)

        Dim cCh As clsChapter
        Dim intCh As Integer

        Dim cSc As clsScene
        Dim cNextSc As clsScene

        Dim sb As New StringBuilder
        Dim colChIDs As clsCollection(Of Integer) = cOpt.colPickedChIDs

        Dim fntChapter As New RTB.Font(DefaultFontName, DefaultFontSize)

        Dim intExportedChaptersCount As Integer = 0

        Dim strSceneDivider As String = "[c]" & cProject.RTFSceneDivider & "[/c]"

        For Each intChID As Integer In colChIDs
            cCh = cProject.Chapters.ChapterByID(intChID)

            ' A non-regular chapter is exported only when unused content is included; a skipped
            ' chapter adds no text.
            If cCh.RegularChapter() Or SaveUnused Then
                intExportedChaptersCount += 1

                sb.AppendLine()
                sb.AppendLine()
                sb.AppendLine()

                ' Slightly hackish way to check for a "hidden chapter heading"
                If cCh.Title.StartsWith("@") Or cCh.SuppressChapterTitle Then
                    ' Don't add this to the export
                Else
                    ' Titles starting with @ or flagged SuppressChapterTitle get no heading, but
                    ' the surrounding blank lines are still written.
                    sb.AppendLine("[c][b]" & cCh.Title & "[/b][/c]")
                End If

                sb.AppendLine()
                sb.AppendLine()
                sb.AppendLine()
                sb.AppendLine()
                sb.AppendLine()

                For intCount = 1 To cCh.SceneCount
                    intCh = cCh.SceneIDByIndex(intCount)

                    cSc = cProject.SceneByID(intCh)

                    If SaveUnused Or cSc.Unused = False Then

                        If PassesExportFilters(cSc, cOpt.ByChapter) = True Then
                            ' Only add the scene if it meets the export filters
                            If cOpt.SaveSummaries = True Then
                                sb.AppendLine("[l]")
                                sb.AppendLine(cSc.Title)
                                sb.AppendLine("")
                                sb.AppendLine("Desc: " & cSc.DescText.TrimEnd(vbCrLf.ToCharArray()) & vbCrLf)
                                sb.AppendLine("")
                                If cSc.Notes.Trim <> "" Then
                                    sb.AppendLine("Notes: " & cSc.Notes.TrimEnd(vbCrLf.ToCharArray()))
                                    sb.AppendLine("")
                                End If
                                sb.AppendLine("[/l]")
                            End If

                            ' Scene markup with the variables from colVars applied for the RTF
                            ' target.
                            Dim strMarkup As String = MarkupWithParsedVars(cProject, cSc, New clsCollection(Of String), eFinalExportType.Rtf, "", colVars)

                            If strMarkup.Trim.Length > 0 Then
                                ' Only add if there is something to add!

                                If cOpt.SaveComments = False Then
                                    strMarkup = cXML.StripBetweenTagsF(strMarkup, "/*", "*/")

                                End If

                                strMarkup = ReplaceBreaks(strMarkup)

                                strMarkup = ClearUnwanted(strMarkup)

                                sb.Append(strMarkup)
                            End If

                        End If

                        ' A divider is written only when the next scene is exported (used, or
                        ' unused scenes are included), passes the filters and is not appended to
                        ' this one. No divider follows the last scene.
                        If intCount < cCh.SceneCount Then
                            cNextSc = cProject.SceneByChIDAndIndex(cCh.ID, intCount + 1)

                            If (SaveUnused Or Not cNextSc.Unused) And PassesExportFilters(cNextSc, cOpt.ByChapter) AndAlso cNextSc.AppendToPrevious = False Then
                                sb.AppendLine()
                                sb.AppendLine(strSceneDivider)
                                sb.AppendLine()
                            End If
                        End If


                    End If
                Next

            End If

            ' Single-file mode adds a page break after every picked chapter, including skipped
            ' ones.
            If cOpt.ByChapter = False Then
                sb.AppendLine("[pb]")
            Else
                ' A skipped chapter leaves the builder empty, since it was cleared after the
                ' previous one, so no file is written for it.
                If sb.Length > 0 Then
                    ' Two chapters whose titles clean to the same text target the same path.
                    cOpt.OutputFilename = System.IO.Path.Combine(cProject.ExportFolder, cFile.CleanStringF(cCh.Title)) & ".rtf"

                    Dim strNewFile As String = cRTF.MarkupToRTF(sb.ToString, fntChapter)
                    cFile.WriteAsciiForced(cOpt.OutputFilename, strNewFile)
                End If
                sb.Clear()
            End If

        Next

        If cOpt.ByChapter = False Then
            cFile.WriteAsciiForced(cOpt.OutputFilename, cRTF.MarkupToRTF(sb.ToString, fntChapter))
        End If

    End Sub

    ''' <summary>
    ''' Scenes without ExportCondSpecific always pass; otherwise the flag for the current mode
    ''' decides. Example: ExportWhenRTF True and ExportWhenRTFChapters False passes a single-file
    ''' export but not a by-chapter one.
    ''' </summary>
    Private Function PassesExportFilters(Scene As clsScene, ByChapter As Boolean) As Boolean
        Dim Result As Boolean = False

        If Scene.ExportCondSpecific = False Then
            Result = True
        ElseIf ByChapter And Scene.ExportWhenRTFChapters Then
            Result = True
        ElseIf ByChapter = False And Scene.ExportWhenRTF Then
            Result = True
        End If

        Return Result
    End Function

    ''' <summary>
    ''' &lt;RTFBRK&gt; markers become [pb], the same tag DoExport writes between chapters.
    ''' </summary>
    Private Function ReplaceBreaks(strMarkup As String) As String

        Return CompatStd.Replace(strMarkup, "<RTFBRK>", "[pb]")
    End Function

    ''' <summary>
    ''' Removes every span from each opening prefix to its closing form for TEX, epub, mobi and htm
    ''' sections, so content meant for those formats stays out of the RTF.
    ''' </summary>
    Private Function ClearUnwanted(strMarkup As String) As String

        Dim strStart As String
        Dim strEnd As String

        strStart = "<TEX"
        strEnd = "/TEX>"
        strMarkup = cXML.StripBetweenTagsF(strMarkup, strStart, strEnd)

        strStart = "<epub"
        strEnd = "/epub>"
        strMarkup = cXML.StripBetweenTagsF(strMarkup, strStart, strEnd)

        strStart = "<mobi"
        strEnd = "/mobi>"
        strMarkup = cXML.StripBetweenTagsF(strMarkup, strStart, strEnd)

        strStart = "<htm"
        strEnd = "/htm>"
        strMarkup = cXML.StripBetweenTagsF(strMarkup, strStart, strEnd)

        Return strMarkup

    End Function


End Class
