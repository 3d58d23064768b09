' Exports the chapters of a project to one EPUB file or one HTML file, driven by a named ebook
' recipe or by a preset that points at one. The public Export methods reduce to ExportToEbook. It
' loads the recipe's exporter tags into colActiveTags, builds the output name, then calls
' DoExport, which walks the selected chapters and scenes, filters them, turns their markup into
' HTML, and adds the results as parts to the shared cEpub builder. For EPUB output it can then run
' epubcheck through java, and cFile_RedirectedOutput turns its error lines into colErrors,
' colErrorIDs and mvarHasErrors. Callers follow the run through the Progress, Status and ErrorCond
' events.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports LibLorbeto.Compat
Imports LibLorbeto.SJFile
Imports LibLorbeto.Epub
Imports LibLorbeto.Globals
Imports LibLorbeto

Partial Public Class clsExportToEPUBIntegrated

        ''' <summary>
        ''' The recipe that LoadRecipe found last; DoExport reads its title, ISBN, author fields and
        ''' cover file as EPUB metadata, so LoadRecipe must succeed before DoExport runs.
        ''' </summary>
        Private mvarRecipe As clsEbookRecipe_Obsolete
        ''' <summary>
        ''' Bit values, so Both is HTML Or Epub, which is 3; the code here only ever passes HTML or
        ''' Epub.
        ''' </summary>
        Private Enum CompileToWhat
            HTML = 1
            Epub = 2
            Both = HTML Or Epub
        End Enum
        Private mvarCurrentPreset As New clsPreset
        Private mvarSilent As Boolean
        ''' <summary>
        ''' Exporter tags of the loaded recipe, without duplicates. They are used to build the file
        ''' name, are passed to the markup parser, and are matched against scene tags in
        ''' PassesExportFilters.
        ''' </summary>
        Private colActiveTags As New LibLorbeto.clsCollection(Of String)
        ''' <summary>
        ''' The numeric part IDs taken from epubcheck error lines by cFile_RedirectedOutput; cleared
        ''' at the start of each ExportToEbook run.
        ''' </summary>
        Private colErrorIDs As New LibLorbeto.clsCollection(Of String)
        Public colErrors As New LibLorbeto.clsCollection(Of String)
        Public Event Progress(ProgressString As String, Count As Integer, Max As Integer)
        Public Event Status(strStatus As String, IsError As Boolean)
        Public Event ErrorCond(ErrorString As String)

        ''' <summary>
        ''' Starts as the built-in ebook stylesheet and is replaced by CSSOverrideIfApplicable on
        ''' each export; DoExport may then cut it down to the text inside its style tag.
        ''' </summary>
        Private strCSS As String = My.Resources.CSSEbook
        ''' <summary>
        ''' Set by any caught exception and by epubcheck error lines; ExportToEbook returns False
        ''' when it is set at the end of a run.
        ''' </summary>
        Private mvarHasErrors As Boolean = False
        ''' <summary>
        ''' Public part builder that DoExport clears and refills on every run, so its contents
        ''' belong to the most recent export.
        ''' </summary>
        Public cEpub As New clsCreateEpub


        Public ReadOnly Property ErrorIDs() As LibLorbeto.clsCollection(Of String)
            Get
                Return (colErrorIDs)
            End Get
        End Property

        Public ReadOnly Property Errors() As LibLorbeto.clsCollection(Of String)
            Get
                Return colErrors
            End Get
        End Property

        ''' <summary>
        ''' Silent only stops ExportToEbook from opening the finished EPUB file; the output folder
        ''' is still opened.
        ''' </summary>
        Public Sub New(Silent As Boolean)
            mvarSilent = Silent
        End Sub

        Public ReadOnly Property HasErrors As Boolean
            Get
                Return mvarHasErrors
            End Get
        End Property

        ''' <summary>
        ''' Exports every preset in the project in turn and keeps going after a failure, so the
        ''' result is True only if each preset exported. cOpt is updated to name the current preset
        ''' before each export, and a failure is logged under that name.
        ''' </summary>
        Public Function ExportAllPresets(cProject As clsProject, ToSingleFiles As Boolean, cOpt As clsPickOpts, OutputFolder As String) As Boolean
            Try
                Dim AllPassed As Boolean = True
                For Each cPreset As clsPreset In cProject.cPresets
                    cOpt.SelectedEbookPreset = cPreset.Name
                    cOpt.UsePreset = True
                    If Not ExportPreset(cProject, ToSingleFiles, cPreset, OutputFolder) Then
                        cLog.Add("There was an error exporting preset " & cOpt.SelectedEbookPreset)
                        AllPassed = False
                    End If
                Next

                Return (AllPassed)

            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Return (False)
            End Try
        End Function

        ''' <summary>
        ''' Finds the preset by name, ignoring case, and delegates to the overload that takes a
        ''' clsPreset; if no name matches it returns False without raising any event.
        ''' </summary>
        Public Function ExportPreset(cProject As clsProject, ToSingleFiles As Boolean, PresetName As String, outputfolder As String) As Boolean
            For Each cPreset As clsPreset In cProject.cPresets
                If cPreset.Name.ToLower() = PresetName.ToLower() Then
                    Return (ExportPreset(cProject, ToSingleFiles, cPreset, outputfolder))
                End If
            Next
            Return (False)
        End Function

        ''' <summary>
        ''' Picks the output kind from the preset (EPUB when ExportEpubOverride is set, otherwise
        ''' HTML). It uses the preset's recipe file name as the output name root and its
        ''' LEGACY_colPickedChIDs as the chapter selection. Any exception, including ones rethrown
        ''' by ExportToEbook, is reported through Status and turned into False.
        ''' </summary>
        Public Function ExportPreset(cProject As clsProject, ToSingleFiles As Boolean, cPreset As clsPreset, OutputFolder As String) As Boolean
            ' Assume 'clsProject.cEbookRecipes is already loaded.
            Dim compile As CompileToWhat = CompileToWhat.HTML
            Try
                If cPreset.ExportEpubOverride Then
                    compile = CompileToWhat.Epub
                Else
                    compile = CompileToWhat.HTML
                End If

                ' With no recipe key there is nothing to load, so this throws into the Catch
                ' below, which reports the message as an error Status.
                If cPreset.EbookRecipeKey = "" Then
                    Throw New Exception("Recipe Name is not defined in preset " & cPreset.Name)
                End If

                mvarCurrentPreset = cPreset
                Dim FName As String = cPreset.RecipeFilename

                Return (ExportToEbook(cProject, cPreset.EbookRecipeKey, FName, ToSingleFiles, compile, cPreset.LEGACY_colPickedChIDs, OutputFolder))
            Catch ex As Exception
                mvarHasErrors = True
                RaiseEvent Status(ex.Message, True)
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Return (False)
            End Try
        End Function


        ''' <summary>
        ''' The recipe name is also used as the output file name root. No Try wraps this call, so
        ''' exceptions rethrown by ExportToEbook reach the caller.
        ''' </summary>
        Public Function ExportRecipeToEpub(cProject As clsProject, ToSingleFiles As Boolean, cOpt As clsPickOpts, RecipeName As String, OutputFolder As String) As Boolean
            Dim ebookfilename As String = RecipeName
            Return (ExportToEbook(cProject, RecipeName, ebookfilename, ToSingleFiles, CompileToWhat.Epub, cOpt.colPickedChIDs, OutputFolder))
        End Function

        ''' <summary>
        ''' Same as ExportRecipeToEpub but compiles to a single HTML file named after the recipe.
        ''' </summary>
        Public Function ExportRecipeToHtml(cProject As clsProject, ToSingleFiles As Boolean, cOpt As clsPickOpts, RecipeName As String, outputfolder As String) As Boolean
            Dim ebookfilename As String = RecipeName
            Return (ExportToEbook(cProject, RecipeName, ebookfilename, ToSingleFiles, CompileToWhat.HTML, cOpt.colPickedChIDs, outputfolder))
        End Function

        ''' <summary>
        ''' Shared entry point for all exports. It checks its inputs, resets the error state, sets
        ''' up the optional epubcheck run, loads the recipe and builds the EPUB file name. It then
        ''' hands off to DoExport and returns False if mvarHasErrors ended up set. Exceptions from
        ''' the Try block are logged and rethrown.
        ''' </summary>
        Private Function ExportToEbook(cProject As clsProject, RecipeName As String, OutputRoot As String,
                                       ToSingleFiles As Boolean, CompileTo As CompileToWhat, colChIDs As LibLorbeto.clsCollection(Of Integer), OutputFolder As String) As Boolean

            ' This early return comes before the error collections are cleared, so a project with
            ' no chapters leaves the previous run's errors in place.
            If cProject.ChapterCount = 0 Then Return (False)

            colErrors.Clear()
            colErrorIDs.Clear()
            mvarHasErrors = False

            ' An empty selection is reported through ErrorCond and then thrown outside the Try, so
            ' the caller gets the exception without it being logged here.
            If colChIDs.Count() = 0 Then
                RaiseEvent ErrorCond("You need to select one or more chapters in your preset")
                Throw New System.Exception("You need to select one or more chapters " & RecipeName)
            End If

            Dim TodayAsString As String = Compat.Format(Compat.Now, "yyyy-MM-dd")
            Dim TagsForFilename As String = ""
            strCSS = modEpubSubs.CSSOverrideIfApplicable(cProject)
            Dim DoEpubCheck As Boolean = cSettings.sGet("DoEpubCheck", False)
            Dim EpubCheckFolder As String = cSettings.sGet("EpubCheckPath", "")
            Dim EpubCheckJar As String = ""

            ' epubcheck is only attempted when the setting is on, a folder is configured, and
            ' epubcheck.jar exists in that folder. An empty folder turns it off without notice; a
            ' missing jar turns it off and raises ErrorCond.
            If DoEpubCheck Then
                If EpubCheckFolder.Length = 0 Then
                    DoEpubCheck = False
                Else
                    EpubCheckJar = Path.Combine(EpubCheckFolder, "epubcheck.jar")
                    If Not cFile.FileExists(EpubCheckJar) Then
                        DoEpubCheck = False
                        RaiseEvent ErrorCond("You're requesting an epub check after compile, but epubcheck.jar cannot be found.")
                        cLog.Add("You're requesting an epub check after compile, but epubcheck.jar cannot be found.")
                    End If
                End If

            End If

            Try

                If Not LoadRecipe(cProject, RecipeName) Then
                    RaiseEvent ErrorCond("Could not load ebook recipe " & RecipeName)
                    Throw New System.Exception("Could not load ebook recipe " & RecipeName)
                End If

                TagsForFilename = ""
                Dim Tag As String = ""

                For cnt As Integer = colActiveTags.FirstIndex To colActiveTags.LastIndex
                    'Add the export tag to the file name e.g. epub or 6x9-pb
                    Tag = cText.RemoveAllPunctuation(colActiveTags.ByIndex(cnt))
                    'If the filename already includes this tag as a preset name, don't add it.
                    If Not OutputRoot.Contains(Tag.Trim()) Then
                        TagsForFilename = TagsForFilename & " " & Tag
                    End If
                Next

                ' The date is always appended in yyyy-MM-dd form inside brackets, so the EPUB name
                ' becomes root, any tags, then " [date].epub". The HTML name built below uses only
                ' the root.
                TagsForFilename = TagsForFilename & " [" & TodayAsString & "]"
                Dim ExportFilename As String = ""

                ExportFilename = Path.Combine(OutputFolder, OutputRoot & TagsForFilename & ".epub")


                ' The HTML branch goes through DoExportToHTML and opens the output folder on
                ' success. The other branch passes CompileTo straight to DoExport.
                If CompileTo = CompileToWhat.HTML Then
                    Dim ExportHtmlFilename = Path.Combine(OutputFolder, OutputRoot & ".html")

                    If DoExportToHTML(cProject, ExportHtmlFilename, ToSingleFiles, colChIDs) Then
                        cLog.Add("Exported compiler-ready html")
                        cFile.RunFile(OutputFolder)
                    End If
                Else
                    If DoExport(cProject, ExportFilename, ToSingleFiles, colChIDs, CompileTo) Then
                        If ToSingleFiles Then
                            'Do nothing.
                        Else
                            ' With ToSingleFiles set, nothing is opened and epubcheck does not
                            ' run. Otherwise the EPUB is opened unless Silent, and its folder is
                            ' opened in both cases.
                            If Not mvarSilent Then
                                If cFile.FileExists(ExportFilename) Then cFile.RunFile(ExportFilename)
                            End If
                            cFile.RunFile(cFile.PathOnly(ExportFilename))

                            If DoEpubCheck Then
                                ' The handler is attached only for this run, so that epubcheck's
                                ' output lines reach cFile_RedirectedOutput. Removing it
                                ' afterwards keeps later processes started by cFile from feeding
                                ' this object's error state.
                                AddHandler cFile.RedirectedOutput, AddressOf cFile_RedirectedOutput
                                mvarHasErrors = False
                                ' -Xss1024k raises the Java thread stack size for the checker;
                                ' both paths are quoted so spaces in folder or file names survive.
                                cFile.RunWithWaitAndRedirectOutput("java.exe", "-Xss1024k -jar " & cText.AddDoubleQuotes(EpubCheckJar) & " " & cText.AddDoubleQuotes(ExportFilename))
                                RemoveHandler cFile.RedirectedOutput, AddressOf cFile_RedirectedOutput
                            End If

                        End If
                    End If
                End If
                ' mvarHasErrors was reset before epubcheck ran, so in the EPUB-with-check case a
                ' False here means epubcheck reported an ERROR or FATAL line on stderr.
                If mvarHasErrors Then Return (False)
                Return (True)
            Catch ex As Exception
                mvarHasErrors = True
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Throw
            End Try
        End Function


        'Handles output lines from cFile.RunWithWaitAndRedirectOutput.
        Private Sub cFile_RedirectedOutput(strLine As String, IsError As Boolean)
            'A typical output line will be:

            'b13ID7.xhtml(374,6): ERROR(RSC-005): OEBPS/ID7.xhtml(374,6): element "p" incomplete; missing required element "em"
            RaiseEvent Status(strLine, IsError)

            ' ---- Error detection ----
            Dim isErrLine As Boolean = strLine.StartsWith("ERROR", StringComparison.OrdinalIgnoreCase) OrElse
                           strLine.StartsWith("FATAL", StringComparison.OrdinalIgnoreCase)

            ' Every line is passed on through Status and logged; only stderr lines are inspected
            ' for errors, and stdout lines never set mvarHasErrors.
            If Not IsError Then
                cLog.Add(strLine)
            Else
                cLog.Add($"[StdErr] {strLine}")
                ' A stderr line counts as an error only when it starts with ERROR or FATAL,
                ' ignoring case. The whole line goes into colErrors, and the code then tries to
                ' recover the part ID from it.
                If isErrLine Then
                    mvarHasErrors = True
                    colErrors.Add(strLine, "", Nothing, Nothing)
                    Try
                        ' Identify EPUB file ID
                        Dim EpubID As String = ""
                        Dim prefix = "OEBPS/ID"
                        ' The ID is the text between "OEBPS/ID" and the next dot, which matches
                        ' the "ID" & FileID names DoExport gives to cEpub.AddPart. Example:
                        ' "ERROR(RSC-005): OEBPS/ID7.xhtml(374,6): ..." gives idstart at
                        ' "OEBPS/ID", numStart just after it, the dot before "xhtml", and EpubID
                        ' "7".
                        Dim idstart = strLine.IndexOf(prefix, StringComparison.OrdinalIgnoreCase)
                        If idstart >= 0 Then
                            Dim numStart = idstart + prefix.Length
                            Dim dot = strLine.IndexOf("."c, numStart)
                            ' If the dot comes right after the prefix or there is none after it,
                            ' EpubID stays empty and the line is only counted in colErrors, with
                            ' no ID recorded.
                            If dot > numStart Then
                                EpubID = strLine.Substring(numStart, dot - numStart)
                            End If

                            If Not String.IsNullOrEmpty(EpubID) Then
                                RaiseEvent ErrorCond($"EPUB error in OEBPS ID {EpubID}")
                                cLog.Add($"EPUB error in OEBPS ID {EpubID}")
                                colErrorIDs.Add(EpubID, "", Nothing, Nothing)
                            End If
                        Else
                            RaiseEvent ErrorCond($"EPUB error {strLine}")
                            cLog.Add($"EPUB error {strLine}")
                        End If
                    Catch ex As Exception
                        mvarHasErrors = True
                        cLog.Add($"Parsing error in redirect handler: {ex.Message}")
                    End Try
                End If
            End If


        End Sub

        ''' <summary>
        ''' Looks up the recipe by name in the project's loaded recipes and stores it in mvarRecipe.
        ''' It then rebuilds colActiveTags from the recipe's exporter tags, keyed by the tag itself
        ''' so that repeated tags are added once.
        ''' </summary>
        Private Function LoadRecipe(cProject As clsProject, RecipeName As String) As Boolean
            Try
                Dim Tag As String

                If cProject.cEbookRecipes.Contains(RecipeName) Then
                    mvarRecipe = cProject.cEbookRecipes.Item(RecipeName)
                Else
                    RaiseEvent ErrorCond("Unknown preset: " & RecipeName)
                    cLog.Add("Unknown recipe: " & RecipeName)
                    Return (False)
                End If

                ' Cleared before refilling so tags from an earlier recipe do not carry into this
                ' export's filters or file name.
                colActiveTags.Clear()

                For cnt As Integer = mvarRecipe.ExporterTags.FirstIndex To mvarRecipe.ExporterTags.LastIndex
                    Tag = mvarRecipe.ExporterTags.Item(cnt)
                    If Not colActiveTags.Contains(Tag) Then colActiveTags.Add(Tag, Tag, Nothing, Nothing)
                Next

                Return (True)
            Catch ex As Exception
                mvarHasErrors = True
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Return (False)
            End Try

        End Function

        ''' <summary>
        ''' HTML-only wrapper over the five-argument DoExport.
        ''' </summary>
        Private Function DoExportToHTML(cProject As LibYW7.clsProject, HTMLFilename As String, ToSingleFiles As Boolean, colChIDs As LibLorbeto.clsCollection(Of Integer)) As Boolean
            Return (DoExport(cProject, HTMLFilename, ToSingleFiles, colChIDs, CompileToWhat.HTML))
        End Function

        ''' <summary>
        ''' EPUB-only wrapper over the five-argument DoExport.
        ''' </summary>
        Private Function DoExport(cProject As LibYW7.clsProject, EpubFilename As String, ToSingleFiles As Boolean, colChIDs As LibLorbeto.clsCollection(Of Integer)) As Boolean
            Return (DoExport(cProject, EpubFilename, ToSingleFiles, colChIDs, CompileToWhat.Epub))
        End Function

        ''' <summary>
        ''' Walks the project's chapters in project order and keeps only those whose ID is in
        ''' colChIDs. For each regular chapter it gathers the filtered, converted scene HTML into
        ''' one buffer, then adds it to cEpub as one or more parts numbered ID1, ID2 and so on in
        ''' order. When ToSingleFiles is False it also writes the combined HTML or EPUB file.
        ''' Exceptions are logged and rethrown.
        ''' </summary>
        Private Function DoExport(cProject As LibYW7.clsProject, Filename As String, ToSingleFiles As Boolean, colChIDs As LibLorbeto.clsCollection(Of Integer), ToWhat As CompileToWhat) As Boolean
            Try
                Dim EpubCoverJPG As Boolean

                Dim colVars As clsCollection(Of clsVar) = modExtractVars.ExtractVars(cProject)

                Dim HTMLChapterMarkupCompiler As New clsMarkupToHTML

                Dim cScene As clsScene
                Dim strSceneText As String

                Dim strConverted As String
                Dim IsMarkedForExport As Boolean


                Dim SomethingWasExported As Boolean

                Dim FileID As Integer = 0
                Dim ThisTitle As String
                Dim isUnSectioned As Boolean
                ' Clearing first ensures the part IDs built from FileID start at ID1 for this run
                ' and do not collide with parts from a previous run.
                cEpub.Clear()
                ' Placeholder written once at the top of each chapter's content; the same text is
                ' rebuilt for split parts below.
                Dim SceneBreak As String = "@ChapterContentTitle@"
                Dim SceneDivider As String = "<p class='centered'>" & cProject.HtmlSceneDivider & "</p>"


                If Filename = "" Then Return (False)

                cSubs.BusyMouse()

                Dim HTMLChapter As New StringBuilder

                Dim chapterCount As Integer = colChIDs.Count()
                Dim currentChapter As Integer = 0
                Dim lastTitle As String = ""

                Dim Chapters As List(Of clsChapter) = cProject.ChaptersAsList
                For Each cChapter As clsChapter In Chapters


                    ' Chapter order comes from ChaptersAsList, not from the order of colChIDs, and
                    ' Progress counts only selected chapters out of colChIDs.Count.
                    If colChIDs.Contains(cChapter.ID) Then
                        RaiseEvent Status("Exporting chapter " & cChapter.Title, False)
                        ' The sequence check only runs when the project has more than 5 chapters
                        ' (all chapters, not just selected ones). A hit only raises ErrorCond; the
                        ' export carries on.
                        If Chapters.Count > 5 Then
                            If NonSequential(lastTitle, cChapter.Title) Then
                                RaiseEvent ErrorCond("Non Sequential Chapters")

                            End If
                        End If

                        lastTitle = cChapter.Title
                        Dim suppress As Boolean = False

                        currentChapter += 1
                        SomethingWasExported = False
                        RaiseEvent Progress(cChapter.Title, currentChapter, chapterCount)

                        IsMarkedForExport = False

                        If cChapter.RegularChapter Then
                            ' "@#" is tested before "@" because a "@#" title also starts with "@".
                            ' Example: "@#Prologue" suppresses both title and break and leaves the
                            ' title "Prologue"; "@Interlude" suppresses only the title. These
                            ' flags are set on the project's chapter object itself.
                            If cChapter.Title.StartsWith("@#") Then
                                cChapter.SuppressChapterTitle = True
                                cChapter.SuppressChapterBreak = True
                                ThisTitle = cChapter.Title.Substring(2)
                            ElseIf cChapter.Title.StartsWith("@") Then
                                cChapter.SuppressChapterTitle = True
                                ThisTitle = cChapter.Title.Substring(1)
                            Else
                                ThisTitle = cChapter.Title
                            End If

                            ' Also true when the chapter's title was already suppressed before
                            ' this export, not only through the prefixes above.
                            isUnSectioned = cChapter.SuppressChapterTitle
                            'Now loop through all the scenes in the selected chapter.
                            For intScCount As Integer = 1 To cChapter.SceneCount
                                cScene = cProject.SceneByChIDAndIndex(cChapter.ID, intScCount)
                                If Not cScene.Unused Then
                                    strSceneText = ""

                                    ' A condition-specific scene gets text only when
                                    ' ExportWhenHTML is set; otherwise strSceneText stays empty
                                    ' and the scene is dropped by the length check below.
                                    If cScene.ExportCondSpecific Then
                                        If cScene.ExportWhenHTML Then
                                            'Only do this scene if the export condition includes the tag.
                                            'We will always export a scene if there are no conditional tags.
                                            strSceneText = modParseMarkupVars.MarkupWithParsedVars(cProject, cScene, colActiveTags, eFinalExportType.Ebook, SceneDivider, colVars)
                                        End If
                                    Else
                                        strSceneText = modParseMarkupVars.MarkupWithParsedVars(cProject, cScene, colActiveTags, eFinalExportType.Ebook, SceneDivider, colVars)
                                    End If

                                    'The availability of the title of a previously-exported file is used in chapter-break
                                    'decision logic in modParseMarkup.
                                    If strSceneText.Contains("<!--yWriterExportedHTMLFile-->") Then
                                        ' strConverted is reassigned for every used scene, so the
                                        ' parts added for this chapter take the value set by its
                                        ' last used scene.
                                        strConverted = ThisTitle
                                        strSceneText = strSceneText.Replace("<!--yWriterExportedHTMLFile-->", "")
                                    Else
                                        strConverted = ""
                                    End If

                                    'Only export if there are any characters in the scene.
                                    '	Ebooks shouldn't export tex when there are no visible outputs like render-out-of-comment.


                                    If strSceneText.IndexOf("<tex>", IgnoreCase) >= 0 Then
                                        IsMarkedForExport = False
                                    ElseIf Not PassesExportFilters(cScene) Then
                                        IsMarkedForExport = False
                                    ElseIf strSceneText.Length = 0 Then
                                        IsMarkedForExport = False
                                    Else
                                        ' A scene is kept only if its text has no <tex> tag, it
                                        ' passes the tag and condition filters, and it is not
                                        ' empty. IsMarkedForExport records the outcome but is not
                                        ' read afterwards.
                                        IsMarkedForExport = True


                                        strSceneText = HTMLChapterMarkupCompiler.MarkupToHTMLExport(strSceneText, False)


                                        If strSceneText.Length > 0 Then
                                            ' SomethingWasExported is reset per chapter, so the
                                            ' placeholder goes in once, before the chapter's first
                                            ' scene that produced HTML, and a chapter with none is
                                            ' not added at all.
                                            If Not SomethingWasExported Then
                                                HTMLChapter.AppendLine(SceneBreak)

                                                SomethingWasExported = True

                                            End If

                                            HTMLChapter.AppendLine(strSceneText)

                                            ' A divider follows this scene only when a next scene
                                            ' exists, is used, passes the filters, and does not
                                            ' append to the previous one. Example: scenes 1, 2 and
                                            ' 3 with scene 2 marked AppendToPrevious give a
                                            ' divider only between 2 and 3.
                                            If intScCount < cChapter.SceneCount Then
                                                Dim nextScene As clsScene = cProject.SceneByChIDAndIndex(cChapter.ID, intScCount + 1)
                                                If Not nextScene.Unused And PassesExportFilters(nextScene) Then
                                                    If Not nextScene.AppendToPrevious Then
                                                        HTMLChapter.AppendLine("")
                                                        HTMLChapter.AppendLine(SceneDivider)
                                                        HTMLChapter.AppendLine("")
                                                    End If
                                                End If
                                            End If

                                        End If

                                    End If
                                End If
                            Next


                            ' Only chapters that produced some HTML become parts; each part gets
                            ' the next FileID and NarrativeContent via AddAdditionalFields.
                            If SomethingWasExported Then
                                Dim ThisChapterContent As String = HTMLChapter.ToString()
                                Dim pattern As String = "<p class='chapter'"
                                ' Double-quoted chapter classes are rewritten to the single-quoted
                                ' form, matching case-insensitively, so the count and split below
                                ' see only one form of the heading.
                                ThisChapterContent = Compat.Replace(ThisChapterContent, "<p class=""chapter""", pattern, 1, -1, CompatStd.CompareMethod.Text)
                                'Now if the chapter content has a second instance of that tag, we'll need to break it.
                                'This is most likely to be the case with group chapters.
                                Dim chapterBreakLocations As Integer = cText.CountStringInString(ThisChapterContent, pattern, CompatStd.CompareMethod.Text)
                                ' More than one chapter heading in the chapter, as with group
                                ' chapters, splits it into one EPUB part per element after the
                                ' first. Each part gets the placeholder and the heading prefix
                                ' back, since splitting removed them. Text before the first
                                ' heading is its own part when present.
                                If chapterBreakLocations > 1 Then
                                    Dim parts As String() = Compat.SplitSJ(ThisChapterContent, pattern, False, True)
                                    Dim numberOfParts As Integer = parts.Length
                                    Dim str As String

                                    ' The text before the first heading becomes a part only if
                                    ' something other than the placeholder and whitespace is left.
                                    If Compat.Replace(parts(0), SceneBreak, "").Trim().Length > 0 Then
                                        FileID += 1
                                        Dim firstChapter As clsEpubChapter = cEpub.AddPart("ID" & FileID, strConverted, ThisTitle, parts(0), isUnSectioned, cProject.BookShortCode, True)
                                        AddAdditionalFields(cProject, cChapter, firstChapter)
                                    End If

                                    For px As Integer = 1 To numberOfParts - 1
                                        str = "@ChapterContentTitle@" & vbCrLf & pattern & parts(px)
                                        FileID += 1 'OutFile_ID
                                        If strConverted <> "" Then
                                            ' For chapters that came from a previously exported
                                            ' HTML file, the chapter title is added in small type
                                            ' at the start of each split heading. This only
                                            ' matches headings whose opening tag closes right
                                            ' after the class attribute.
                                            str = Compat.Replace(str, pattern & ">", pattern & "><small>" & strConverted & "</small>")
                                        End If
                                        Dim newChapter As clsEpubChapter = cEpub.AddPart("ID" & FileID, strConverted, ThisTitle, str, isUnSectioned, cProject.BookShortCode, True)
                                        AddAdditionalFields(cProject, cChapter, newChapter)
                                    Next
                                Else
                                    FileID += 1
                                    Dim newChapter As clsEpubChapter = cEpub.AddPart("ID" & FileID, strConverted, ThisTitle, ThisChapterContent, isUnSectioned, cProject.BookShortCode, True)
                                    AddAdditionalFields(cProject, cChapter, newChapter)

                                End If
                            End If
                            ' The buffer is reset for the next chapter; non-regular chapters never
                            ' write to it, so nothing carries over.
                            HTMLChapter.Length = 0
                        End If
                    End If

                Next

                ' With ToSingleFiles set, no file is written here; the parts stay in the public
                ' cEpub.
                If Not ToSingleFiles Then
                    ' If the stylesheet still carries its style tags, only the text between them
                    ' is kept; the start tag has to match "<style type=text/css>" exactly.
                    If strCSS.Contains("<style") Then
                        strCSS = cXML.ExtractBetweenTags(strCSS, "<style type=text/css>", "</style>")
                    End If
                    ' HTML output is built from all parts by cEpub.CreateHTML, then rewritten and
                    ' saved by TidyAndWriteHTML. EPUB output takes its metadata and cover from the
                    ' loaded recipe and its language as "en". Any other kind, such as Both,
                    ' returns False.
                    If ToWhat = CompileToWhat.HTML Then
                        RaiseEvent Status("Compiling HTML file", False)
                        Dim str As String = cEpub.CreateHTML(cProject.HtmlEncoding, strCSS, My.Resources.HtmlHEAD, cProject.Title, cProject.AuthorName)
                        TidyAndWriteHTML(str, Filename)
                    ElseIf ToWhat = CompileToWhat.Epub Then
                        RaiseEvent Status("Compiling EPUB file", False)
                        cEpub.Create(cProject.ExportFolder, Filename, strCSS, mvarRecipe.Title, "en", mvarRecipe.EpubISBN, mvarRecipe.AuthorSort, mvarRecipe.Author, mvarRecipe.CoverFile, "", "", "", "")
                    Else
                        Return (False)
                    End If
                End If

                cSubs.NormalMouse()

                Return (True)
            Catch ex As Exception
                mvarHasErrors = True
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Throw
            End Try

        End Function

        ''' <summary>
        ''' Compares the first run of digits in each title and reports a break unless the current
        ''' number is exactly one more than the previous one.
        ''' </summary>
        Private Function NonSequential(PrevChapterTitle As String, ChapterTitle As String) As Boolean
            'Check for a decreasing increment that would indicate non-sequentiality.
            'Examples:
            'Chapter 1
            'c 2 (this one is previous)
            'Chapter 3
            'Where Ch3 is checked as previous in a for next.
            Try
                Dim PrevCh As Integer
                Dim ThisChapter As Integer

                ' Only the first digit run counts, so "Chapter 12 Part 3" reads as 12.
                Dim m As Match = Regex.Match(PrevChapterTitle, "[0-9]+")
                If m.Success Then
                    PrevCh = CInt(m.Value)
                End If
                m = Regex.Match(ChapterTitle, "[0-9]+")
                If m.Success Then ThisChapter = m.Value

                ' A title without digits, or with the number 0, cannot be compared, so the check
                ' passes. This also covers the first selected chapter, whose previous title is "".
                If PrevCh = 0 Or ThisChapter = 0 Then
                    Return (False)
                End If

                ' Example: previous "Chapter 5", current "Chapter 3" gives 3 - 5 = -2, so True. A
                ' gap such as 5 to 7 is also flagged. A conversion failure, such as a number too
                ' large for Integer, ends in the Catch and returns False.
                If ThisChapter - PrevCh = 1 Then
                    Return (False)
                Else
                    Return (True)
                End If

            Catch
                Return (False)
            End Try

        End Function

        ''' <summary>
        ''' Marks the EPUB part as narrative content when the source chapter lies in the narrative
        ''' according to modFrontAndBackmatter, and as not narrative otherwise.
        ''' </summary>
        Private Sub AddAdditionalFields(P As clsProject, C As clsChapter, EC As clsEpubChapter)

            If modFrontAndBackmatter.ChapterIsInNarrative(P, C.ID) Then
                EC.NarrativeContent = True
            Else : EC.NarrativeContent = False
            End If

        End Sub

        ''' <summary>
        ''' Rewrites ebook headings into the chapter paragraph class that the stylesheet targets,
        ''' then writes the text as Unicode and returns the write result. Exceptions are logged and
        ''' give False.
        ''' </summary>
        Private Function TidyAndWriteHTML(strHTM As String, Filename As String) As Boolean
            Try
                Dim pattern As String = "<p class='chapter'>"
                ' Matches opening tags of the form <h1 id="ID" plus one or more digits in quotes,
                ' the IDs given to parts in DoExport.
                Dim matchpattern As String = "<h1 id\=[" & Compat.Chr(34) & "]ID\d{1,}[" & Compat.Chr(34) & "]>"
                Dim replaceString As String = "<p class='chapter'>"

                Dim r As New System.Text.RegularExpressions.Regex(matchpattern)
                Dim reMatch As MatchCollection = r.Matches(strHTM)

                Dim locItem As Integer = strHTM.IndexOf("<h1 id=")
                'Go find any <H1> text and replace it with a <p class='chapter'> so the CSS control works.
                '	This is easier than messing around with disabling the other options in the EPUB CSS
                If (reMatch.Count > 0) Then
                    ' Each "</h1>" after an "<h1 id=" is replaced by "</p>", and the search
                    ' resumes from that point. This runs only when at least one ID heading was
                    ' found, but it closes every "<h1 id=" heading, not only ID-numbered ones.
                    While locItem >= 0

                        Dim locEndItem As Integer = strHTM.IndexOf("</h1>", locItem)
                        If locEndItem > locItem Then

                            strHTM = strHTM.Remove(locEndItem, "</h1>".Length).Insert(locEndItem, "</p>")

                            locItem = strHTM.IndexOf("<h1 id=", locEndItem)

                        Else : locItem = -1
                        End If

                    End While

                    ' Then each matched opening tag is replaced, so <h1 id="ID3">Two</h1> ends up
                    ' as <p class='chapter'>Two</p>.
                    For Each item As Match In reMatch
                        strHTM = Compat.Replace(strHTM, item.Value, pattern)
                    Next

                End If


                Return (cFile.WriteUnicodeForced(Filename, strHTM))

            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Return (False)
            End Try

        End Function

        ''' <summary>
        ''' Decides whether a scene is exported under the active tags and its export condition. The
        ''' scene divider check and the scene filter in DoExport both rely on it.
        ''' </summary>
        Private Function PassesExportFilters(Scene As LibYW7.clsScene) As Boolean

            Dim UseScene As Boolean = False
            Dim bTagMatch As Boolean = False
            Dim strTag As String

            ' When the scene uses exporter tags, it passes if any active tag equals any of the
            ' scene's ActiveExporterTags (checked 1-based). An empty colActiveTags therefore
            ' rejects it. Example: active {"epub"} against scene tags {"print"} gives False.
            If Scene.UseExporterTags Then
                ' Loop through the Scene's tags - this preserves the list added to
                ' throughout the text (i.e. not just the Scene's own tags list).
                ' colActiveTags holds the loaded recipe's or exporter's tags.
                For Each strTag In colActiveTags
                    For intCount As Integer = 1 To Scene.ActiveExporterTags.Count()
                        If Scene.ActiveExporterTags.Item(intCount).ToString() = strTag Then
                            bTagMatch = True
                            Exit For
                        End If
                    Next
                    If bTagMatch Then
                        Exit For
                    End If
                Next
            Else
                ' Scenes that do not use exporter tags match on tags by default.
                bTagMatch = True
            End If

            'Return value.
            If Not Scene.ExportCondSpecific Then
                ' A condition-specific scene also needs ExportWhenHTML; without it UseScene stays
                ' False whatever the tag result.
                UseScene = bTagMatch
            Else
                If Scene.ExportWhenHTML Then
                    UseScene = bTagMatch
                End If
            End If

            Return (UseScene)

        End Function

        ''' <summary>
        ''' Returns the project's export folder, unless the global ebook export path is set and
        ''' exists. In that case it returns that path, or a subfolder named by the project's
        ''' AppendToEbookPath, created if missing.
        ''' </summary>
        Private Function MakeExportPath(cProject As clsProject) As String
            Dim ExportFolder As String
            ExportFolder = cProject.ExportFolder
            If EBOOK_EXPORT_PATH.Length > 0 AndAlso cFile.FolderExists(EBOOK_EXPORT_PATH) Then
                If cProject.AppendToEbookPath.Length > 0 Then
                    ExportFolder = Path.Combine(EBOOK_EXPORT_PATH, cProject.AppendToEbookPath)
                    cFile.MkMissingDir(ExportFolder)
                Else
                    ExportFolder = EBOOK_EXPORT_PATH
                End If
            End If
            Return (ExportFolder)
        End Function

End Class
