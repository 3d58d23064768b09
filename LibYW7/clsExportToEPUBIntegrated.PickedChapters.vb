' Builds an EPUB book from a project's chapters. ExportToEpub chooses the exporter settings and
' the target path. It runs DoExport once for the chapters picked in the options, or once for each
' saved export preset. DoExport walks the chapters, turns each usable scene into HTML through
' CreateHtmlOutput and adds one or more parts per chapter to cEpub before asking it to write the
' file. LoadExporter must run before DoExport whenever a named exporter is wanted, because it
' replaces cExporter and refills colActiveTags, which scene parsing and the cover lookup read.
Option Strict Off
Option Explicit On

Imports System.Text
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto

Partial Public Class clsExportToEPUBIntegrated
    ''' <summary>
    ''' One instance serves every CreateHtmlOutput call: PreserveHtml shields raw HTML before the
    ''' markup conversion and RestoreHTML brings it back afterwards.
    ''' </summary>
    Private cPreserve As New clsPreserveHTM
    ''' <summary>
    ''' Filled by LoadExporter, or an empty clsSettings when no exporter name is given; DoExport
    ''' reads the cover file name from it.
    ''' </summary>
    Private cExporter As clsSettings
    ''' <summary>
    ''' Set at the start of ExportToEpub; every other method here reads it, so none of them may run
    ''' before that call.
    ''' </summary>
    Private cProject As clsProject
    ''' <summary>
    ''' Receives the redirected output of the epubcheck run; it stays as it was when the check is
    ''' off or not reached, and nothing here clears it between exports.
    ''' </summary>
    Public EpubChkResult As String = ""
    ''' <summary>
    ''' Substituted for every [pb] marker in the HTML that CreateHtmlOutput returns.
    ''' </summary>
    Private strPageBreak As String = "<h2 class='pagebreak'> &nbsp; </h2>"    'should be made a config file setting

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns False only when the project has no chapters; a failure after that is logged and
    ''' rethrown, not returned as False. With UseAllPresets each clsExport writes its own file under
    ''' ExportFolder\Epub, named after the preset's filename, or after the project file when that is
    ''' blank; a preset filename Draft gives ExportFolder\Epub\Draft.epub.
    ''' </summary>
    Public Function ExportToEpub(ProjectClass As clsProject, ExportSettings As clsEbookExportSettings, cOpt As clsPickOpts, ExporterNameOrBlank As String) As Boolean
        cProject = ProjectClass

        If cProject.ChapterCount = 0 Then Return False

        Dim cssFilename As String = IO.Path.Combine(cProject.ProjectPath(), "project.css")
        Try
            Dim buf As String = ""
            ' A project.css replaces strCSS only when it contains ': underline'; otherwise strCSS
            ' keeps what it already holds. A read error is logged and the export goes on.
            If cFile.FileExists(cssFilename) Then
                cFile.ReadAsciiForced(cssFilename, buf)
                If buf.Contains(": underline") Then strCSS = buf  'underline is a modification we might use - otherwise, if only SceneStyles we are using the internal css file as default
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Dim bDoEpubCheck As Boolean = cSettings.sGet("DoEpubCheck", False)   '    checkbox
        Dim strEpubCheckPath As String = cSettings.sGet("EpubCheckPath", "")
        Dim strEpubCheckFilename As String = ""
        ' The check is switched off quietly when no folder is set or epubcheck.jar is not in it,
        ' so the later java call can rely on the jar being present.
        If bDoEpubCheck Then
            If strEpubCheckPath.Length = 0 Then
                bDoEpubCheck = False
            Else
                strEpubCheckFilename = IO.Path.Combine(strEpubCheckPath, "epubcheck.jar")
                If cFile.FileExists(strEpubCheckFilename) = False Then bDoEpubCheck = False
            End If
        End If

        Try
            ' A blank exporter name gives empty settings, so no cover file is passed and
            ' colActiveTags keeps its earlier contents.
            If ExporterNameOrBlank.Length = 0 Then
                cExporter = New clsSettings
            Else
                If LoadExporter(ExporterNameOrBlank) = False Then Throw New Exception("Could not load exporter " & ExporterNameOrBlank)
            End If

            Dim strPath As String = ""
            Dim colChIDs As New clsCollection(Of Integer)
            If cOpt.UseAllPresets Then
                ' A preset with no exporter name keeps whichever exporter was loaded last, by an
                ' earlier preset or at the start.
                For Each el As clsExport In cProject.cExports
                    strPath = el.ExporterFilename
                    If el.EbookExporter <> "" Then
                        If LoadExporter(el.EbookExporter) = False Then Throw New Exception("Could not load exporter " & el.EbookExporter)
                    End If
                    If strPath = "" Then
                        strPath = IO.Path.Combine(cProject.ExportFolder, "Epub", cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".epub")
                    Else
                        strPath = IO.Path.Combine(cProject.ExportFolder, "Epub", strPath & ".epub")
                    End If
                    colChIDs = cProject.SelectedChapterIDsInOrder(el.ChIDsSemiColonSeparated, cOpt.WithUnused)
                    cLog.AddAction("Exporting " & strPath, Reflection.MethodBase.GetCurrentMethod())
                    DoExport(strPath, ExportSettings, colChIDs)
                Next
                ' After the loop strPath holds the last preset's path, so only that file's folder
                ' is opened; with no presets it stays empty and nothing is opened.
                If ExportSettings.ToSingleFiles = False Then
                    If strPath.Length > 0 Then
                        If cFile.FileExists(strPath) = True Then    'strPath is fully qualified with filename
                            cLog.AddAction("Running " & strPath, Reflection.MethodBase.GetCurrentMethod())
                            cFile.RunFile(cFile.PathOnly(strPath))
                        Else
                            cLog.AddAction(strPath & " is missing. Cannot open it.", Reflection.MethodBase.GetCurrentMethod())
                        End If
                    End If
                End If

            Else
                If cOpt.EbookExporterName.Length > 0 Then
                    If LoadExporter(cOpt.EbookExporterName) = False Then Throw New Exception("Could not load exporter " & cOpt.EbookExporterName)
                    If cOpt.UsePreset = True Then
                        For Each el As clsExport In cProject.cExports
                            If el.Title = cOpt.SelectedEbookPreset Then Exit For
                        Next
                    End If
                End If
                ' '.epub' is always appended to the picked name, so a name Book becomes
                ' ExportFolder\Epub\Book.epub.
                strPath = cOpt.PickedFilename
                If strPath = "" Then
                    strPath = IO.Path.Combine(cProject.ExportFolder, "Epub", cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".epub")
                Else
                    strPath = IO.Path.Combine(cProject.ExportFolder, "Epub", strPath & ".epub")
                End If

                If strPath.Length > 0 Then
                    colChIDs = cOpt.colPickedChIDs
                    If DoExport(strPath, ExportSettings, colChIDs) Then
                        ' Opening the file and its folder, and the epubcheck run, happen only for
                        ' a single combined file, because DoExport calls cEpub.Create only in that
                        ' case.
                        If ExportSettings.ToSingleFiles = False Then
                            If cFile.FileExists(strPath) = True Then cFile.RunFile(strPath)   'seems crazy to run twice, but ...
                            cFile.RunFile(cFile.PathOnly(strPath))
                            ' Both paths are quoted so spaces in them survive. The call waits for
                            ' java to finish and keeps the tool's text output.
                            If bDoEpubCheck Then EpubChkResult = cFile.RunWithWaitAndRedirectOutput("java.exe", "-jar " & cText.AddDoubleQuotes(strEpubCheckFilename) & " " & cText.AddDoubleQuotes(strPath))  'this might process the path /w fwdslashes better if we only supplied the filename
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Loads the named exporter's settings file from the project's EBK folder and rebuilds
    ''' colActiveTags from its ExporterTags set. Errors are logged and reported as False, which
    ''' every caller turns into an exception; by then cExporter may already hold the new, partly
    ''' loaded settings.
    ''' </summary>
    Private Function LoadExporter(ExporterName As String) As Boolean

        Try
            Dim strTemp As String = clsEpub.CreateFilenameFromExportName(cProject.EBKFolder, ExporterName)

            cExporter = New clsSettings
            cExporter.LoadSettings(strTemp)

            colActiveTags.Clear()
            Dim s As String
            ' Set entries are read from 1 through SetCount, and a tag already present is skipped
            ' so each tag key is added once; a set with no entries leaves colActiveTags empty.
            For i As Integer = 1 To cExporter.SetCount("ExporterTags")
                s = cExporter.ReadFromSet("ExporterTags", i).ToString
                If colActiveTags.Contains(s) = False Then colActiveTags.Add(s, s)
            Next

            Return True

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Chapters come out in project order, not in the order of colChIDs; the list only decides
    ''' which chapters are included, and chapters that are not regular are skipped entirely. Part
    ''' IDs run ID1, ID2 and so on across the whole book, one per added part. Returns False only for
    ''' an empty file name.
    ''' </summary>
    Private Function DoExport(EpubFilename As String, ExportSettings As clsEbookExportSettings, colChIDs As clsCollection(Of Integer)) As Boolean

        Try
            Dim oParse As New clsParseScene(cProject)
            Dim idNumber As Integer = 0
            ' Placeholder written once before a chapter's first non-empty scene; it stays in the
            ' text handed to cEpub.AddPart.
            Dim strChapterContentTitle As String = "@ChapterContentTitle@"
            Dim strChapterSceneDivider As String = "<p class='centered'>" & cProject.HtmlSceneDivider & "</p>"   ' "<p class='centered'> *  *  * </p>"

            If EpubFilename = "" Then Return False

            BusyMouse()
            Dim sb As New System.Text.StringBuilder
            Dim bSuppressChapterTitle As Boolean

            Dim chapterTotal As Integer = colChIDs.Count()
            Dim chapterCount As Integer = 0
            For Each chapt As clsChapter In cProject.Chapters
                bSuppressChapterTitle = False   'this matches bSuppressChapterBreak for now
                If colChIDs.Contains(chapt.ID) Then
                    chapterCount += 1
                    Dim bChapterStarted = False

                    RaiseEvent Progress(chapt.Title, chapterCount, chapterTotal)

                    Dim bHasContent As Boolean = False
                    If chapt.RegularChapter = True Then
                        'We use bSuppressChapterBreak to indicate chapters in the EPUB that need a page break
                        'prior to starting and I've set them as title="true", see below.
                        If chapt.Title.StartsWith("@#") Or (chapt.SuppressChapterBreak And chapt.SuppressChapterTitle) Then
                            bSuppressChapterTitle = True
                        ElseIf chapt.Title.StartsWith("@") Or chapt.SuppressChapterTitle Then
                            bSuppressChapterTitle = True
                        Else
                            bSuppressChapterTitle = False
                        End If

                        For scn As Integer = 1 To chapt.SceneCount

                            Dim scene As clsScene = cProject.SceneByChIDAndIndex(chapt.ID, scn)
                            If scene.Unused = False Then

                                Dim strSceneContent As String = oParse.MarkupWithParsedVars(scene, colActiveTags, eFinalExportType.Ebook, strChapterSceneDivider)

                                ' A scene whose parsed text holds a <tex> tag anywhere, in any
                                ' letter case, is dropped whole, and so is one that fails the
                                ' export filters.
                                If strSceneContent.IndexOf("<tex>", IgnoreCase) >= 0 Then
                                    bHasContent = False
                                ElseIf PassesExportFilters(scene) = False Then
                                    bHasContent = False
                                Else
                                    bHasContent = True
                                    strSceneContent = CreateHtmlOutput(strSceneContent)

                                    ' A chapter whose scenes all give empty HTML never writes the
                                    ' placeholder, so no part is added for it.
                                    If strSceneContent.Length > 0 Then
                                        If bChapterStarted = False Then
                                            sb.AppendLine(strChapterContentTitle)
                                            bChapterStarted = True
                                        End If
                                        sb.AppendLine(strSceneContent)
                                        ' The divider is written only when the next scene is used,
                                        ' passes the filters and does not append to the previous
                                        ' one. Scenes 1, 2 (AppendToPrevious) and 3 give scene 1,
                                        ' scene 2, divider, scene 3.
                                        If scn < chapt.SceneCount Then
                                            Dim scn2 As clsScene = cProject.SceneByChIDAndIndex(chapt.ID, scn + 1)
                                            If scn2.Unused = False And PassesExportFilters(scn2) = True Then
                                                If scn2.AppendToPrevious = False Then
                                                    sb.AppendLine("")
                                                    sb.AppendLine(strChapterSceneDivider)
                                                    sb.AppendLine("")
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        If bChapterStarted = True Then
                            Dim AllContent As String = sb.ToString

                            'NotePara and NoteScene is styled block text, but each occurence inserts @ChapterContentTitle@ that pollutes the output
                            Dim find As String = "<p class='chapter'"
                            ' Double-quoted chapter class attributes are rewritten to the
                            ' single-quoted form without regard to case, so the count and the
                            ' split below see one spelling.
                            AllContent = Replace(AllContent, "<p class=""chapter""", find, 1, -1, CompatStd.CompareMethod.Text)

                            ' Several chapter paragraphs split the content into one part each, and
                            ' each part gets the placeholder and marker back. Text before the
                            ' first chapter paragraph is added as its own part when present.
                            If cText.CountStringInString(AllContent, find, CompatStd.CompareMethod.Text) > 1 Then
                                Dim strArray = SplitSJ(AllContent, find, False, True)
                                ' The first piece is the text before the first chapter paragraph;
                                ' it becomes a part only if something other than the placeholder
                                ' is left. Three chapter paragraphs after some leading text give
                                ' four parts.
                                If strArray.Length > 0 AndAlso Replace(strArray(0), "@ChapterContentTitle@", "").Trim().Length > 0 Then
                                    idNumber += 1
                                    cEpub.AddPart("ID" & idNumber, chapt.Title, strArray(0), bSuppressChapterTitle)
                                End If
                                For a As Integer = 1 To strArray.Length - 1
                                    Dim split As String = "@ChapterContentTitle@" & vbCrLf & find & strArray(a)
                                    idNumber += 1
                                    cEpub.AddPart("ID" & idNumber, chapt.Title, split, bSuppressChapterTitle)
                                Next
                            Else
                                idNumber += 1
                                cEpub.AddPart("ID" & idNumber, chapt.Title, AllContent, bSuppressChapterTitle)
                            End If
                        End If

                        ' The buffer fills only inside regular chapters, so clearing it here means
                        ' each chapter starts empty.
                        sb.Length = 0

                    End If

                End If
            Next

            If ExportSettings.ToSingleFiles = False Then
                ' A strCSS holding a full style element is cut down to the text between the exact
                ' opening tag '<style type=text/css>' and its closing tag.
                If strCSS.Contains("<style") Then strCSS = cXML.ExtractBetweenTags(strCSS, "<style type=text/css>", "</style>")
                ' The target folder is created first, so cEpub.Create can write there.
                cFile.MkMissingDir(cFile.PathOnly(EpubFilename))
                ' The language is fixed to 'en', and the author is passed twice, surname first and
                ' as written. The cover file comes from the exporter and is blank when none is
                ' set.
                cEpub.Create(cProject.ExportFolder, EpubFilename, strCSS, cProject.Title, "en", "randomID", cText.NameToSurnameFirst(cProject.AuthorName), cProject.AuthorName, cExporter.sGet("CoverFile", ""))
            End If
            NormalMouse()

            Return True

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Converts one scene's markup to HTML. It strips tex and rtf blocks, runs the ebook
    ''' substitutions, renames rtf image and link tags so they can be stripped, removes comment
    ''' blocks, then converts to HTML with raw HTML shielded. Empty input returns an empty string;
    ''' other failures are logged and rethrown.
    ''' </summary>
    Private Function CreateHtmlOutput(strMarkup As String) As String

        Dim strPassage As String = ""
        Try
            If strMarkup.Length = 0 Then Return ""

            strMarkup = cXML.StripBetweenTagsF(strMarkup, "<tex", "/tex>")
            strMarkup = cXML.StripBetweenTagsF(strMarkup, "<rtf", "/rtf>")

            'If you want any special handling for ebooks, you should add it here
            Dim strRep As String = "", strParsed As String = ""
            Dim ebkSubs As New clsEbookSubs
            ' Only strParsed is used afterwards; strRep is left unread.
            ebkSubs.EpubAndMobiConvert(cProject, strMarkup, strRep, strParsed)
            strMarkup = strParsed

            ' '<rtf img ... /img>' becomes '<rtfimg ... /rtfimg>' (and url likewise), so the
            ' strips below can match image and link blocks by their own markers. Every '/img>' or
            ' '/url>' in the text is renamed, not only those closing an rtf tag.
            strMarkup = Replace(strMarkup, "<rtf img", "<rtfimg")
            strMarkup = Replace(strMarkup, "/img>", "/rtfimg>")
            strMarkup = Replace(strMarkup, "<rtf url", "<rtfurl")
            strMarkup = Replace(strMarkup, "/url>", "/rtfurl>")

            strMarkup = cXML.StripBetweenTagsF(strMarkup, "/*", "*/")
            strMarkup = cXML.StripBetweenTagsF(strMarkup, "<rtfimg", " /rtfimg>")
            strMarkup = cXML.StripBetweenTagsF(strMarkup, "<rtfurl", " /rtfurl>")

            ' Raw HTML must be shielded before MarkupToHTMLExport runs, and restored only after
            ' it, so the conversion does not alter it.
            strMarkup = cPreserve.PreserveHtml(strMarkup, True)

            strPassage = cRTF.MarkupToHTMLExport(strMarkup, True)

            strPassage = cText.RemoveCRLFFromEndF(strPassage)
            strPassage = cPreserve.RestoreHTML(strPassage)
            ' Drops the <HTM and /HTM> markers that remain around restored HTML.
            strPassage = Replace(strPassage, "<HTM", "")
            strPassage = Replace(strPassage, "/HTM>", "")
            strPassage = Replace(strPassage, "[pb]", strPageBreak)
            Try
                strPassage = strPassage.Trim()
            Catch ex As Exception
                strPassage = ""
            End Try

            Return strPassage

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Builds the ebook folder from EBOOK_EXPORT_PATH plus the project's optional subfolder. It
    ''' returns an empty string whenever EBOOK_EXPORT_PATH is empty, even when a subfolder is set.
    ''' </summary>
    Private Function MakeExportPath() As String

        Dim strPath As String = ""
        If EBOOK_EXPORT_PATH.Length > 0 Then
            If cProject.AppendToEbookPath.Length > 0 Then
                strPath = IO.Path.Combine(EBOOK_EXPORT_PATH, cProject.AppendToEbookPath)
            Else
                strPath = EBOOK_EXPORT_PATH
            End If
        End If

        Return strPath

    End Function

End Class

''' <summary>
''' Plain holder pairing a title with an ID and a sort position; the fields start as Nothing, 0 and
''' 0.
''' </summary>
Class clsListEntry
    Public Title As String
    Public ID As Integer
    Public SortOrder As Integer

    Public Sub New()
    End Sub
End Class
