Imports System.IO
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.Globals.modGlobals
Imports LibLorbeto.ConstPublic


Public Class clsExportToEbook

    Private cPreserve As New clsPreserveHTM

    ''' <summary>
    ''' When True, a successful DoExport is followed by CreateEbooks, which writes ebook-convert
    ''' scripts for the same HTML file.
    ''' </summary>
    Private RunCalibre As Boolean = False
    ''' <summary>
    ''' Exporter loaded by LoadRecipe, or a fresh default one when no exporter is named.
    ''' PassesExportFilters reads its exporter tags and CreateEbooks reads its metadata, so it must
    ''' be set before either of them runs.
    ''' </summary>
    Private cRecipe As clsEbookRecipe_Obsolete
    ''' <summary>
    ''' Formats that CreateEbooks writes scripts for. LoadRecipe copies them from the recipe, and
    ''' preset overrides in ExportToEbook may replace them afterwards. If both are False,
    ''' CreateEbooks returns False and writes nothing.
    ''' </summary>
    Private DoEpub As Boolean
    Private DoMobi As Boolean
    ''' <summary>
    ''' Distinct exporter tags of the last recipe loaded, keyed by their own text. They go to
    ''' MarkupWithParsedVars for every scene and are added to the ebook file names. Only LoadRecipe
    ''' clears this set.
    ''' </summary>
    Private colActiveTags As clsCollection(Of String) = New clsCollection(Of String)

    ''' <summary>
    ''' Raised once for each selected chapter, with a 1-based running count and the number of
    ''' selected chapter IDs as the maximum.
    ''' </summary>
    Public Event Progress(ProgressString As String, Count As Integer, Max As Integer)
    ''' <summary>
    ''' Carries the full path of each conversion script just written; running the script is up to
    ''' the handler.
    ''' </summary>
    Public Event RunBat(BatToRun As String)

    Private strPageBreak As String = "<h2 class='pagebreak'> &nbsp; </h2>"
    Private ExportDataPath As String = ""

#Region "Prepare for and start export"
    ''' <summary>
    ''' Runs in one of two modes: once for every project preset, or once for the picked options. It
    ''' returns False only when the project has no chapters, and True otherwise. Any exception is
    ''' logged and passed on to the caller.
    ''' </summary>
    Public Function ExportToEbook(cProject As clsProject,
                                  ExportSettings As clsEbookExportSettings,
                                  cOpt As clsPickOpts,
                                  ExporterNameOrBlank As String,
                                  strDataPath As String) As Boolean
        ExportDataPath = strDataPath

        ' An empty project stops here, before any recipe is loaded or any file is written.
        If cProject.ChapterCount = 0 Then Return False
        ExtractVars(cProject)

        Try

            ' With no exporter named, both formats are off and a default recipe takes the place of
            ' the loaded one, so tag filtering uses that recipe's tags.
            If ExporterNameOrBlank.Length = 0 Then
                DoEpub = False
                DoMobi = False
                cRecipe = New clsEbookRecipe_Obsolete
            Else
                If Not LoadRecipe(cProject, ExporterNameOrBlank) Then Throw New Exception("Could not load exporter " & ExporterNameOrBlank)
            End If

            Dim OutputFile As String = ""
            Dim colIDs As New clsCollection(Of Integer)
            ' Preset mode writes one HTML file per preset. A preset with a recipe key reloads the
            ' recipe, which resets the format flags; the preset's own overrides then replace them.
            If cOpt.UseAllPresets Then
                For Each cPreset As clsPreset In cProject.cPresets
                    ' The output name is built from the preset's file name, for example "Draft"
                    ' becomes ExportFolder\Draft.html. An empty name falls back to the project
                    ' file's base name, so project Novel.yw7 gives Novel.html.
                    OutputFile = cPreset.RecipeFilename

                    If cPreset.EbookRecipeKey <> "" Then
                        RunCalibre = True
                        If Not LoadRecipe(cProject, cPreset.EbookRecipeKey) Then Throw New Exception("Could not load exporter " & ExporterNameOrBlank)
                    Else
                        ' Without a recipe key, cRecipe and colActiveTags keep whatever the
                        ' previous preset or the named exporter loaded.
                        RunCalibre = False
                    End If
                    Me.DoMobi = cPreset.ExportMobiOverride
                    Me.DoEpub = cPreset.ExportEpubOverride

                    If OutputFile = "" Then
                        OutputFile = cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".html"
                        OutputFile = Path.Combine(cProject.ExportFolder, OutputFile)
                    Else
                        OutputFile = OutputFile & ".html"
                        OutputFile = Path.Combine(cProject.ExportFolder, OutputFile)
                    End If
                    ' Each preset carries its own chapter selection, and WithUnused decides
                    ' whether unused chapters may be included.
                    colIDs = cProject.SelectedChapterIDsInOrder(cPreset.LEGACY_ChIDsSemiColonSeparated, cOpt.WithUnused)
                    cLog.AddAction("Exporting " & OutputFile, System.Reflection.MethodBase.GetCurrentMethod)
                    ' Scripts are made only after the HTML file has been written. Passing False
                    ' for Pause keeps a run across several presets from stopping at each script.
                    If DoExport(cProject, OutputFile, ExportSettings, colIDs) Then
                        If RunCalibre Then
                            CreateEbooks(cProject, OutputFile, False)
                        End If
                    End If
                Next


                ' The folder of the last preset's output file is opened once, after all presets
                ' are done. Nothing is opened when each chapter goes to its own file.
                If Not ExportSettings.ToSingleFiles Then
                    If OutputFile.Length > 0 Then
                        cLog.AddAction("Running " & OutputFile, System.Reflection.MethodBase.GetCurrentMethod)
                        cFile.RunFile(cFile.PathOnly(OutputFile))
                    End If
                End If
            Else
                ' Single mode takes the Calibre flag, the recipe and the chapter IDs from the pick
                ' options.
                Me.RunCalibre = cOpt.RunCalibre

                ' With no recipe name, the format flags stay as set above: off for a blank
                ' exporter, or taken from the named exporter's recipe.
                If cOpt.EbookRecipeName.Length > 0 Then
                    If Not LoadRecipe(cProject, cOpt.EbookRecipeName) Then Throw New Exception("Could not load exporter " & ExporterNameOrBlank)
                    If cOpt.UsePreset Then
                        For Each cPreset As clsPreset In cProject.cPresets
                            ' Only a preset whose name matches overrides the formats; if none
                            ' matches, the recipe's own flags stay in force.
                            If cPreset.Name = cOpt.SelectedEbookPreset Then
                                Me.DoMobi = cPreset.ExportMobiOverride
                                Me.DoEpub = cPreset.ExportEpubOverride
                                Exit For
                            End If
                        Next
                        ' The recipe file name of the preset, or else the recipe name itself,
                        ' becomes the base of the output file name.
                        OutputFile = cOpt.RecipeFilenameForPreset
                    Else
                        OutputFile = cOpt.EbookRecipeName
                    End If
                End If

                If OutputFile = "" Then
                    OutputFile = cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".html"
                    OutputFile = Path.Combine(cProject.ExportFolder, OutputFile)
                Else
                    OutputFile = OutputFile & ".html"
                    OutputFile = Path.Combine(cProject.ExportFolder, OutputFile)
                End If

                If OutputFile.Length > 0 Then
                    colIDs = cOpt.colPickedChIDs
                    If DoExport(cProject, OutputFile, ExportSettings, colIDs) Then
                        If RunCalibre Then
                            ' After the scripts are written the ebook export folder is opened. If
                            ' CreateEbooks returns False because no format is selected, nothing is
                            ' opened.
                            If CreateEbooks(cProject, OutputFile, cOpt) Then 'filename.html -> filename_mobi.html and filename_epub.html
                                cLog.AddAction("Running " & OutputFile, System.Reflection.MethodBase.GetCurrentMethod)
                                cFile.RunFile(cProject.MakeEbookExportPath)
                            End If
                        Else
                            ' A plain HTML export opens both the file and its folder, but only
                            ' when the whole book is in one file.
                            If Not ExportSettings.ToSingleFiles Then
                                cFile.RunFile(OutputFile)
                                cFile.RunFile(cFile.PathOnly(OutputFile))
                            End If
                        End If
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks for the named recipe first as a file in the project's EBK folder, then among the
    ''' recipes stored in the project. It returns False when neither has it, or when an exception
    ''' occurs, which is logged.
    ''' </summary>
    Private Function LoadRecipe(cProject As clsProject, RecipeName As String) As Boolean
        Try
            ' An exporter saved in the program is its .ybebk file in the project's YWebk folder.
            cRecipe = New clsEbookRecipe_Obsolete
            ' A successful load from the file leaves the loaded recipe in cRecipe, so this branch
            ' needs no statements.
            If cRecipe.ConvertFromFile(CreateFilenameFromRecipeName(cProject.EBKFolder, RecipeName)) Then
            ElseIf cProject.cEbookRecipes.Contains(RecipeName) Then
                cRecipe = cProject.cEbookRecipes(RecipeName)
            Else
                cLog.Add("Unknown recipe: " & RecipeName)
                Return False
            End If
            ' The format flags are reset from the recipe here, so callers must apply any preset
            ' overrides after this call.
            DoEpub = cRecipe.ExportToEpub
            DoMobi = cRecipe.ExportToMobi

            ' The tag set is rebuilt from the recipe's 1-based tag list, and repeated tags are
            ' kept only once; for example A, B, A gives A, B.
            colActiveTags.Clear()
            For cnt = 1 To cRecipe.ExporterTags.Count
                Dim strTag As String = cRecipe.ExporterTags(cnt)
                If Not colActiveTags.Contains(strTag) Then
                    colActiveTags.Add(strTag, strTag)
                End If
            Next

            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a complete HTML document from the selected chapters. It writes either one file for
    ''' the whole book or one file per regular chapter. It returns False for a blank file name and
    ''' True after writing; exceptions are logged and passed on.
    ''' </summary>
    Function DoExport(cProject As clsProject,
                      Filename As String,
                      ExportSettings As clsEbookExportSettings,
                      colChIDs As clsCollection(Of Integer)) _
                As Boolean

        Dim colVars As clsCollection(Of clsVar) = modExtractVars.ExtractVars(cProject)


        Try
            Dim cScene As clsScene
            Dim strOutput As String
            Dim IsRegularScene As Boolean

            ' The project's CSS block goes into the document head.
            Dim CSS As String = CSSOverrideIfApplicable(cProject)
            Dim strChapStartParagraph As String = ""
            ' The project's scene divider, wrapped in a centered paragraph. It is given to
            ' MarkupWithParsedVars and also placed between consecutive exported scenes.
            Dim strSceneBreak As String = "<p class='centered'>" & cProject.HtmlSceneDivider & "</p>"
            ' A blank file name returns before the busy cursor is set.
            If Filename = "" Then Return False

            BusyMouse()
            Dim Header As String = ""
            Dim Footer As String = ""
            Dim sbPageContents = New StringBuilder
            Dim TitleReplace As String = "@@#$TITLE$#@@"
            ' The head comes from a resource template. Every "utf-8" in it is replaced by the
            ' project's encoding, for example "windows-1252".
            Header = My.Resources.HtmlHEAD & vbCrLf
            If cProject.HtmlEncoding <> "" Then
                'Make sure the charset in the Header matches
                'what is in the project configuration
                Header = Replace(Header, "utf-8", cProject.HtmlEncoding)
            End If
            ' The title token is replaced for each document: "Title by Author" for the whole book,
            ' or "Chapter title by Author" for each chapter file, both HTML-escaped.
            Header &= "<TITLE>" & TitleReplace & "</TITLE>" & vbCrLf
            Header &= CSS & vbCrLf
            Header &= "</HEAD>" & vbCrLf
            Header &= "<BODY>" & vbCrLf
            Footer = "</BODY>" & vbCrLf
            Footer &= "</HTML>" & vbCrLf

            ' In whole-book mode the header is written once here and the footer once after the
            ' last chapter.
            If Not ExportSettings.ToSingleFiles Then
                sbPageContents.AppendLine(Replace(Header, TitleReplace, cHTML.TextToHtmlConst(cProject.Title) & " by " & cHTML.TextToHtmlConst(cProject.AuthorName)))
            End If

            Dim cnt As Integer
            Dim total As Integer

            total = colChIDs.Count
            cnt = 0
            ' The loop walks the project's chapters rather than colChIDs, so output follows
            ' project order whatever order the IDs are in.
            For Each cChapter As clsChapter In cProject.Chapters
                If Not colChIDs.Contains(cChapter.ID) Then Continue For
                cnt += 1
                Dim ChapterBreakAdded As Boolean = False
                RaiseEvent Progress(cChapter.Title, cnt, total)

                IsRegularScene = False

                ' Chapters that are not regular produce no text, and in per-chapter mode they
                ' produce no file.
                If cChapter.RegularChapter Then

                    If ExportSettings.ToSingleFiles Then
                        sbPageContents.AppendLine(Replace(Header, TitleReplace, cHTML.TextToHtmlConst(cChapter.Title) & " by " & cHTML.TextToHtmlConst(cProject.AuthorName)))
                    End If

                    ' The chapter file name is the title with spaces and illegal characters
                    ' removed, placed beside the main output file. For example "Chapter One"
                    ' becomes ChapterOne.html, or ChapterOne.body with BodyOnly.
                    Dim ChapterFilename As String = Replace(cChapter.Title, " ", "")
                    ChapterFilename = cFile.RemoveIllegalChars(ChapterFilename)
                    ChapterFilename = Path.Combine(cFile.PathOnly(Filename), ChapterFilename)
                    If ExportSettings.BodyOnly Then
                        ChapterFilename &= ".body"
                    Else
                        ChapterFilename &= ".html"
                    End If
                    ChapterFilename = cFile.StripBadFileChar(ChapterFilename)


                    ' The "@#" prefix is tested first because it also starts with "@". "@#", or
                    ' suppressing both break and title, gives no opening paragraph. "@" alone, or
                    ' suppressing only the title, gives an empty chapter paragraph. Any other
                    ' chapter opens with its escaped title.
                    If cChapter.Title.StartsWith("@#") Or (cChapter.SuppressChapterBreak And cChapter.SuppressChapterTitle) Then
                        strChapStartParagraph = ""
                    ElseIf cChapter.Title.StartsWith("@") Or cChapter.SuppressChapterTitle Then
                        strChapStartParagraph = "<p class='chapter'>&nbsp;</p>"
                    Else
                        strChapStartParagraph = "<p class='chapter'>" & cHTML.TextToHtmlConst(cChapter.Title) & "</p>"
                    End If

                    ' Scenes are fetched by their 1-based position in the chapter, and unused
                    ' scenes are skipped.
                    For SceneCnt As Integer = 1 To cChapter.SceneCount
                        cScene = cProject.SceneByChIDAndIndex(cChapter.ID, SceneCnt)
                        If cScene.Unused Then Continue For

                        strOutput = MarkupWithParsedVars(cProject, cScene, colActiveTags, eFinalExportType.Ebook, strSceneBreak, colVars)
                        ' A scene is left out entirely when its expanded markup contains "<tex>",
                        ' in any letter case, or when it fails the export filters.
                        If strOutput.IndexOf("<tex>", IgnoreCase) >= 0 Then
                            IsRegularScene = False
                        ElseIf Not PassesExportFilters(cScene) Then
                            IsRegularScene = False
                        Else
                            IsRegularScene = True
                            ' <-- convert scene text in strOutput to HTML:
                            strOutput = CreateHtmlOutput(strOutput)

                            'Add the scene output to the display text (if exists)
                            If strOutput <> "" Then
                                ' The chapter's opening paragraph is written just before its first
                                ' scene with non-empty HTML. A chapter with no exported scenes
                                ' therefore leaves no heading.
                                If Not ChapterBreakAdded Then
                                    sbPageContents.AppendLine(strChapStartParagraph)
                                    ChapterBreakAdded = True
                                End If
                                sbPageContents.AppendLine(strOutput)
                                ' A divider follows this scene only when the next scene in the
                                ' chapter is used, passes the filters and is not appended to the
                                ' previous one. This look-ahead checks the next scene's flags and
                                ' filters, not its markup.
                                If IsRegularScene AndAlso SceneCnt < cChapter.SceneCount Then
                                    Dim cNextScene As clsScene
                                    cNextScene = cProject.SceneByChIDAndIndex(cChapter.ID, SceneCnt + 1)

                                    If (Not cNextScene.Unused) And (PassesExportFilters(cNextScene)) Then
                                        If Not cNextScene.AppendToPrevious Then
                                            sbPageContents.AppendLine("")
                                            sbPageContents.AppendLine(strSceneBreak)
                                            sbPageContents.AppendLine("")
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Next
                    ' Each chapter file is closed with the footer and written out. Setting Length
                    ' to 0 empties the builder so the next chapter starts with a fresh header.
                    If ExportSettings.ToSingleFiles Then
                        sbPageContents.AppendLine(Footer)
                        Dim strData As String = sbPageContents.ToString
                        If ExportSettings.BodyOnly Then
                            ' BodyOnly keeps only the text between the BODY tags.
                            strData = cXML.ExtractBetweenTags(strData, "<BODY>", "</BODY>")
                        End If
                        cFile.WriteAsciiForced(ChapterFilename, strData)
                        sbPageContents.Length = 0
                    End If
                End If
            Next
            ' In whole-book mode everything is written at once to the main output file.
            If Not ExportSettings.ToSingleFiles Then
                sbPageContents.AppendLine(Footer)
                cFile.WriteAsciiForced(Filename, sbPageContents.ToString)
            End If
            NormalMouse()



            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes aggregated markup as input.
    ''' Returns the input converted into HTML.
    ''' </summary>
    ''' <param name="strMarkup"></param>
    ''' <returns></returns>
    Private Function CreateHtmlOutput(strMarkup As String) As String
        ' A new converter is made for each scene's markup.
        Dim aMarkupToHTML = New clsMarkupToHTML
        Dim HTML As String = ""
        HTML = aMarkupToHTML.MarkupToHTMLExport(strMarkup, False)
        Return HTML

    End Function

    ''' <summary>
    ''' A scene passes in two steps. First, if it uses exporter tags, one of the recipe's tags must
    ''' equal one of the scene's active tags; otherwise this step passes. Second, a scene with
    ''' specific export conditions also needs ExportWhenHTML. For example, recipe tags {Kindle}
    ''' against scene tags {Print, Kindle} match, but the scene still fails if it is
    ''' condition-specific and ExportWhenHTML is False.
    ''' </summary>
    Private Function PassesExportFilters(Scene As clsScene) As Boolean
        Dim Pass As Boolean = False
        Dim ExportTagMatch As Boolean = False

        If Scene.UseExporterTags Then
            Dim strTag As String
            ' The recipe's own tag list is read here, not colActiveTags; the two differ only when
            ' the recipe repeats a tag.
            For i As Integer = 1 To cRecipe.ExporterTags.Count
                strTag = cRecipe.ExporterTags(i)
                For cnt As Integer = 1 To Scene.ActiveExporterTags.Count
                    If Scene.ActiveExporterTags(cnt).ToString = strTag Then
                        ExportTagMatch = True
                        Exit For
                    End If
                Next
                ' Once any recipe tag matches, no further tags are compared.
                If ExportTagMatch Then Exit For
            Next
        Else
            ExportTagMatch = True
        End If

        If Not Scene.ExportCondSpecific Then
            Pass = ExportTagMatch
        Else
            If Scene.ExportWhenHTML Then Pass = ExportTagMatch
        End If

        Return Pass
    End Function
#End Region

#Region "Bat File Processing"
    ''' <summary>
    ''' Passes the picked options' PauseBatch setting on as the Pause flag.
    ''' </summary>
    Private Function CreateEbooks(cProject As clsProject,
                                 InputFile As String,
                                 Options As clsPickOpts) _
                                    As Boolean

        Return CreateEbooks(cProject, InputFile, Options.PauseBatch)
    End Function

    ''' <summary>
    ''' Reads the exported HTML and lets EpubAndMobiConvert make separate MOBI and EPUB versions,
    ''' which are saved beside the input. It then builds ebook-convert command lines with the
    ''' recipe's metadata, writes one script per format to the temp folder and raises RunBat for
    ''' each. It returns False when no format is selected and throws when the converter is missing.
    ''' </summary>
    Private Function CreateEbooks(cProject As clsProject,
                                  InputFile As String,
                                  Pause As Boolean) As Boolean
        Dim FilePathName As String

        Try
            If (Not DoEpub) And (Not DoMobi) Then
                cLog.AddAction("In ConvertToEpub, neither Mobi nor Epub were selected. Nothing to do.")
                Return False
            End If


            'needed to add "pause" to distinguish between
            'conversions and command prompt
            Dim MobiCMDName As String
            Dim EpubCMDName As String
            ' For example Book.html gives Book_mobi.html and Book_epub.html, which become the
            ' converter's input files.
            MobiCMDName = cFile.FileWithoutExt(InputFile) & "_mobi." & cFile.ExtOnly(InputFile)
            EpubCMDName = cFile.FileWithoutExt(InputFile) & "_epub." & cFile.ExtOnly(InputFile)
            ' The converter is taken from the CalibrePath setting, and ".exe" is added on Windows.
            Dim ConvertPgm As String = Path.Combine(cSettings.sGet("CalibrePath", ""), "ebook-convert")
            Dim DoEpubCheck As Boolean = cSettings.sGet("DoEpubCheck", False)
            Dim EpubCheckPath As String = cSettings.sGet("EpubCheckPath", "")
            Dim EpubCheckFile As String = ""

            ' EpubCheck is switched off without notice when its path is empty or epubcheck.jar is
            ' not found there.
            If DoEpubCheck Then
                If EpubCheckPath.Length = 0 Then
                    DoEpubCheck = False
                Else
                    EpubCheckFile = Path.Combine(EpubCheckPath, "epubcheck.jar")
                    If Not cFile.FileExists(EpubCheckFile) Then DoEpubCheck = False
                End If
            End If
            If IsWindows() Then ConvertPgm = ConvertPgm & ".exe"

            ' A missing converter stops the run before any script or HTML copy is written.
            If Not cFile.FileExists(ConvertPgm) Then
                cLog.AddAction(ConvertPgm & " not found.", System.Reflection.MethodBase.GetCurrentMethod)
                Throw New Exception(ConvertPgm &
                    " not found. Please specify the full path to Calibre's 'ebook-convert' utility.")
            End If


            Dim BatExt As String = ""
            If IsWindows() Then
                BatExt = ".bat"
            Else
                BatExt = ".sh"
            End If

            Dim input As String = ""

            Dim MobiScriptText As String = ""
            Dim EpubScriptText As String = ""

            cFile.ReadUnicodeForced(InputFile, input)

            ' The two script texts are filled through their ByRef arguments.
            Call EpubAndMobiConvert(cProject, input, MobiScriptText, EpubScriptText)

            cFile.WriteUnicodeForced(MobiCMDName, MobiScriptText)
            cFile.WriteUnicodeForced(EpubCMDName, EpubScriptText)

            Dim osob As New StringBuilder
            Dim MobiCommand As String = ""
            Dim EpubCommand As String = ""

            ' Quoting for Windows or escaping for a Unix shell happens only after the existence
            ' check, because the check needs the plain path.
            If IsWindows() Then
                ConvertPgm = cText.AddDoubleQuotes(ConvertPgm)
            Else
                ConvertPgm = cFile.EscapeUnixFile(ConvertPgm)
            End If


            ' The ebook name is the input base name, then each active tag with punctuation
            ' removed, then the date. For example Book.html with tag "Kindle" gives "Book Kindle
            ' [yyyy-MM-dd].epub".
            Dim dt = Format(Now, "yyyy-MM-dd")
            Dim MobiFile As String
            Dim EpubFile As String
            Dim Filename As String = cFile.FileWithoutExt(InputFile)

            For i As Integer = 1 To colActiveTags.Count
                Filename = Filename & " " & cText.RemoveAllPunctuation(colActiveTags.ByIndex(i))
            Next
            Filename = Filename & " [" & dt & "]"

            MobiFile = Filename & ".mobi"
            EpubFile = Filename & ".epub"

            Dim ExportFolder As String = cProject.MakeEbookExportPath()
            cFile.MkMissingDir(ExportFolder)
            ' Only the file-name part is kept, and the file is placed in the ebook export folder,
            ' which is created if it is missing.
            MobiFile = Path.Combine(ExportFolder, cFile.FileOnly(MobiFile))
            EpubFile = Path.Combine(ExportFolder, cFile.FileOnly(EpubFile))

            If DoMobi Then
                MobiCommand = ConvertPgm & " "
                If IsWindows() Then
                    'This code is for processing on a Windows machine
                    MobiCommand = MobiCommand & cText.AddDoubleQuotes(MobiCMDName) & " "
                    MobiCommand = MobiCommand & cText.AddDoubleQuotes(MobiFile) & " "
                Else
                    'Process the commands for a Linux machine
                    MobiCommand = MobiCommand & cFile.EscapeUnixFile(MobiCMDName) & " "
                    MobiCommand = MobiCommand & cFile.EscapeUnixFile(MobiFile) & " "
                End If
            End If

            If DoEpub Then
                EpubCommand = ConvertPgm & " "
                If IsWindows() Then
                    'This code is for processing on a Windows machine
                    EpubCommand = EpubCommand & cText.AddDoubleQuotes(EpubCMDName) & " "
                    EpubCommand = EpubCommand & cText.AddDoubleQuotes(EpubFile) & " "
                Else
                    'Process the commands for a Linux machine
                    EpubCommand = EpubCommand & cFile.EscapeUnixFile(EpubCMDName) & " "
                    EpubCommand = EpubCommand & cFile.EscapeUnixFile(EpubFile) & " "
                End If
            End If

            ' These metadata options are shared by both formats. Double quotes in the blurb are
            ' escaped with a backslash so they stay inside the quoted argument.
            osob.Append(" --title=" & cText.AddDoubleQuotes(cRecipe.Title))
            osob.Append(" --title-sort=" & cText.AddDoubleQuotes(cRecipe.TitleSort))
            osob.Append(" --authors=" & cText.AddDoubleQuotes(cRecipe.Author))
            osob.Append(" --author-sort=" & cText.AddDoubleQuotes(cRecipe.AuthorSort))
            osob.Append(" --publisher=" & cText.AddDoubleQuotes(cRecipe.Publisher))
            osob.Append(" --comments=" & cText.AddDoubleQuotes(Replace(cRecipe.Blurb, ascii_DblQuote, "\" & ascii_DblQuote)) & " ")
            ' A publication date that cannot be parsed leaves out --pubdate without an error; a
            ' valid one is written as yyyy-MM-dd.
            Try
                osob.Append(" --pubdate=" & cText.AddDoubleQuotes(Format(DateTime.Parse(cRecipe.PubDate), "yyyy-MM-dd")) & " ")
            Catch ex As Exception
            End Try
            Dim CoverFile As String
            CoverFile = cRecipe.CoverFile
            ' A cover given as a bare file name is resolved against the project folder, while a
            ' cover with a path is used as it is.
            If cFile.FileOnly(CoverFile) = CoverFile Then
                CoverFile = Path.Combine(cProject.ProjectPath, CoverFile)
            End If
            ' With no cover set, ebook-convert would be handed the project folder as the cover.
            If cRecipe.CoverFile <> "" Then osob.Append("--cover=" & cText.AddDoubleQuotes(CoverFile) & " ")
            osob.Append("--language=" & cText.AddDoubleQuotes(cRecipe.Language) & " ")
            osob.Append("--series=" & cText.AddDoubleQuotes(cRecipe.SeriesName) & " ")
            osob.Append("--series-index=" & cText.AddDoubleQuotes(cRecipe.SeriesNumber) & " ")
            osob.Append("--tags=" & cText.AddDoubleQuotes(cRecipe.BookTags) & " ")


            ' The MOBI line adds the MOBI ISBN and either the recipe's own parameters or its
            ' defaults to the shared options, and ends with a newline before any pause.
            If DoMobi Then
                Dim os As New StringBuilder()
                os.Append(osob.ToString)
                os.Append(" --isbn=" & cText.AddDoubleQuotes(cRecipe.MobiISBN) & " ")
                If cRecipe.OverrideMobiCMDLine Then
                    os.Append(cRecipe.MobiParam & " ")
                Else
                    os.Append(cRecipe.DefaultMobiParam & " ")
                End If
                os.AppendLine()
                MobiCommand &= os.ToString

                If Pause Then
                    MobiCommand &= PauseLine()
                End If

                'Create the batch file
                FilePathName = Path.Combine(cProject.TempFolder, "ConvertToMobi" & BatExt)

                ' The script is written before the event is raised, so the handler finds it on
                ' disk.
                cFile.WriteAsciiForced(FilePathName, MobiCommand)

                cLog.AddAction("Creating " & FilePathName, System.Reflection.MethodBase.GetCurrentMethod)

                cLog.AddAction("Raising RunBat event with " & FilePathName)
                RaiseEvent RunBat(FilePathName)

            End If


            If DoEpub Then '<-- beginning of DoEpub block

                Dim oe As New StringBuilder()
                oe.Append(osob.ToString)
                oe.Append(" --isbn=" & cText.AddDoubleQuotes(cRecipe.EpubISBN) & " ")
                If cRecipe.OverrideEpubCMDLine Then
                    oe.Append(cRecipe.EpubParam & " ")
                Else
                    oe.Append(cRecipe.DefaultEpubParam & " ")
                End If
                oe.AppendLine()
                EpubCommand &= oe.ToString


                'Create the batch file
                FilePathName = Path.Combine(cProject.TempFolder, "ConvertToEpub" & BatExt)
                ' Only one pause is added. When EpubCheck runs, the pause comes after the check so
                ' its output can be read.
                If Pause And Not DoEpubCheck Then
                    EpubCommand &= PauseLine()
                End If
                If DoEpubCheck Then
                    ' EpubCheck runs through Java with a larger thread stack and checks the
                    ' finished EPUB file, and the line ends in the platform's line ending.
                    EpubCommand &= If(IsWindows(), "java.exe", "java") & " -Xss1024k -jar " & cText.AddDoubleQuotes(EpubCheckFile) _
                        & " " & cText.AddDoubleQuotes(EpubFile) & If(IsWindows(), vbCrLf, vbLf)
                    EpubCommand &= PauseLine()
                End If

                cLog.AddAction("Creating " & FilePathName, System.Reflection.MethodBase.GetCurrentMethod)
                cFile.WriteAsciiForced(FilePathName, EpubCommand)

                cLog.AddAction("Raising RunBat event with " & FilePathName)
                RaiseEvent RunBat(FilePathName)
            End If '<-- end of DoEpub block

            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Gives a platform-specific script line that waits for a key: "pause" on Windows, or an echo
    ''' followed by a read that waits for Enter elsewhere.
    ''' </summary>
    Private Function PauseLine() As String
        If IsWindows() Then Return "pause" & vbCrLf
        Return "echo ""Press Enter to continue...""; read dummy" & vbLf
    End Function
#End Region

End Class
