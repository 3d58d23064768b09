' Builds an export of a writing project in a chosen output format. It gathers active chapters and
' scenes into input records, expanding text includes and variables, and loads each other project
' file named by an include scene through a nested instance of the same class. Export and
' ExportEpub then regroup the input records into output records: they split them at embedded
' chapter markers, join appended scenes to the record before them, convert every content item to
' the target format and pass the list to a format writer. InitialGatherData must run first,
' because it sets the project record and recipe that every later step reads. Progress goes out
' through Status and unresolved markup through ErrorCond.
Option Strict On
Option Explicit On
Imports System.Text
Imports System.Text.RegularExpressions

Imports LibYW7

Imports LibLorbeto
Imports LibLorbeto.SJString.clsTextExtensions
Imports LibLorbeto.Compat
Imports LibLorbetoWin.Globals

Namespace Exporter
''' <summary>
''' Holds the state of one export run. A nested instance is made for each project include, is given
''' the parent's requested export type, and is read back by the parent through GetOutputRecords.
''' </summary>
Public Class clsExporter

    ''' <summary>
    ''' Raised with a percentage from 0 to 100 and a message for progress display; loading an
    ''' included project raises it again at 0.
    ''' </summary>
    Public Event Status(ByVal Percentage As Integer, ByVal Message As String)
    ''' <summary>
    ''' Raised once near the end of an ePub export with the scenes that still hold markup; the list
    ''' can be empty.
    ''' </summary>
    Public Event ErrorCond(ByVal ErrorList As List(Of String))

    ''' <summary>
    ''' Target file handed to the format writers; it must be set before Export or ExportEpub, and
    ''' ExportEpub rejects an empty value.
    ''' </summary>
    Public ExportFileWithPath As String

    ''' <summary>
    ''' Created by GatherData for the project being exported. It carries the variables, folders and
    ''' requested export type that most methods read, so it is Nothing until data has been gathered.
    ''' </summary>
    Private ProjectRecord As clsProjectRecord
    ''' <summary>
    ''' Latest list of output records. GetOutputRecords and GenerateChildOutputRecords refill this
    ''' same list instead of replacing it, so a reference to the list stays valid while its records
    ''' change.
    ''' </summary>
    Private OutputRecords As New List(Of clsOutputRecord)

    ''' <summary>
    ''' Returns the live list itself, not a copy, so it always shows the latest regrouping.
    ''' </summary>
    Public ReadOnly Property GeneratedOutputRecords As List(Of clsOutputRecord)
        Get
            Return OutputRecords
        End Get
    End Property

    ''' <summary>
    ''' Per-run debug text, moved into the global debug buffer after gathering, on an export failure
    ''' and before ePub packing.
    ''' </summary>
    Private ReadOnly SBDebug As New StringBuilder

    ''' <summary>
    ''' Hidden rich text control used only by GetSpecialMarkupText to turn markup rendered as RTF
    ''' back into plain text.
    ''' </summary>
    Private RTBCleaner As New RichTextBox

    ''' <summary>
    ''' One record per active chapter, in the order of the chapter IDs passed to GatherData; each
    ''' holds that chapter's scenes and project includes in scene order.
    ''' </summary>
    Public InputRecords As New List(Of clsInputRecord)

    ''' <summary>
    ''' Recipe of the current run, set by GatherData; its active tags, variable switches and chapter
    ''' set steer filtering and variable replacement.
    ''' </summary>
    Private CurrentRecipe As clsRecipe

    ''' <summary>
    ''' Converter reused for every markup-to-HTML conversion made by this exporter.
    ''' </summary>
    Private cMarkupToHTML As New clsMarkupToHTML




    ''' <summary>
    ''' Entry point for the top-level project: gathers every active chapter of the recipe's source
    ''' project with no scene filter and reports progress at 0 and 100. A missing recipe throws
    ''' before any state is cleared.
    ''' </summary>
    Public Sub InitialGatherData(Recipe As clsRecipe, ProjectFilename As String, OutputType As eGenerateType)

        RaiseEvent Status(0, "Gathering data")

        Try
            ' Checked here because GatherData reads the recipe's source project straight away.
            If Recipe Is Nothing Then
                Throw New Exception("Recipe was not defined in Exporter")
            End If

            ' This calls all the chapters including in the recipe ChapterSet
            ' Each chapter then calls the appropriate scenes for each chapter
            GatherData(Recipe, ProjectFilename,
                Recipe.SourceProject.AllActiveChapterIDs, OutputType)

            RaiseEvent Status(100, "Gathered data")

        Catch ex As Exception
            ' Rethrown unchanged, so the debug flush below is skipped on failure.
            Throw
        End Try

        ' Write out any debug text
        sbGlobalDebug.AppendLine(SBDebug.ToString)
        ' Cleared so the same text is not appended again by a later flush.
        SBDebug.Clear()
    End Sub


    ''' <summary>
    ''' Gathers data for an included project, choosing chapters from the include's option. Scene IDs
    ''' map to the chapters that own them, chapter IDs are taken as given, a preset yields its own
    ''' chapter set, and no option means all active chapters. The scene list is passed on only when
    ''' the include names scenes.
    ''' </summary>
    Private Sub NestedGatherData(Recipe As clsRecipe, ProjectFilename As String, ProjectInclude As clsProjectInclude, RequestedExportType As eGenerateType)
        Dim IncludedChapterIDs As New List(Of Integer)

        If ProjectInclude.HasScenes Then
            For Each ScID In ProjectInclude.SceneIDs
                Dim IncludedScene = Recipe.SourceProject.SceneByID(ScID)
                ' An ID of -1 marks a scene the project did not find, and such a scene adds no
                ' chapter. Example: scenes 12 and 15 both in chapter 3 give the chapter list {3},
                ' listed once.
                If IncludedScene.ID <> -1 Then
                    If Not IncludedChapterIDs.Contains(IncludedScene.BelongsToChID) Then IncludedChapterIDs.Add(IncludedScene.BelongsToChID)
                End If
            Next
        ElseIf ProjectInclude.HasChapters Then
            IncludedChapterIDs.AddRange(ProjectInclude.ChapterIDs)
        ElseIf ProjectInclude.HasPreset Then
            Dim Key = ProjectInclude.PresetName
            If Recipe.SourceProject.cPresets.Contains(Key) Then
                Dim IncludedChidSet As clsChIDSet
                ' The preset works out its chapter list against the included project, not the
                ' parent.
                IncludedChidSet = Recipe.SourceProject.cPresets.ByKey(Key).ChapterSet(Recipe.SourceProject)
                IncludedChapterIDs.AddRange(IncludedChidSet.ReadOnlyChidList)
            Else
                Throw New Exception("Preset not found in included project:" & vbCrLf & ProjectInclude.PresetName & vbCrLf & Recipe.SourceProject.Title)
            End If
        Else
            IncludedChapterIDs.AddRange(Recipe.SourceProject.AllActiveChapterIDs)
        End If

        ' This calls all the chapters including in the recipe ChapterSet
        ' Each chapter then calls the appropriate scenes for each chapter
        GatherData(Recipe, ProjectFilename, IncludedChapterIDs,
                   If(ProjectInclude.HasScenes, ProjectInclude.SceneIDs, Nothing),
                   RequestedExportType)
    End Sub

    ''' <summary>
    ''' Overload with no scene filter, so every active scene of each listed chapter is taken.
    ''' </summary>
    Private Sub GatherData(Recipe As clsRecipe, ProjectFilename As String, ChapterIDs As IEnumerable(Of Integer), RequestedExportType As eGenerateType)
        GatherData(Recipe, ProjectFilename, ChapterIDs, Nothing, RequestedExportType)
    End Sub

    ''' <summary>
    ''' Rebuilds InputRecords from scratch. For each listed chapter that is active it makes one
    ''' input record and loads its active scenes, optionally limited to SceneIDs. Scenes keep the
    ''' chapter's own order, not the order of SceneIDs. The shared error log and any earlier input
    ''' records are cleared first.
    ''' </summary>
    Private Sub GatherData(Recipe As clsRecipe, ProjectFilename As String, ChapterIDs As IEnumerable(Of Integer), Optional SceneIDs As IEnumerable(Of Integer) = Nothing, Optional RequestedExportType As eGenerateType = eGenerateType.UItext)

        ErrorLog.Clear()
        InputRecords.Clear()

        ' Stored before any content is loaded, because LoadContent and the variable pipeline read
        ' the recipe.
        CurrentRecipe = Recipe
        ' Wrap the project in a record-keeper
        ProjectRecord = New clsProjectRecord(Recipe.SourceProject, ProjectFilename)
        ' Set before loading because the variable functions and nested includes read the requested
        ' type from this record.
        ProjectRecord.RequestedExportType = RequestedExportType
        For Each ChID In ChapterIDs
            Dim Ch = Recipe.SourceProject.ChapterByID(ChID)
            If Ch.ActiveContent Then
                ' This starts a record for each chapter that goes in the output
                Dim InputPart = New clsInputRecord(ProjectRecord, Ch)
                ' We fill in the record with content on the hoof
                For Each ScID In Ch.SceneIDs
                    ' Nothing means take every scene; a filter of {15} keeps only scene 15 even
                    ' when its chapter holds more.
                    If SceneIDs Is Nothing OrElse SceneIDs.Contains(ScID) Then
                        Dim Sc As clsScene = Recipe.SourceProject.SceneByID(ScID)
                        If Sc.ActiveContent Then
                            Dim RawContent = Sc.Markup
                            Dim Cont As New clsContentRecord(ProjectRecord, Sc, RawContent)
                            LoadContent(Cont, InputPart)
                        End If
                    End If
                Next
                ' Added even when no scene survived; empty records are dropped later, when output
                ' records are built.
                InputRecords.Add(InputPart)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs the variable pipeline over each non-blank embedded chapter title in the current output
    ''' records.
    ''' </summary>
    Private Sub ReplaceEmbeddedChapterTitles()

        For Each O In OutputRecords
            If O.EmbeddedChapterTitle.Trim.Length > 0 Then
                O.EmbeddedChapterTitle = ReplaceVariablesInContent(O.EmbeddedChapterTitle)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Builds OutputRecords for a nested exporter directly from its input records. Unlike
    ''' GetOutputRecords it applies no chapter-set or tag filter, and it adds a non-appended
    ''' single-scene include without first checking that the include has content for the export
    ''' type. Returns True or rethrows.
    ''' </summary>
    Private Function GenerateChildOutputRecords() As Boolean

        Try

            Dim OutputPart As clsOutputRecord

            OutputRecords.Clear()
            For Each InputPart In InputRecords
                If InputPart.SourceChapter.ActiveContent Then
                    OutputPart = New clsOutputRecord(InputPart.SourceProjectRecord, InputPart.SourceChapter)
                    For Each SceneOrInclude In InputPart.Content
                        If SceneOrInclude.IsContent Then

                            ' Content meant for a different export type is dropped here.
                            If SceneOrInclude.Content.IsContentFor(ProjectRecord.RequestedExportType) Then
                                ' An appended scene joins the last finished record only when that
                                ' record has the same project file path, compared ignoring case,
                                ' and the same chapter ID; otherwise it stays in the current
                                ' record.
                                If SceneOrInclude.Content.EffectiveAppendToPrevious AndAlso OutputRecords.Count > 0 Then
                                    Dim PrevRecord = OutputRecords(OutputRecords.Count - 1)
                                    If PrevRecord.SourceProjectRecord.SourceProjectPath.Equals(InputPart.SourceProjectRecord.SourceProjectPath, StringComparison.OrdinalIgnoreCase) AndAlso PrevRecord.SourceChapter.ID = InputPart.SourceChapter.ID Then
                                        PrevRecord.Content.Add(SceneOrInclude.Content)
                                    Else
                                        OutputPart.Content.Add(SceneOrInclude.Content)
                                    End If
                                Else
                                    OutputPart.Content.Add(SceneOrInclude.Content)
                                End If
                            End If

                        ElseIf SceneOrInclude.IsProjectInclude Then

                            ' An include naming exactly one scene is placed inline; any other
                            ' include brings in whole chapter records.
                            If SceneOrInclude.ProjectInclude.HasScenes AndAlso SceneOrInclude.ProjectInclude.SceneIDs.Count = 1 Then

                                If SceneOrInclude.AppendToPrevious Then
                                    ' Don't bother with append_previous on the first scene of the file
                                    If OutputPart.Content.Count > 0 Then
                                        ' With scenes already in the current record, the included
                                        ' scene is appended there.
                                        AddSingleSceneIncludeContent(OutputPart, SceneOrInclude.ProjectInclude, True)

                                    ElseIf OutputRecords.Count > 0 Then
                                        ' At the start of a chapter the appended scene goes onto
                                        ' the last finished record instead.
                                        Dim PrevOutputPart = OutputRecords(OutputRecords.Count - 1)
                                        AddSingleSceneIncludeContent(PrevOutputPart, SceneOrInclude.ProjectInclude, True)
                                    Else
                                        ' With no earlier record at all, the scene simply starts
                                        ' the current record.
                                        AddSingleSceneIncludeContent(OutputPart, SceneOrInclude.ProjectInclude, True)
                                    End If
                                Else
                                    ' A non-appended single scene closes the current record first,
                                    ' so the scene opens a fresh one.
                                    If OutputPart.Content.Count > 0 Then
                                        AddSplitOutputRecords(OutputRecords, OutputPart)
                                        OutputPart = New clsOutputRecord(InputPart.SourceProjectRecord, InputPart.SourceChapter)
                                    End If
                                    AddSingleSceneIncludeContent(OutputPart, SceneOrInclude.ProjectInclude, False)
                                End If
                            Else
                                ' Chapter includes also close the current record first and then
                                ' add the included records after it, which keeps document order.
                                If OutputPart.Content.Count > 0 Then
                                    AddSplitOutputRecords(OutputRecords, OutputPart)
                                    OutputPart = New clsOutputRecord(InputPart.SourceProjectRecord, InputPart.SourceChapter)
                                End If
                                AddProjectIncludeRecords(OutputRecords, SceneOrInclude.ProjectInclude)

                            End If

                        End If
                    Next

                    ' Flushes what is left of the chapter; an empty record adds nothing.
                    AddSplitOutputRecords(OutputRecords, OutputPart)

                End If
            Next

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Converts every content item of the given records to ExportType, after resolving image paths
    ''' in each record's HTML or LaTeX scene divider. Returns False at the first item that cannot be
    ''' converted, which leaves the later items unconverted.
    ''' </summary>
    Private Function InputToOutput(OutputRecords As List(Of clsOutputRecord), ExportType As eGenerateType) As Boolean

        For Each O In OutputRecords

            If ExportType = eGenerateType.HTML Then
                ' The divider comes from the record's own source project, so included projects
                ' keep their own divider and image folder.
                Dim HTMLDivider = O.SourceProjectRecord.Project.HtmlSceneDivider

                ' Fix image references
                HTMLDivider = ResolveFinalFormatImagePaths(HTMLDivider, eGenerateType.HTML, O.SourceProjectRecord.ProjectExportFolder)

                O.HTMLDividerAfterPathFix = HTMLDivider
            ElseIf ExportType = eGenerateType.Latex Then
                Dim LatexDivider = O.SourceProjectRecord.Project.LatexSceneDivider

                ' Fix image references
                LatexDivider = ResolveFinalFormatImagePaths(LatexDivider, eGenerateType.Latex, O.SourceProjectRecord.ProjectLatexFolder)

                O.LatexDividerAfterPathFix = LatexDivider
            End If

            For Each OC In O.Content

                If Not ConvertContent(OC, ExportType) Then Return False

            Next

        Next

        Return True

    End Function

    ''' <summary>
    ''' Sets CurrentContent and CurrentType from the loaded values in one of three ways. The same
    ''' type is copied and has its image paths fixed. Loaded HTML or LaTeX sent to another type gets
    ''' empty content; for example a scene starting with &lt;tex&gt; that is exported as HTML ends
    ''' up with no text. Markup is cleaned, converted, given back its inline code and has its image
    ''' paths fixed. A failed conversion logs the scene ID with both types and returns False.
    ''' </summary>
    Private Function ConvertContent(Content As clsContentRecord, ExportType As eGenerateType) As Boolean

        Try

            ' No conversion - a simple copy will suffice

            If Content.LoadedType = ExportType Then

                ' Copy across
                Content.CurrentContent = Content.LoadedContent
                Content.CurrentType = Content.LoadedType

                ResolveFinalFormatImages(Content, ExportType)

                Return True

            ElseIf Not Content.LoadedType = eGenerateType.markup Then

                ' Not markup, so goes straight to output
                Content.CurrentContent = ""
                Content.CurrentType = ExportType

                Return True

            Else

                'Clean up the unwanted stuff
                Dim cleanedFromContent = cCleanup.ClearUnwanted(Content.LoadedContent, ExportType)
                Dim convertToContent = ""

                If ConvertToFrom(Content, cleanedFromContent, ExportType, convertToContent) Then

                    ' Inline code taken out during loading is put back only after conversion, so
                    ' the converter never sees it.
                    convertToContent = Content.RestoreInlineCode(ExportType, convertToContent)

                    Content.CurrentContent = convertToContent
                    Content.CurrentType = ExportType

                    ResolveFinalFormatImages(Content, ExportType)

                    Return True
                Else
                    ErrorLog.Add("Unable to convert scene " & Content.SourceScene.ID.ToString & " from " & Content.LoadedType.ToString & " to " & ExportType.ToString)

                    Return False
                End If

            End If


        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Only HTML and LaTeX content has its image paths rewritten, against the export folder or
    ''' LaTeX folder of the project the content came from; other types are left alone.
    ''' </summary>
    Private Sub ResolveFinalFormatImages(Content As clsContentRecord, ExportType As eGenerateType)

        '
        ' Fix any remaining image references that are left (e.g. project includes)
        '
        Select Case ExportType
            Case eGenerateType.HTML
                Content.CurrentContent = ResolveFinalFormatImagePaths(Content.CurrentContent, eGenerateType.HTML, Content.SourceProjectRecord.ProjectExportFolder)
            Case eGenerateType.Latex
                Content.CurrentContent = ResolveFinalFormatImagePaths(Content.CurrentContent, eGenerateType.Latex, Content.SourceProjectRecord.ProjectLatexFolder)
        End Select

    End Sub

    ''' <summary>
    ''' Sends HTML and LaTeX to ResolveImagePaths and returns the text of any other type unchanged,
    ''' so callers may pass any type.
    ''' </summary>
    Private Function ResolveFinalFormatImagePaths(Content As String, ExportType As eGenerateType, ProjectImageSourceFolder As String) As String
        Dim ReturnContent As String

        Select Case ExportType
            Case eGenerateType.HTML
                ReturnContent = ResolveImagePaths(Content, eGenerateType.HTML, ProjectImageSourceFolder)
            Case eGenerateType.Latex
                ReturnContent = ResolveImagePaths(Content, eGenerateType.Latex, ProjectImageSourceFolder)
            Case Else
                ReturnContent = Content
        End Select

        Return ReturnContent

    End Function

    ''' <summary>
    ''' Thin wrapper that loads the included project and stores a nested exporter on the include.
    ''' </summary>
    Private Sub LoadProjectInclude(ProjectInclude As clsProjectInclude)

        LoadIncludedProject(ProjectInclude)

    End Sub

    ''' <summary>
    ''' Converts strContent, which is in the content's CurrentType, into eTo and writes the result
    ''' to strResult. The supported pairs are a type into itself and markup into any target; for RTF
    ''' and DocX, markup passes through unchanged. Any other pair returns False and leaves strResult
    ''' empty.
    ''' </summary>
    Private Function ConvertToFrom(Content As clsContentRecord, strContent As String, eTo As eGenerateType, ByRef strResult As String) As Boolean

        Try

            strResult = ""

            Select Case eTo

                Case eGenerateType.HTML

                    Select Case Content.CurrentType
                        Case eGenerateType.HTML
                            strContent = ResolveImagePaths(strContent, Content.CurrentType, Content.SourceProjectRecord.ProjectExportFolder)

                            strResult = strContent

                        Case eGenerateType.markup

                            ' Image paths are fixed while the text is still markup, so references
                            ' inside embedded HTML and LaTeX blocks are resolved before
                            ' conversion.
                            strContent = ResolveImagePaths(strContent, Content.CurrentType, Content.SourceProjectRecord.ProjectExportFolder)

                            strResult = cMarkupToHTML.MarkupToHTMLExport(strContent, True)

                        Case Else
                            ' Not supported
                            Return False

                    End Select


                Case eGenerateType.RTF

                    Select Case Content.CurrentType

                        Case eGenerateType.RTF
                            strResult = strContent

                        Case eGenerateType.markup
                            strResult = strContent

                        Case Else
                            ' Not supported
                            Return False

                    End Select

                Case eGenerateType.Latex

                    Select Case Content.CurrentType

                        Case eGenerateType.Latex

                            ' LaTeX images are resolved against the project's separate LaTeX
                            ' folder, not the export folder.
                            strContent = ResolveImagePaths(strContent, Content.CurrentType, Content.SourceProjectRecord.ProjectLatexFolder)

                            ' NB: No change in formatting, just cleaned to remove unwanted crap
                            strResult = strContent

                        Case eGenerateType.markup

                            strContent = ResolveImagePaths(strContent, Content.CurrentType, Content.SourceProjectRecord.ProjectLatexFolder)

                            ' Single-quote handling comes from the recipe's LaTeX settings,
                            ' evaluated for this exporter's project.
                            strResult = cCreateLatex.MarkupToLatex(strContent, CurrentRecipe.LatexRecipe.LatexSingleQuotes(ProjectRecord.Project))

                        Case Else
                            ' Not supported
                            Return False

                    End Select

                Case eGenerateType.UItext

                    Select Case Content.CurrentType

                        Case eGenerateType.UItext
                            ' NB: No change in formatting, just cleaned to remove unwanted crap
                            strResult = strContent

                        Case eGenerateType.markup
                            ' Markup formatting codes are stripped to leave plain text, then
                            ' trailing line feeds and outer white space are removed.
                            strResult = cRTF.StripMarkupFormatting(strContent)
                            ' Trim out any excess linefeeds at the start and end
                            strResult = cText.RemoveLFFromEndF(strResult).Trim

                        Case Else
                            ' Not supported
                            Return False

                    End Select

                ' Markup output accepts only markup input.
                Case eGenerateType.markup

                    Select Case Content.CurrentType

                        Case eGenerateType.markup
                            ' No conversion

                            strResult = strContent

                        Case Else
                            ' Not supported
                            Return False

                    End Select

                Case eGenerateType.DocX

                    Select Case Content.CurrentType

                        Case eGenerateType.DocX
                            strResult = strContent

                        Case eGenerateType.markup
                            ' No conversion
                            strResult = strContent

                        Case Else
                            ' Not supported
                            Return False

                    End Select

                Case Else
                    ' Should be no other types
                    Return False

            End Select

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Chooses by content type: HTML img tags, LaTeX includegraphics commands, or, for markup, both
    ''' kinds found inside embedded htm and tex blocks. Empty content or an empty folder returns the
    ''' input unchanged.
    ''' </summary>
    Private Function ResolveImagePaths(Content As String, ContentType As eGenerateType, ExportFolder As String) As String

        Try
            If String.IsNullOrEmpty(Content) OrElse
                String.IsNullOrEmpty(ExportFolder) Then
                Return Content
            End If

            Select Case ContentType

                Case eGenerateType.HTML
                    Return ResolveHTMLImagePaths(Content, ExportFolder)

                Case eGenerateType.Latex
                    Return ResolveLatexImagePaths(Content, ExportFolder)

                Case eGenerateType.markup
                    ' Only image references inside these blocks are rewritten; markup outside them
                    ' is left as it is.
                    Content = ResolveImagePathsInMarkupBlock(Content, "htm", ExportFolder, True)
                    Content = ResolveImagePathsInMarkupBlock(Content, "tex", ExportFolder, False)
                    Return Content

                Case Else
                    Return Content
            End Select

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The pattern captures the tag up to the opening quote, then the path, then the closing quote.
    ''' Example: in &lt;img class="x" src="pics/a.png"&gt; the path is pics/a.png. Single and double
    ''' quotes both match, case is ignored, and a tag may span lines.
    ''' </summary>
    Private Function ResolveHTMLImagePaths(Content As String, ExportFolder As String) As String
        Dim Pattern As String

        Pattern = "(<img\b[^>]*?\bsrc\s*=\s*[""'])([^""']+)([""'])"
        Return Regex.Replace(Content, Pattern, Function(M) ReplaceHTMLImagePath(M, ExportFolder),
                             RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    End Function

    ''' <summary>
    ''' Rebuilds the match with only the path swapped, so every other attribute stays as written.
    ''' </summary>
    Private Function ReplaceHTMLImagePath(M As Match, ExportFolder As String) As String
        Dim Prefix As String = M.Groups(1).Value
        Dim Path As String = M.Groups(2).Value
        Dim Suffix As String = M.Groups(3).Value

        Path = ResolveImagePath(Path, ExportFolder)

        Return Prefix & Path & Suffix
    End Function

    Private Function ResolveLatexImagePaths(Content As String, ExportFolder As String) As String
        ' The pattern allows an optional [options] group before the braces. Example:
        ' \includegraphics[width=5cm]{img\a.png} captures img\a.png as the path; a brace inside
        ' the path stops the match.
        Dim Pattern As String = "(\\includegraphics\s*(?:\[[^\]]*\])?\s*\{)([^{}]+)(\})"
        Return Regex.Replace(Content, Pattern, Function(M) ReplaceLatexImagePath(M, ExportFolder), RegexOptions.IgnoreCase)
    End Function

    Private Function ReplaceLatexImagePath(M As Match, ExportFolder As String) As String
        Dim Prefix As String = M.Groups(1).Value
        Dim Path As String = M.Groups(2).Value
        Dim Suffix As String = M.Groups(3).Value

        Path = ResolveImagePath(Path, ExportFolder)

        ' Backslashes become forward slashes, which LaTeX accepts as path separators;
        ' C:\pics\a.png becomes C:/pics/a.png.
        Path = Path.Replace("\", "/")

        Return Prefix & Path & Suffix
    End Function

    Private Function ResolveImagePathsInMarkupBlock(Content As String, BlockTag As String, ExportFolder As String, IsHTML As Boolean) As String
        ' The pattern takes the opening tag with any attributes and then the shortest text up to
        ' the closing /tag>, so each block is handled on its own. The '<' of the closing tag stays
        ' at the end of the captured block text.
        Dim Pattern As String = "(<" & BlockTag & "\b[^>]*>)(.*?)(/" & BlockTag & ">)"
        Return Regex.Replace(Content, Pattern, Function(M) ReplaceMarkupImageBlock(M, ExportFolder, IsHTML), RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    End Function

    ''' <summary>
    ''' IsHTML chooses whether the block's inner text goes to the HTML or the LaTeX path rewriter.
    ''' </summary>
    Private Function ReplaceMarkupImageBlock(M As Match, ExportFolder As String, IsHTML As Boolean) As String
        Dim Prefix As String = M.Groups(1).Value
        Dim BlockContent As String = M.Groups(2).Value
        Dim Suffix As String = M.Groups(3).Value

        If IsHTML Then
            BlockContent = ResolveHTMLImagePaths(BlockContent, ExportFolder)
        Else
            BlockContent = ResolveLatexImagePaths(BlockContent, ExportFolder)
        End If

        Return Prefix & BlockContent & Suffix
    End Function

    ''' <summary>
    ''' Tries three places in order: a rooted path that exists, the file name alone in ExportFolder,
    ''' and the file name alone in the ImagesFolder setting. The first file found wins; otherwise
    ''' the input comes back unchanged. Example: for pics/a.png, with no file in the export folder
    ''' but one in the images folder, the images-folder path is returned. Only the file name is kept
    ''' in both fallbacks, so any subfolders in the original path are ignored.
    ''' </summary>
    Private Function ResolveImagePath(ImagePath As String, ExportFolder As String) As String
        If String.IsNullOrWhiteSpace(ImagePath) Then
            Return ImagePath
        End If

        Dim DebugText As New StringBuilder

        DebugText.AppendLine("Checking " & ImagePath)

        ' If the image path is a rooted path and it exists, use it as it is
        If IO.Path.IsPathRooted(ImagePath) Then
            If IO.File.Exists(ImagePath) Then
                DebugText.AppendLine("Ok, already rooted")
                Return ImagePath
            Else
                DebugText.AppendLine("Rooted path does not exist: " & ImagePath)
            End If
        End If

        ' A rooted path that does not exist also ends up here and is searched by file name.
        Dim FileOnly = IO.Path.GetFileName(ImagePath)

        ' #1: Replace path with project EXPORT folder
        Dim RootedPath = IO.Path.Combine(ExportFolder, FileOnly)
        If IO.File.Exists(RootedPath) Then
            DebugText.AppendLine("Exists on " & RootedPath)
            Return RootedPath
        Else
            DebugText.AppendLine("Does not exist on " & RootedPath)
        End If

        ' #2: Replace path with images_source_directory and filename ONLY
        Dim IsDirectory = cSettings.sGet("ImagesFolder", "")
        If Not String.IsNullOrWhiteSpace(IsDirectory) Then
            Dim OrigImagesSourceRooted = IO.Path.Combine(IsDirectory, FileOnly)
            If IO.File.Exists(OrigImagesSourceRooted) Then
                DebugText.AppendLine("Exists on " & OrigImagesSourceRooted)
                Return OrigImagesSourceRooted
            End If
            DebugText.AppendLine("Does not exist on " & OrigImagesSourceRooted)
        End If

        DebugText.AppendLine("Could not resolve any path for " & ImagePath)

        ' Fallback to original path (rooted or relative)
        Return ImagePath
    End Function

    ''' <summary>
    ''' Adds one entry to Rec for a scene. A project include also loads the named project at once;
    ''' ordinary content gets full variable processing. An inactive scene adds nothing and returns
    ''' False.
    ''' </summary>
    Private Function LoadContent(Content As clsContentRecord, Rec As clsInputRecord) As Boolean

        Try

            ' If the scene's "active content" flag is off, then don't make an entry
            If Not Content.SourceScene.ActiveContent Then Return False

            Dim X As String = Content.RawContent.Trim

            ' Both markers only have to appear somewhere in the trimmed text, but the decoder then
            ' requires the whole scene to be the include and throws otherwise.
            If X.IndexOf("[Include=", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
                X.IndexOf(".yw7", StringComparison.OrdinalIgnoreCase) >= 0 Then

                ' The whole scene is a project include
                Dim PI As clsProjectInclude = DecodeProjectInclude(Content)

                ' A single-scene include takes the including scene's export-when setting unless
                ' that setting is Always, so the parent scene decides which export types show the
                ' included scene.
                If PI.HasScenes AndAlso PI.SceneIDs.Count = 1 AndAlso Not Content.ExportWhen.Always Then
                    PI.ParentExportWhen = Content.ExportWhen
                End If

                ' The entry keeps the parent's append-to-previous flag, which later decides
                ' whether the included scene is joined to earlier content.
                Rec.Content.Add(New clsInputContent(PI, Content.EffectiveAppendToPrevious))

                ' We build a separate project "shell" then we extract its content
                LoadProjectInclude(PI)

                Return True
            End If

            ' Ordinary content
            LoadOrdinaryContent(Content, Rec)

            ' Added after loading, so the entry carries the final loaded type and text.
            Rec.Content.Add(New clsInputContent(Content))

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function LoadOrdinaryContent(Content As clsContentRecord, Rec As clsInputRecord) As Boolean

        Try

            Dim M As String = ExpandIncludes(Content.RawContent, Rec)

            '
            ' Ensure no <tex> or <html> tags appear in the middle of the scene
            '
            Dim P As Integer = M.IndexOf("<TEX>", StringComparison.OrdinalIgnoreCase)
            ' A tag at index 0 is accepted and -1 means the tag is absent. Any later position is
            ' logged as an error, but loading carries on.
            If P > 0 Then
                ErrorLog.Add("Scene " & Content.SourceScene.ID.ToString & " (" & Content.SourceScene.Title & ") contains <TEX> at position " & P.ToString & ". <TEX> must be at the start of the scene.")
            End If

            P = M.IndexOf("<HTML>", StringComparison.OrdinalIgnoreCase)
            If P > 0 Then
                ErrorLog.Add("Scene " & Content.SourceScene.ID.ToString & " (" & Content.SourceScene.Title & ") contains <HTML> at position " & P.ToString & ". <HTML> must be at the start of the scene.")
            End If

            ' The same steps run a second time below, so names or function calls that appear only
            ' after the first round are resolved as well.
            M = cIncludes.ExtractLocalVariables(ProjectRecord.Vars, M)
            M = SwitchVariables(ProjectRecord.Vars, CurrentRecipe, M)
            M = cIncludes.ReplaceAllVars(ProjectRecord.Vars, CurrentRecipe.ActiveTags, ProjectRecord.RequestedExportType, M)
            M = cIncludes.ApplyFunctions(ProjectRecord.Vars, CurrentRecipe.ActiveTags, ProjectRecord.RequestedExportType, M)
            M = SwitchVariables(ProjectRecord.Vars, CurrentRecipe, M)
            M = cIncludes.ReplaceAllVars(ProjectRecord.Vars, CurrentRecipe.ActiveTags, ProjectRecord.RequestedExportType, M)
            M = cIncludes.ApplyFunctions(ProjectRecord.Vars, CurrentRecipe.ActiveTags, ProjectRecord.RequestedExportType, M)

            ' Strip comments
            M = cXML.StripBetweenTagsF(M, "/" & "*", "*" & "/")

            ' This is done last to ensure that #chapter_no gives the REAL chapter number,
            ' not an out-of-order number (recipe order has been applied by this point).
            M = cIncludes.ReplaceConstants(ProjectRecord.Project, Content.SourceScene, M)

            '
            ' Move any inline code into a separate record
            '
            M = Content.ExtractInlineCode(M)

            '
            ' Split up the content into marked sections ("Loaded sections")
            '
            ' NB: Don't cleanup - done later when we handle conversion from one mark-up
            ' type to output to a different type
            '
            Dim MChecker = M.TrimStart

            ' The type is detected after leading white space is trimmed. The tag is removed by its
            ' length, 6 characters for <html> and 5 for <tex>, together with the white space after
            ' it. Example: '  <tex>\section{A}' loads as LaTeX with the text \section{A}.
            If MChecker.StartsWith("<html>", StringComparison.OrdinalIgnoreCase) Then
                Content.LoadedType = eGenerateType.HTML
                Content.LoadedContent = MChecker.Substring(6).TrimStart

            ElseIf MChecker.StartsWith("<tex>", StringComparison.OrdinalIgnoreCase) Then
                Content.LoadedType = eGenerateType.Latex
                Content.LoadedContent = MChecker.Substring(5).TrimStart

            Else
                ' Markup keeps its untrimmed text.
                Content.LoadedType = eGenerateType.markup
                Content.LoadedContent = M
            End If

            ' The current values start equal to the loaded ones and stay that way until
            ' conversion.
            Content.CurrentType = Content.LoadedType
            Content.CurrentContent = Content.LoadedContent

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Rewrites variable references across the whole text. For each switchable project variable
    ''' whose active-tag choice gives a different name, [old] is replaced by [new]. Then each recipe
    ''' variable switch replaces its old text with its new text, ignoring case. Text without '[' is
    ''' returned untouched, which also skips the recipe switches.
    ''' </summary>
    Private Function SwitchVariables(Vars As clsCollection(Of clsVar), Recipe As clsRecipe, Content As String) As String
        '
        '  Note alternate tags are switched for the ENTIRE scene
        '
        Dim ActiveVarTags As clsCollection(Of String) = Recipe.ActiveTags

        '
        ' Switch variables defined by the project
        '
        If Content.Contains("[") Then

            For Each Var In Vars
                If Var.Switchable Then
                    Dim NewVar As String = Var.SwitchTo(ActiveVarTags)
                    If NewVar <> Var.Varname Then
                        ' The brackets are part of the search, so only whole references such as
                        ' [name] change, not the bare word.
                        Content = CompatStd.Replace(Content, ("[" & Var.Varname & "]"), "[" & NewVar & "]", 1, -1, CompatStd.CompareMethod.Text)
                    End If
                End If
            Next

            '
            ' Switch recipe-defined variables
            '
            For Each vs In Recipe.VarSwitches
                Content = CompatStd.Replace(Content, (vs.OldVar), (vs.NewVar), 1, -1, CompatStd.CompareMethod.Text)
            Next
        End If

        Return Content
    End Function


    ''' <summary>
    ''' Returns the scene markup unchanged unless it holds a '[' and an html or tex tag; in that
    ''' case it renders the markup to RTF in the hidden control and reads back the plain text.
    ''' </summary>
    Private Function GetSpecialMarkupText(Scene As clsScene) As String

        ' Goes to markup code and extracts the raw printable text.
        Dim ReturnText As String, M As String

        M = Scene.Markup

        If Not M.Contains("[") Then Return M

        If M.IndexOf("<html>", StringComparison.OrdinalIgnoreCase) < 0 AndAlso
            M.IndexOf("<tex>", StringComparison.OrdinalIgnoreCase) < 0 Then Return M

        RTBCleaner.Rtf = cRTF.MarkupToRTF(M)

        ReturnText = RTBCleaner.Text

        Return ReturnText
    End Function

    ''' <summary>
    ''' Resolves text includes, then conditional includes that use the recipe's active tags, both
    ''' relative to the source project's path. Text without '[' skips both steps.
    ''' </summary>
    Private Function ExpandIncludes(Markup As String, Rec As clsInputRecord) As String

        ' This only includes text blocks, not full projects (when included as a project)

        '
        ' Read any included data
        '
        If Markup.Contains("[") Then
            Markup = cIncludes.ReadIncludes(Rec.SourceProjectRecord.SourceProjectPath, Markup)
            Markup = cIncludes.ReadIncludeIfs(Rec.SourceProjectRecord.SourceProjectPath, CurrentRecipe.ActiveTags, Markup)
        End If

        Return Markup
    End Function


    ''' <summary>
    ''' Asks the include's nested exporter to rebuild its output records for the current export
    ''' type, then filters them by the include's option. Listed scene IDs keep the matching scenes
    ''' in copied chapter records, listed chapter IDs keep the whole matching records, and a preset
    ''' or no option keeps every record. A copied chapter record left with no scenes is dropped.
    ''' </summary>
    Private Function GetProjectIncludeRecords(PI As clsProjectInclude) As List(Of clsOutputRecord)

        Dim OutputRecords As New List(Of clsOutputRecord)
        ' Passing False means the nested exporter also filters its content by export type.
        Dim IncludedOutputRecords = PI.Exporter.GetOutputRecords(ProjectRecord.RequestedExportType, False)

        For Each NestedO In IncludedOutputRecords

            If PI.SceneIDs.Count > 0 Then

                ' A fresh record is built so that filtering leaves the nested exporter's own
                ' record unchanged; the embedded title fields are carried over.
                Dim FilteredOutputChapter As New clsOutputRecord(NestedO.SourceProjectRecord, NestedO.SourceChapter)
                FilteredOutputChapter.EmbeddedChapterTitle = NestedO.EmbeddedChapterTitle
                FilteredOutputChapter.EmbeddedChapterTitleRemoved = NestedO.EmbeddedChapterTitleRemoved
                For Each NestedC In NestedO.Content
                    If PI.SceneIDs.Contains(NestedC.SourceScene.ID) Then
                        ' When the parent scene's export-when setting is present, it replaces the
                        ' scene's own setting.
                        If SingleSceneIsContentForExport(NestedC, PI, ProjectRecord.RequestedExportType) Then
                            FilteredOutputChapter.Content.Add(NestedC)
                        End If
                    End If
                Next
                If FilteredOutputChapter.Content.Count > 0 Then
                    OutputRecords.Add(FilteredOutputChapter)
                End If

            ElseIf PI.ChapterIDs.Count > 0 Then
                If PI.ChapterIDs.Contains(NestedO.SourceChapter.ID) Then
                    OutputRecords.Add(NestedO)
                End If

            ElseIf Not PI.PresetName = "" Then
                OutputRecords.Add(NestedO)

            Else
                ' This is different from original IncludeFilter... don't discard non-content for this chapter only 
                OutputRecords.Add(NestedO)
            End If

        Next

        Return OutputRecords

    End Function

    ''' <summary>
    ''' Appends an include's records to Records. Without a scene filter, the records get parent
    ''' variables replaced and are added as they are. With a scene filter, a record whose project
    ''' path and chapter ID match the last record in Records is merged into it through copies made
    ''' by CreateWithoutChapterMarker, and any other record is added as a new one. Example: two
    ''' consecutive records for chapter 2 of the same file become one.
    ''' </summary>
    Private Sub AddProjectIncludeRecords(Records As List(Of clsOutputRecord), PI As clsProjectInclude)

        ' Recursively goes through project include records and adds content to output instalment
        Dim ProjectIncludeRecords As List(Of clsOutputRecord)

        ProjectIncludeRecords = GetProjectIncludeRecords(PI)

        If Not PI.HasScenes Then
            ReplaceParentVariables(ProjectIncludeRecords)
            Records.AddRange(ProjectIncludeRecords)
            Exit Sub
        End If

        Dim PreviousRecord As clsOutputRecord
        Dim SameProject As Boolean
        Dim SameChapter As Boolean

        For Each PrjIncOut In ProjectIncludeRecords

            If Records.Count > 0 Then

                PreviousRecord = Records(Records.Count - 1)

                SameProject = String.Equals(PreviousRecord.SourceProjectRecord.SourceProjectPath, PrjIncOut.SourceProjectRecord.SourceProjectPath, StringComparison.OrdinalIgnoreCase)
                SameChapter = PreviousRecord.SourceChapter.ID = PrjIncOut.SourceChapter.ID

                If SameProject AndAlso SameChapter Then

                    ' Join all scenes together in the same chapter and same project
                    ' from separate exports of the same chapter -- preserves the project
                    ' include order.
                    For Each PrjIncContent In PrjIncOut.Content
                        PreviousRecord.Content.Add(PrjIncContent.CreateWithoutChapterMarker)
                    Next
                    Continue For
                End If

            End If

            Records.Add(PrjIncOut)

        Next

    End Sub

    ''' <summary>
    ''' Final pass before writing. It clears the project's transient variables, runs the variable
    ''' pipeline on every content item, and fixes any remaining image paths against this project's
    ''' folders. It then calls the writer for the requested type with ExportFileWithPath. Returns
    ''' the writer's result, or False with an error logged for an unknown type. On an exception it
    ''' flushes the debug text and rethrows.
    ''' </summary>
    Private Function RunExport(OutputRecords As List(Of clsOutputRecord)) As Boolean

        Try

            ' Cleared before the pass, so transient values start fresh for this output.
            ProjectRecord.Project.ResetTransientVars()

            ' Resolve [var_with_tag] references only
            For Each Rec In OutputRecords
                If Rec.Content IsNot Nothing Then
                    For I = 0 To Rec.Content.Count - 1
                        Dim Item = Rec.Content(I)
                        If Item IsNot Nothing Then
                            Item.CurrentContent = ReplaceVariablesInContent(Item.CurrentContent)

                            '
                            ' Fix any remaining image references that are left (e.g. project includes)
                            '
                            If ProjectRecord.RequestedExportType = eGenerateType.HTML Then
                                ' These paths use the top-level project's folders; included
                                ' content was already resolved against its own project during
                                ' conversion.
                                Item.CurrentContent = ResolveImagePaths(Item.CurrentContent, eGenerateType.HTML, ProjectRecord.ProjectExportFolder)

                            ElseIf ProjectRecord.RequestedExportType = eGenerateType.Latex Then
                                Item.CurrentContent = ResolveImagePaths(Item.CurrentContent, eGenerateType.Latex, ProjectRecord.ProjectLatexFolder)
                            End If
                        End If
                    Next
                End If
            Next

            Select Case ProjectRecord.RequestedExportType

                Case eGenerateType.HTML
                    Return cCreateHTML.ExportHTML(OutputRecords, CurrentRecipe, ExportFileWithPath)

                Case eGenerateType.RTF
                    Return cCreateRTF.ExportRTF(OutputRecords, ExportFileWithPath)

                Case eGenerateType.DocX
                    Return cCreateDocX.ExportDocX(OutputRecords, ExportFileWithPath)

                Case eGenerateType.Latex
                    Return cCreateLatex.Export(OutputRecords, CurrentRecipe, ExportFileWithPath)

                Case eGenerateType.UItext
                    Return cCreateText.ExportText(OutputRecords, CurrentRecipe, ExportFileWithPath)

                Case eGenerateType.markup
                    Return cCreateMarkup.ExportMarkup(OutputRecords, CurrentRecipe, ExportFileWithPath)

                Case Else
                    ErrorLog.Add("Unsupported export type.")
                    Return False
            End Select

        Catch ex As Exception
            sbGlobalDebug.AppendLine(SBDebug.ToString)
            SBDebug.Clear()

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Builds HTML output records, converts everything to HTML, fixes image paths, stores the CSS
    ''' on the recipe and hands the records to the ePub writer. Throws when no recipe or file is
    ''' given, when conversion fails, or when no records result. Inside this method the parameter
    ''' CurrentRecipe hides the field of the same name, while the helpers it calls read the field.
    ''' </summary>
    Public Function ExportEpub(CurrentRecipe As clsRecipe, CSS As String) As Boolean

        Try
            ' Runs before the argument checks, so ProjectRecord must already exist from gathering.
            ProjectRecord.Project.ResetTransientVars()
            Dim OutFileWithPath As String = ExportFileWithPath


            If CurrentRecipe Is Nothing Then
                Throw New ApplicationException("No recipe supplied")
            End If

            If String.IsNullOrEmpty(OutFileWithPath) Then
                Throw New ApplicationException("No output file supplied")
            End If

            ' Set before regrouping so that filtering and the variable functions see HTML as the
            ' target.
            ProjectRecord.RequestedExportType = eGenerateType.HTML
            ' GetOutputRecords also copies the records into OutputRecords, so O and the field list
            ' hold the same record objects and changes made through either one show in both.
            Dim O As List(Of clsOutputRecord) = GetOutputRecords(eGenerateType.HTML)

            ReplaceParentVariables(O)
            If Not InputToOutput(O, eGenerateType.HTML) Then Throw New ApplicationException("Failure converting input to output")

            ' Checks the field list, which at this point holds the same records as O.
            If OutputRecords Is Nothing OrElse OutputRecords.Count = 0 Then
                Throw New ApplicationException("No output records generated")
            End If

            CurrentRecipe.CSS = CSS

            RaiseEvent Status(0, "Exporting Epub")

            '
            ' Translate all CurrentContent to HTML format
            '
            For Each O1 In O
                If O1.Content IsNot Nothing Then
                    For I = 0 To O1.Content.Count - 1
                        Dim Item = O1.Content(I)
                        If Item IsNot Nothing Then
                            ' Items already in HTML are skipped; the others are converted again
                            ' from their loaded content.
                            If Item.CurrentType <> eGenerateType.HTML Then

                                If Not ConvertContent(Item, eGenerateType.HTML) Then
                                    Throw New ApplicationException("Error converting to HTML: " & Item.SourceScene.Title)
                                End If

                            End If
                        End If
                    Next
                End If
            Next

            RaiseEvent Status(80, "Exporting Epub")

            sbGlobalDebug.AppendLine(SBDebug.ToString)
            SBDebug.Clear()

            '
            ' Pack output into an ePub
            '
            Dim exporter As New clsCreateEpub()
            ' Runs on the same records as O, so variables are replaced once more after conversion
            ' and LoadedContent is overwritten.
            ReplaceParentVariables(OutputRecords)


            For Each O1 In O
                If O1.Content IsNot Nothing Then
                    For I = 0 To O1.Content.Count - 1
                        Dim Item = O1.Content(I)
                        If Item IsNot Nothing Then
                            Item.CurrentContent = ResolveImagePaths(Item.CurrentContent, eGenerateType.HTML, ProjectRecord.ProjectExportFolder)
                        End If
                    Next
                End If
            Next

            ' Reports scenes that still contain markup through ErrorCond before packing; the
            ' export continues either way.
            CheckForLeftoverMarkup()

            ' Packs OutputRecords, which are the records of O after image fixing, using the
            ' parameter recipe that now carries the CSS.
            Return exporter.ExportEpub(OutputRecords, CurrentRecipe, OutFileWithPath)


        Catch ex As Exception
            ' The method name is recorded with the message before the debug text is flushed.
            SBDebug.AppendLine(System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message)
            sbGlobalDebug.AppendLine(SBDebug.ToString)
            SBDebug.Clear()

            Throw

        End Try

    End Function


    ''' <summary>
    ''' Collects one line per content item in OutputRecords whose HasMarkup is True, written as
    ''' chapter title, colon, scene title, under a single heading line. ErrorCond is raised even
    ''' when the list is empty, so handlers should check its count.
    ''' </summary>
    Private Sub CheckForLeftoverMarkup()
        Dim ErrorExists As Boolean = False
        Dim ErrorList As New List(Of String)
        '
        ' Any remaining content with "[..." indicates unresolved code or variables
        '
        For Each O In OutputRecords
            For Each C In O.Content
                If C.HasMarkup Then
                    ' The heading is added only before the first hit, so two hits give three
                    ' lines.
                    If Not ErrorExists Then
                        ErrorList.Add("The following scenes may still have markup code/unmatched variables in them:")
                    End If
                    ErrorExists = True
                    ErrorList.Add(O.ChapterTitle & ": " & C.SourceScene.Title)
                End If
            Next
        Next
        '
        ' Pop up a message to show to skip scenes
        '
        RaiseEvent ErrorCond(ErrorList)
    End Sub


    ''' <summary>
    ''' Standard export: builds output records for the requested type, replaces parent variables,
    ''' converts and writes. Returns False when conversion or writing fails, and also when any error
    ''' was logged during the run, even if the file was written.
    ''' </summary>
    Public Function Export() As Boolean

        ' Snapshot of the shared error count; comparing it at the end catches only errors logged
        ' during this run. Example: 2 before and 3 after returns False.
        Dim ErrCount As Integer = ErrorLog.Count
        '
        ' Resolve actual variable values
        '
        '  Include, Include If, variable, switch_tagged
        '
        Dim O As List(Of clsOutputRecord) = GetOutputRecords(ProjectRecord.RequestedExportType)

        ReplaceParentVariables(O)

        '
        ' Translate all CurrentContent to the required format
        '
        If Not InputToOutput(O, ProjectRecord.RequestedExportType) Then Return False

        '
        ' Save the result
        '
        If Not RunExport(O) Then Return False

        Return (ErrorLog.Count = ErrCount)

    End Function

    ''' <summary>
    ''' Regroups InputRecords into output records for RequestedExportType and also copies them into
    ''' OutputRecords. Chapters outside the recipe's chapter set are skipped. Content must pass the
    ''' recipe's active tags and, unless ForProjectInclude is True, must be content for the export
    ''' type. Includes are placed as in GenerateChildOutputRecords, except that a non-appended
    ''' single-scene include is added only when it has content for this type.
    ''' </summary>
    Private Function GetOutputRecords(RequestedExportType As eGenerateType, Optional ForProjectInclude As Boolean = False) As List(Of clsOutputRecord)

        ' Stored first because the variable functions and the nested exporters read the requested
        ' type from the project record.
        ProjectRecord.RequestedExportType = RequestedExportType

        Dim LatestOutputRecords As New List(Of clsOutputRecord)

        Dim OutputPart As clsOutputRecord

        For Each InputPart In InputRecords

            If InputPart.SourceChapter.ActiveContent Then
                ' With no chapter set, every active chapter passes.
                If CurrentRecipe.ChapterSet IsNot Nothing Then
                    Dim chid = InputPart.SourceChapter.ID
                    If Not CurrentRecipe.ChapterSetChIDs.ContainsID(chid) Then
                        Continue For
                    End If
                End If
                OutputPart = New clsOutputRecord(InputPart.SourceProjectRecord, InputPart.SourceChapter)
                For Each SceneOrInclude In InputPart.Content
                    If SceneOrInclude.IsContent Then

                        ' Filter content according to recipe
                        If SceneOrInclude.Content.PassesExporterTags(CurrentRecipe.ActiveTags) Then

                            ' Assign filtered content into output bands
                            ' filter content by export type
                            If ForProjectInclude OrElse SceneOrInclude.Content.IsContentFor(RequestedExportType) Then

                                If SceneOrInclude.Content.EffectiveAppendToPrevious Then
                                    ' For inline includes, make sure the content is 
                                    ' amalgamated in the same output instalment if the
                                    ' include is a full scene (ie its point of insertion)

                                    If OutputPart.Content.Count > 0 Then
                                        ' No need to check if the correct chapter contains
                                        ' the replaced scene here, as output records are always
                                        ' sorted chapter by chapter

                                        OutputPart.Content.Add(SceneOrInclude.Content)
                                    Else
                                        ' At the start of a chapter, content joins the last record
                                        ' only when that record has the same project path,
                                        ' compared ignoring case, and the same chapter ID, for
                                        ' example after an include closed off an earlier part of
                                        ' this chapter.
                                        If LatestOutputRecords.Count > 0 Then
                                            Dim PrevOutputPart = LatestOutputRecords(LatestOutputRecords.Count - 1)
                                            If PrevOutputPart.SourceProjectRecord.SourceProjectPath.Equals(InputPart.SourceProjectRecord.SourceProjectPath, StringComparison.OrdinalIgnoreCase) AndAlso PrevOutputPart.SourceChapter.ID = InputPart.SourceChapter.ID Then
                                                PrevOutputPart.Content.Add(SceneOrInclude.Content)
                                            Else
                                                OutputPart.Content.Add(SceneOrInclude.Content)
                                            End If
                                        Else
                                            OutputPart.Content.Add(SceneOrInclude.Content)
                                        End If
                                    End If
                                Else
                                    ' Content is for the required export type, or scene is not filtered
                                    OutputPart.Content.Add(SceneOrInclude.Content)
                                End If
                            End If
                        End If

                    ElseIf SceneOrInclude.IsProjectInclude Then

                        If SceneOrInclude.ProjectInclude.HasScenes AndAlso SceneOrInclude.ProjectInclude.SceneIDs.Count = 1 Then

                            ' Appended single-scene includes skip the export-type check that
                            ' non-appended ones get.
                            If SceneOrInclude.AppendToPrevious Then
                                ' Don't bother with append_previous on the first scene of the file

                                ' Include a single scene into the current output chapter as an inline include
                                If OutputPart.Content.Count > 0 Then
                                    AddSingleSceneIncludeContent(OutputPart, SceneOrInclude.ProjectInclude, True)
                                Else
                                    If LatestOutputRecords.Count > 0 Then
                                        Dim PrevOutputPart = LatestOutputRecords(LatestOutputRecords.Count - 1)
                                        AddSingleSceneIncludeContent(PrevOutputPart, SceneOrInclude.ProjectInclude, True)
                                    Else
                                        AddSingleSceneIncludeContent(OutputPart, SceneOrInclude.ProjectInclude, True)
                                    End If
                                End If

                            ElseIf SingleSceneHasContentForExport(SceneOrInclude.ProjectInclude, RequestedExportType) Then

                                ' A single-scene include with content for this type closes the
                                ' current record and opens a new one; one with no such content is
                                ' dropped.
                                If OutputPart.Content.Count > 0 Then
                                    AddSplitOutputRecords(LatestOutputRecords, OutputPart)
                                    OutputPart = New clsOutputRecord(InputPart.SourceProjectRecord, InputPart.SourceChapter)
                                End If

                                ' Include the scene into a new output band
                                AddSingleSceneIncludeContent(OutputPart, SceneOrInclude.ProjectInclude, False)

                            End If

                        Else

                            ' Chapter includes and includes of several scenes close the current
                            ' record whenever it has content.
                            If OutputPart.Content.Count > 0 Then
                                AddSplitOutputRecords(LatestOutputRecords, OutputPart)
                                OutputPart = New clsOutputRecord(InputPart.SourceProjectRecord, InputPart.SourceChapter)
                            End If

                            ' Include one or more full chapters into a new output band
                            AddProjectIncludeRecords(LatestOutputRecords, SceneOrInclude.ProjectInclude)

                        End If

                    End If
                Next

                AddSplitOutputRecords(LatestOutputRecords, OutputPart)

            End If
        Next

        ' The field list is refilled rather than replaced, so anyone holding
        ' GeneratedOutputRecords sees the new records.
        OutputRecords.Clear()
        OutputRecords.AddRange(LatestOutputRecords)

        Return LatestOutputRecords

    End Function

    ''' <summary>
    ''' Builds the include's filtered records, which makes the nested exporter regroup its output,
    ''' and returns True as soon as one scene passes the recipe's tags and is content for
    ''' ExportType.
    ''' </summary>
    Private Function SingleSceneHasContentForExport(PI As clsProjectInclude, ExportType As eGenerateType) As Boolean

        Dim IncludeRecords As List(Of clsOutputRecord)

        IncludeRecords = GetProjectIncludeRecords(PI)

        For Each IncRec In IncludeRecords
            For Each IncCont In IncRec.Content
                If IncCont.PassesExporterTags(CurrentRecipe.ActiveTags) AndAlso SingleSceneIsContentForExport(IncCont, PI, ExportType) Then
                    Return True
                End If
            Next
        Next

        Return False

    End Function

    ''' <summary>
    ''' When the parent scene's export-when setting is present, it decides alone; the scene's own
    ''' setting is used only when there is none.
    ''' </summary>
    Private Function SingleSceneIsContentForExport(C As clsContentRecord, PI As clsProjectInclude, ExportType As eGenerateType) As Boolean

        If PI.ParentExportWhen IsNot Nothing Then
            Return PI.ParentExportWhen.IsFor(ExportType)
        End If

        Return C.IsContentFor(ExportType)

    End Function

    ''' <summary>
    ''' Skips an empty record; otherwise adds, in order, each piece returned by SplitOutputRecord
    ''' that has content.
    ''' </summary>
    Private Sub AddSplitOutputRecords(Records As List(Of clsOutputRecord), O As clsOutputRecord)

        ' If the output instalment has embedded chapter titles that need to be separated out,
        ' then splits the output into the correct instalments.

        If O.Content.Count = 0 Then Exit Sub

        Dim NewOutputs As List(Of clsOutputRecord) = SplitOutputRecord(O)

        For Each OSplit In NewOutputs
            If OSplit.Content.Count > 0 Then Records.Add(OSplit)
        Next

    End Sub

    ''' <summary>
    ''' Walks the record's content and starts a new output record at each chapter marker paragraph.
    ''' Content with no marker joins the current piece, which is created when first needed, so
    ''' marker-free scenes after a split stay with the last chapter piece. Each new piece copies the
    ''' source record's title fields and takes the title found in its own text when there is one.
    ''' </summary>
    Private Function SplitOutputRecord(O As clsOutputRecord) As List(Of clsOutputRecord)

        ' Splits instalments with more than one embedded chapter title into separate
        ' output instalments

        Dim Result As New List(Of clsOutputRecord)

        Dim NewOutput As clsOutputRecord = Nothing

        For Each C In O.Content
            If C IsNot Nothing Then

                ' Make sure this raw output matches the original chapter
                ' marker format so the title can be extracted

                Dim Raw As String = C.CurrentContent

                ' Double-quoted class attributes are rewritten with single quotes, so the text
                ' search below finds markers written either way; the Text comparison ignores case.
                Raw = CompatStd.Replace(Raw, ("<p class=" & """" & "chapter" & """"), ("<p class='chapter'"), 1, -1, CompatStd.CompareMethod.Text)

                Raw = NormaliseChapterMarkers(Raw)

                ' Look for any <p class='chapter' and split into separate output records if any found mid-way
                Dim SplitString = "<p class='chapter'"
                ' With no marker found, the scene is not split.
                If cText.CountStringInString(Raw, SplitString, CompatStd.CompareMethod.Text) = 0 Then
                    If NewOutput Is Nothing Then
                        NewOutput = New clsOutputRecord(O.SourceProjectRecord, O.SourceChapter)
                        NewOutput.EmbeddedChapterTitle = O.EmbeddedChapterTitle
                        NewOutput.EmbeddedChapterTitleRemoved = O.EmbeddedChapterTitleRemoved

                        Dim ChapterTitle As String = ExtractEmbeddedChapterTitle(Raw)
                        If ChapterTitle <> "" Then
                            NewOutput.EmbeddedChapterTitle = ChapterTitle
                        End If

                        Result.Add(NewOutput)
                    End If

                    ' Output record unaltered
                    NewOutput.Content.Add(C)

                Else
                    ' Raw output will be split

                    Dim EndsWithChapterMarker As Boolean
                    ' True when the scene itself begins with a marker; in that case the first
                    ' piece also gets the marker back.
                    EndsWithChapterMarker = Raw.TrimStart.StartsWith(SplitString, StringComparison.OrdinalIgnoreCase)

                    ' StringSplit has the effect of swallowing up the chapter title marker paragraph.
                    ' But it's added back in at the start of subsequent strings.
                    Dim SplitRaw() As String = CompatStd.SplitSJ(Raw, SplitString, False, True)
                    For Index = 0 To SplitRaw.Length - 1
                        Dim NewContent As String = SplitRaw(Index)
                        ' With the split removing the marker, 'a<p class='chapter'>Two</p>b' gives
                        ' 'a' and '>Two</p>b'; the second piece gets the marker put back in front
                        ' and yields the title Two.
                        If EndsWithChapterMarker OrElse Index > 0 Then
                            NewContent = (SplitString & NewContent)
                        End If

                        NewOutput = New clsOutputRecord(O.SourceProjectRecord, O.SourceChapter)

                        NewOutput.EmbeddedChapterTitle = O.EmbeddedChapterTitle
                        NewOutput.EmbeddedChapterTitleRemoved = O.EmbeddedChapterTitleRemoved

                        Dim ChapterTitle As String = ExtractEmbeddedChapterTitle(NewContent)
                        If ChapterTitle <> "" Then
                            NewOutput.EmbeddedChapterTitle = ChapterTitle
                        End If

                        ' Each piece becomes its own record holding one split copy of the content.
                        Result.Add(NewOutput)

                        ' Take a copy of the content record but with the raw content split up
                        NewOutput.Content.Add(C.CreateSplitRecord(NewContent))
                    Next
                End If

            End If
        Next

        Return Result

    End Function

    ''' <summary>
    ''' Rewrites each chapter paragraph, whether self-closed or ended by &lt;/p&gt;, as &lt;p
    ''' class='chapter'&gt;TITLE&lt;/p&gt;, taking the title from ExtractEmbeddedChapterTitle. A
    ''' paragraph with no title found is left as written. Example: &lt;p class="chapter"
    ''' title="Two"/&gt; becomes &lt;p class='chapter'&gt;Two&lt;/p&gt;.
    ''' </summary>
    Private Function NormaliseChapterMarkers(Content As String) As String

        ' Replaces any existing chapter markers with a simple
        ' <p class='chapter'>TITLE</p> format to enable later extraction of
        ' title for Epub headers

        Dim Pattern As String = "<p\s+class=['""]chapter['""][^>]*?(?:/\s*>|>.*?</p>)"
        Dim Result As String = Regex.Replace(Content, Pattern,
                                             Function(M As Match) As String
                                                 Dim ChapterTitle As String = ExtractEmbeddedChapterTitle(M.Value)
                                                 If ChapterTitle = "" Then
                                                     Return M.Value
                                                 End If
                                                 Return "<p class='chapter'>" & ChapterTitle & "</p>"
                                             End Function, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Return Result

    End Function

    ''' <summary>
    ''' Parses a scene of the form [Include=FILE.yw7 OPTION=VALUE] into a project include. A
    ''' relative file is resolved from this project's folder and made absolute. One option is read
    ''' at most: CHID and SCID take integers separated by semicolons, PRESET takes a name, and any
    ''' other keyword throws. Example: [Include=..\b.yw7 SCID=12;15] gives the file b.yw7 in the
    ''' parent of this project's folder, with scenes 12 and 15.
    ''' </summary>
    Private Function DecodeProjectInclude(Content As clsContentRecord) As clsProjectInclude

        Dim RawContent As String = Content.RawContent.Trim

        If Not RawContent.StartsWith("[Include=", StringComparison.OrdinalIgnoreCase) OrElse
            Not RawContent.EndsWith("]") Then
            Throw New Exception("Invalid project include: " & RawContent)
        End If

        ' Drops the leading [Include= and the closing bracket; [Include=a.yw7] leaves a.yw7.
        Dim IncludeContent As String = RawContent.Substring("[Include=".Length, RawContent.Length - "[Include=".Length - 1).Trim

        Dim YwPos As Integer = IncludeContent.IndexOf(".yw7", StringComparison.OrdinalIgnoreCase)
        If YwPos < 0 Then
            Throw New Exception("Project include does not contain a .yw7 project filename: " & RawContent)
        End If

        ' The file name runs up to the first .yw7, so a name containing spaces still works; the
        ' remaining text is the option.
        Dim ProjectFilename As String = IncludeContent.Substring(0, YwPos + ".yw7".Length).Trim

        If Not IO.Path.IsPathRooted(ProjectFilename) Then
            ProjectFilename = IO.Path.Combine(IO.Path.GetDirectoryName(ProjectRecord.SourceProjectPath), ProjectFilename)
        End If

        ProjectFilename = IO.Path.GetFullPath(ProjectFilename)

        Dim Options As String = IncludeContent.Substring(YwPos + ".yw7".Length).Trim

        Dim PI As New clsProjectInclude(Me, ProjectFilename)

        If Not Options = "" Then
            Dim EqualsPos As Integer = Options.IndexOf("="c)
            ' Rejects a missing '=' (-1) and an empty keyword (0).
            If EqualsPos < 1 Then
                Throw New Exception("Invalid project include option: " & RawContent)
            End If

            Dim Keyword As String = Options.Substring(0, EqualsPos).Trim.ToUpperInvariant
            Dim Value As String = Options.Substring(EqualsPos + 1).Trim
            Select Case Keyword
                Case "CHID"
                    If Value = "" Then
                        Throw New Exception("CHID option has no value: " & RawContent)
                    End If
                    ' Each piece is trimmed before parsing; any non-integer, including the empty
                    ' piece left by a trailing ';', throws.
                    Dim ChIDs() As String = Value.Split(";"c)
                    For I = 0 To ChIDs.Length - 1
                        Dim ChID As Integer
                        If Not Integer.TryParse(ChIDs(I).Trim, ChID) Then
                            Throw New Exception("Invalid CHID in project include: " & RawContent)
                        End If
                        PI.ChapterIDs.Add(ChID)
                    Next

                Case "SCID"
                    If Value = "" Then
                        Throw New Exception("SCID option has no value: " & RawContent)
                    End If
                    Dim SceneIDs() As String = Value.Split(";"c)
                    For I = 0 To SceneIDs.Length - 1
                        Dim SceneID As Integer
                        If Not Integer.TryParse(SceneIDs(I).Trim, SceneID) Then
                            Throw New Exception("Invalid SCID in project include: " & RawContent)
                        End If
                        PI.SceneIDs.Add(SceneID)
                    Next

                Case "PRESET"
                    If Value = "" Then
                        Throw New Exception("PRESET option has no value: " & RawContent)
                    End If
                    PI.PresetName = Value

                Case Else
                    Throw New Exception("Unknown project include option '" & Keyword & "': " & RawContent)
            End Select
        End If

        Return PI

    End Function

    ''' <summary>
    ''' Loads an included project file into a new project object, checks that the requested
    ''' chapters, scenes or preset exist, and runs a fresh exporter over it with a recipe built from
    ''' the included project and the current recipe. The nested exporter gathers the requested part,
    ''' builds its output records, resolves its embedded titles, and is stored on the include for
    ''' GetProjectIncludeRecords. Because gathering calls LoadContent, includes inside the included
    ''' project are loaded the same way, each with its own exporter.
    ''' </summary>
    Private Sub LoadIncludedProject(ProjectInclude As clsProjectInclude)

        ' Loads (part) of a project specified as a "project include".

        Try
            Dim FileToLoad As String = ProjectInclude.ProjectFilename
            If Not IO.File.Exists(FileToLoad) Then
                Throw New Exception("Included project file was not found:" & vbCrLf & FileToLoad)
            End If

            RaiseEvent Status(0, "Loading " & cFile.FileOnly(FileToLoad))

            Dim IncludedProject As New clsProject

            If Not IncludedProject.StealthLoadProject(FileToLoad) Then
                Throw New Exception("Error loading " & FileToLoad)
            End If

            ProjectInclude.LoadedProject = New clsProjectRecord(IncludedProject, FileToLoad)

            '
            ' Validate the included parts exist
            '
            ValidateProjectInclude(ProjectInclude, IncludedProject)

            Dim IncludedRecipe As New clsRecipe(IncludedProject, CurrentRecipe)

            Dim IncludeExporter As New clsExporter

            ' This calls all the chapters including in the recipe ChapterSet,
            ' and each chapter then calls the appropriate scenes for each chapter.
            ' Only selected scenes are imported, if any are specified in the
            ' project include.
            IncludeExporter.NestedGatherData(IncludedRecipe, FileToLoad, ProjectInclude, ProjectRecord.RequestedExportType)

            ' Get the instalments of output for that project
            IncludeExporter.GenerateChildOutputRecords()
            ' Replace any variables/functions within the embedded chapter title
            IncludeExporter.ReplaceEmbeddedChapterTitles()

            ProjectInclude.Exporter = IncludeExporter

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Throws on the first chapter or scene ID that the included project reports as -1, or on a
    ''' preset name it does not hold.
    ''' </summary>
    Private Sub ValidateProjectInclude(ProjectInclude As clsProjectInclude, IncludedProject As clsProject)


        For Each ChID In ProjectInclude.ChapterIDs
            If IncludedProject.ChapterByID(ChID).ID = -1 Then
                Throw New Exception("Chapter ID " & ChID & " was not found in included project:" & vbCrLf & IncludedProject.Title)
            End If
        Next

        For Each ScID In ProjectInclude.SceneIDs
            If IncludedProject.SceneByID(ScID).ID = -1 Then
                Throw New Exception("Scene ID " & ScID & " was not found in included project:" & vbCrLf & IncludedProject.Title)
            End If
        Next

        If ProjectInclude.PresetName <> "" Then
            If Not IncludedProject.cPresets.Contains(ProjectInclude.PresetName) Then
                Throw New Exception("Preset '" & ProjectInclude.PresetName & "' was not found in included project:" & vbCrLf & IncludedProject.Title)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resolves the embedded chapter titles of OutputRecords, then runs switching and the variable
    ''' pipeline on each content item of Records using this project's variables. LoadedContent is
    ''' overwritten as well, so a later ConvertContent starts from the replaced text.
    ''' </summary>
    Private Sub ReplaceParentVariables(Records As List(Of clsOutputRecord))

        '
        ' Replace chapter_title, chapter_title_long, chapter_sequence and
        ' variables like [var] and [var_with_tag]
        '
        ReplaceEmbeddedChapterTitles()

        For Each O In Records
            For Each C In O.Content
                If C IsNot Nothing Then
                    Dim R As String = SwitchVariables(ProjectRecord.Vars, CurrentRecipe, C.CurrentContent)
                    R = ReplaceVariablesInContent(R)
                    C.CurrentContent = R
                    C.LoadedContent = R
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Runs local-variable extraction, switching, variable replacement and functions once, with
    ''' this exporter's variables and recipe. Text lacking either '[' or ']' is returned as it is.
    ''' </summary>
    Private Function ReplaceVariablesInContent(Content As String) As String

        ' Replaces [variable] or [variable_with_tag] 

        If Not Content.Contains("[") OrElse Not Content.Contains("]") Then Return Content

        Dim R As String = cIncludes.ExtractLocalVariables(ProjectRecord.Vars, Content)

        R = SwitchVariables(ProjectRecord.Vars, CurrentRecipe, R)

        R = cIncludes.ReplaceAllVars(ProjectRecord.Vars, CurrentRecipe.ActiveTags, ProjectRecord.RequestedExportType, R)
        R = cIncludes.ApplyFunctions(ProjectRecord.Vars, CurrentRecipe.ActiveTags, ProjectRecord.RequestedExportType, R)

        Return R

    End Function

    ''' <summary>
    ''' Adds the include's scenes to O as copies made by CreateWithoutChapterMarker, after running
    ''' this project's variables over them and normalising their chapter markers. O takes an
    ''' embedded chapter title from the included record, or failing that from a chapter paragraph in
    ''' the scene, and is then flagged as having its title removed. Each copy gets
    ''' ParentAppendToPrevious as its append flag and has LoadedContent set to its current text.
    ''' </summary>
    Private Sub AddSingleSceneIncludeContent(O As clsOutputRecord, PI As clsProjectInclude, ParentAppendToPrevious As Boolean)

        ' Incorporate a single scene from an included project into an existing output instalment.
        ' (for "inline" includes.)

        Dim IncludeRecords As List(Of clsOutputRecord)

        IncludeRecords = GetProjectIncludeRecords(PI)

        For Each IncRec In IncludeRecords

            ' replace parent variables in embedded chapter title first
            If O.EmbeddedChapterTitle.Trim.Length > 0 Then
                O.EmbeddedChapterTitle = ReplaceVariablesInContent(O.EmbeddedChapterTitle)
            End If

            For Each IncCont In IncRec.Content

                ' preserve variables from parent project
                IncCont.CurrentContent = ReplaceVariablesInContent(IncCont.CurrentContent)
                IncCont.CurrentContent = NormaliseChapterMarkers(IncCont.CurrentContent)

                If IncRec.EmbeddedChapterTitle.Trim.Length > 0 Then
                    ' replace parent variables in embedded chapter title
                    O.EmbeddedChapterTitle = ReplaceVariablesInContent(IncRec.EmbeddedChapterTitle)
                    O.EmbeddedChapterTitleRemoved = IncRec.EmbeddedChapterTitleRemoved
                Else
                    Dim NewTitle = ExtractEmbeddedChapterTitle(IncCont.CurrentContent)
                    If NewTitle <> "" Then
                        O.EmbeddedChapterTitle = ReplaceVariablesInContent(NewTitle)
                        O.EmbeddedChapterTitleRemoved = True
                    End If
                End If

                Dim NewCont As clsContentRecord = IncCont.CreateWithoutChapterMarker
                ' LoadedContent is set to the current text, so a later conversion from loaded
                ' content keeps the replaced variables.
                NewCont.LoadedContent = NewCont.CurrentContent
                ' Any non-blank title marks O's title as removed, including a title O already had.
                If O.EmbeddedChapterTitle.Trim.Length > 0 Then
                    O.EmbeddedChapterTitleRemoved = True
                End If

                NewCont.EffectiveAppendToPrevious = ParentAppendToPrevious
                O.Content.Add(NewCont)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns the trimmed title of the first chapter paragraph: its title attribute when there is
    ''' one, otherwise its inner text as written, up to the first &lt;/p&gt;. Empty input or no
    ''' chapter paragraph gives an empty string. Example: &lt;p class='chapter'&gt;Two&lt;/p&gt;
    ''' gives Two.
    ''' </summary>
    Private Function ExtractEmbeddedChapterTitle(Content As String) As String

        ' Assumes that the embedded chapter title has had paragraph markers normalised to
        ' <p class='chapter'>. etc.

        If String.IsNullOrEmpty(Content) Then Return ""

        ' Try to extract from attribute first
        Dim AttributePattern As String = "<p\s+class=['""]chapter['""][^>]*\btitle\s*=\s*['""]([^'""]+)['""]"
        Dim M As Match = Regex.Match(Content, AttributePattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If M.Success Then
            Return M.Groups(1).Value.Trim
        End If

        ' Fallback: strip tags and return inner text
        Dim TagPattern As String = "<p\s+class=['""]chapter['""][^>]*>(.*?)</p>"
        M = Regex.Match(Content, TagPattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If M.Success Then
            Return M.Groups(1).Value.Trim
        End If

        Return ""

    End Function


End Class
End Namespace
