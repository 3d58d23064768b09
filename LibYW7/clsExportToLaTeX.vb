Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbeto.Globals

Public Class clsExportToLaTeX
    'Does the export of project to latex, including header and footer.
    'Calls clsMarkupToLaTeX to obtain the markup conversion of each scene.

    Dim colTex As New clsCollection(Of String) 'Used to preserve the inline tex content during conversion

    Private Const strSuppressPageNums As String = "\thispagestyle{empty}"
    Private Const OpenTex As String = "<tex>"
    Private Const TexInlineStart As String = "<TEX" 'This allows for <tex> or <tex version="3">
    Private Const TexInlineEnd As String = "/TEX>" 'This allows for </TEX> or </tex>
    Private Const EOLMarker As String = "[EOL!$]"

    ''' <summary>
    ''' This default is overwritten by LoadHeader on every export.
    ''' </summary>
    Dim LatexHeaderContent As String = My.Resources.LatexHeader

    Dim CurrentHeaderFile As String = ""
    ''' <summary>
    ''' These fields are set by LoadHeader on each export and keep their values on the instance
    ''' afterwards.
    ''' </summary>
    Dim NewISBNVar As String = "" 'Used if not supplied in the profile - the project variable to override
    Dim NewPubVar As String = "" 'Used if not supplied in the profile - the project variable to override
    Dim ActiveExportTags() As String = New String(0) {} 'Used if not supplied in the profile - the boolean variable to override
    Dim ReplaceISBNVar As Boolean 'Used if not supplied in the profile - true when variable is used rather than profile
    Dim ReplacePubVar As Boolean 'Used if not supplied in the profile - true when variable is used rather than profile

    Public Function Export(cProject As clsProject, cOpt As clsPickOpts) As String
        'Updated 2021-08-20 to accommodate presets and individual opt files
        'Updated 2021-12-16 to handle the header file + profile setup

        Try
            Dim colVars As clsCollection(Of clsVar) = ExtractVars(cProject)
            Dim Latex As New System.Text.StringBuilder
            Dim ChIDs As New clsCollection(Of Integer)
            Dim UsePreset As Boolean = False
            Dim SceneSep As String = BuildSceneSep(cProject)
            Dim SingleQuotes As Boolean = cProject.LatexSingleQuotes

            Dim OptionsFolder As String = cProject.LatexFolder
            Call cFile.MkMissingDir(OptionsFolder)
            Dim OptionsFilename As String = cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath))
            OptionsFilename &= ".tex"
            OptionsFilename = IO.Path.Combine(OptionsFolder, OptionsFilename)

            'Set parameters from cOpt
            ChIDs = cOpt.colPickedChIDs
            Dim TexFile As String = cOpt.RecipeFilenameForPreset
            ' OptionsFilename is never empty after Combine, so only an empty recipe name chooses
            ' it. For example, Novel.yw7 gives Novel.tex in the LaTeX folder.
            If TexFile = "" And OptionsFilename <> "" Then
                TexFile = OptionsFilename
            Else
                TexFile = IO.Path.Combine(cProject.LatexFolder, TexFile & ".tex")
            End If

            If cOpt.UsePreset = True Then UsePreset = True

            Try
                LoadHeader(cProject, cOpt.SelectedLatexProfile)
            Catch ex As Exception
                Throw ex
            End Try

            ' The switches are registered before any scene's variables are parsed in the loop
            ' below.
            If ReplaceISBNVar = True Then
                Call modParseMarkupVars.AddVarSwitch("Latex_ISBN", NewISBNVar)
            End If

            If ReplacePubVar = True Then
                Call modParseMarkupVars.AddVarSwitch("PubYear", NewPubVar)
            End If

            For Each strLine As String In Split(LatexHeaderContent, vbCrLf)
                If strLine.Trim <> "" Then Latex.AppendLine(strLine) 'Ignore any blank lines in the source file as they are confusing in the markup dialogs.
            Next

            If cProject.LatexSuppressAuthorAndTitle = False Then
                Latex.AppendLine("\author{" & cProject.AuthorName & "}")
                Latex.AppendLine("\title{" & cProject.Title & "}")
            End If

            Latex.AppendLine("\begin{document}")

            Latex.AppendLine("\frontmatter")

            Dim SuppressChTitles As Boolean = cProject.LatexSuppressChapterTitles
            Dim WrotePreviousScene As Boolean = False
            Dim NeedsSceneSep As Boolean = False
            Dim HasMainmatter As Boolean
            For chIndex As Integer = cProject.Chapters.FirstIndex To cProject.Chapters.LastIndex
                Dim ch As clsChapter = cProject.Chapters.ByIndex(chIndex)
                If ChIDs.Contains(ch.ID) Then
                    ' Without a valid front-matter end chapter there is no front matter.
                    ' \mainmatter is then written before the first picked chapter, so all of them get
                    ' headings and scene separators.
                    If HasMainmatter = False And (cProject.EndFrontMatterChID = 0 Or cProject.Chapters.IDUsed(CStr(cProject.EndFrontMatterChID)) = False) Then
                        Latex.AppendLine("\mainmatter")
                        Latex.AppendLine("\pagestyle{plain}")
                        HasMainmatter = True
                    End If

                    Dim SuppressThisChapter As Boolean = False
                    ' A title starting with "@" suppresses the heading just like the chapter flag.
                    If ch.Title.StartsWith("@") Or ch.SuppressChapterTitle = True Then
                        SuppressThisChapter = True
                    Else
                        SuppressThisChapter = False
                    End If

                    If ch.Unused = False Then
                        ' Only Unused and the LaTeX inclusion setting are checked, not export
                        ' tags. A chapter whose scenes all fail the tag filter still gets its
                        ' heading.
                        If IsEmptyChapter(cProject, ch) = False Then
                            ' Headings are written only in main matter. Front-matter scenes are
                            ' started with \newpage instead.
                            If HasMainmatter And ch.Type = ChapterOrSceneType.Normal Then
                                If SuppressThisChapter = False Then
                                    If SuppressChTitles = True Then
                                        Latex.AppendLine("\chapter{}")
                                    ElseIf ch.UseLatexChapterTitle = True Then
                                        Dim Markup As String = ch.LatexChapterTitle
                                        Markup = Replace(Markup, "[Title]", ch.Title)
                                        Markup = cText.ReplaceAlternatingMarkers(Markup, ascii_DblQuote, Chr(96) & Chr(96), Chr(39) & Chr(39))
                                        Latex.AppendLine("\chapter{" & Markup & "}")
                                    Else
                                        Dim Markup As String = ch.Title
                                        Markup = cText.ReplaceAlternatingMarkers(ch.Title, ascii_DblQuote, Chr(96) & Chr(96), Chr(39) & Chr(39))
                                        Latex.AppendLine("\chapter{" & Markup & "}")
                                    End If
                                Else
                                    ' An empty \chapter{} still starts a chapter unit, while
                                    ' \newpage only breaks the page.
                                    If SuppressThisChapter = True And ch.Title.Contains("Chapter") = True Then
                                        Latex.AppendLine("\chapter{}")
                                    Else
                                        Latex.AppendLine("\newpage")
                                    End If
                                End If
                                ' \thispagestyle only affects the current page.
                                If cProject.LatexSuppressEarlyPageNums = True Then Latex.AppendLine(strSuppressPageNums)
                            End If

                            ' Both flags are reset per chapter, so no separator comes before a
                            ' chapter's first written scene. An appended scene never sets the
                            ' flag.
                            WrotePreviousScene = False
                            NeedsSceneSep = False

                            For i As Integer = 1 To ch.SceneCount
                                Dim si As Integer = ch(i)
                                Dim s As clsScene = cProject.SceneByID(si)
                                Dim Markup As String
                                If s.Unused = False Then
                                    If HasMainmatter Then
                                        If WrotePreviousScene Then
                                            NeedsSceneSep = (s.AppendToPrevious = False)
                                        End If
                                    End If
                                    Markup = MarkupWithParsedVars(cProject, s, New clsCollection(Of String), eFinalExportType.Latex, SceneSep, colVars)
                                    If PassesExportFilters(s) Then
                                        ' A scene holding <tex> anywhere (in any case) is taken as
                                        ' raw LaTeX, with no escaping, quote or markup conversion.
                                        If Markup.ToLower.Contains(OpenTex) Then
                                            WrotePreviousScene = True
                                            If HasMainmatter = False Then
                                                Latex.AppendLine("\newpage")
                                            ElseIf NeedsSceneSep = True Then
                                                Latex.AppendLine(SceneSep)
                                            End If
                                            'Copy the markup straight from the file and remove the identifying tex tags.
                                            Markup = Replace(Markup, OpenTex, "", 1, -1, CompareMethod.Text)
                                            Markup = Replace(Markup, Chr(169), "\copyright")
                                            Markup = cRTF.StripMarkupFormatting(Markup)
                                            If ChapterIsInNarrative(cProject, ch.ID) = False Then Latex.AppendLine(strSuppressPageNums)
                                            Latex.AppendLine(Markup)
                                        ElseIf Markup.ToLower.Contains("<html>") = False Then
                                            WrotePreviousScene = True
                                            If HasMainmatter = False Then
                                                Latex.AppendLine("\newpage")
                                            ElseIf NeedsSceneSep = True Then
                                                Latex.AppendLine(SceneSep)
                                            End If
                                            Markup = MarkupToLatex(Markup)
                                            If ChapterIsInNarrative(cProject, ch.ID) = False Then Latex.AppendLine(strSuppressPageNums)
                                            For Each strLine As String In Split(Markup, vbLf) 'Ignore any blank lines in the source file as they are confusing in the markup dialogs.
                                                If strLine.Trim <> "" Then
                                                    If strLine.Contains(ascii_DblQuote) Then
                                                        'It's probably direct dialogue
                                                        strLine = cText.ReplaceAlternatingMarkers(strLine, ascii_DblQuote, Chr(96) & Chr(96), Chr(39) & Chr(39))
                                                        strLine = Replace(strLine, Chr(96) & Chr(96) & " ", Chr(96) & Chr(96)) 'Remove space that is putting a word break between the single and double quotes - we'll add it back in below.
                                                        If SingleQuotes = True Then
                                                            ' This must follow the line above, so the collapsed
                                                            ' opener is converted as well.
                                                            strLine = Replace(strLine, Chr(96) & Chr(96), Chr(96))
                                                            strLine = Replace(strLine, Chr(39) & Chr(39), Chr(39))
                                                        End If
                                                    End If
                                                    ' Lines split on vbLf keep their trailing vbCr, so
                                                    ' an inline-tex line that carries the marker ends in
                                                    ' EOLMarker & vbCr. Such lines are written without
                                                    ' \par, so a multi-line inline block is not broken
                                                    ' into paragraphs.
                                                    If strLine.EndsWith(EOLMarker & vbCr) Then
                                                        Latex.AppendLine(Replace(strLine, EOLMarker, ""))
                                                    Else
                                                        Latex.AppendLine(strLine & "\par")
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If

                                End If
                            Next
                        End If
                    End If
                End If


                ' This runs after the chapter's scenes and whether or not the chapter was picked.
                ' The end chapter itself is therefore still front matter, and the switch happens
                ' even if that chapter is left out.
                If ch.ID = cProject.EndFrontMatterChID Then
                    Latex.AppendLine("\mainmatter")
                    Latex.AppendLine("\pagestyle{plain}")
                    HasMainmatter = True
                End If
            Next
            Latex.AppendLine("\end{document}")

            Dim FilePath As String
            If UsePreset = True Then
                FilePath = TexFile
            Else
                ' Example: Novel.tex with header file Book.tex becomes "Novel (Book).tex". A
                ' preset writes TexFile unchanged.
                FilePath = cFile.FileWithoutExt(TexFile)
                FilePath &= " (" & cFile.FileOnly(cFile.FileWithoutExt(CurrentHeaderFile)) & ")"
                FilePath &= ".tex"
            End If
            Call cFile.WriteUnicodeForced(FilePath, Latex.ToString)

            Return FilePath
        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            Throw ex
        End Try
    End Function

    Private Function PassesExportFilters(Scene As clsScene) As Boolean
        'Added 2017-05-11
        'Updated 2022-03-16 for new tag system
        'Updated 2022-09-04 to handle multiple recipes

        'This function determines whether the scene should be included in this export based on the settings of the scene.
        'First is for the export tags. If the scene doesn't use export tags then it always passes - otherwise
        '   the tag that activated this export has to be present.
        'Second is for the export inclusuion setting (for instance, only include in Latex).

        Dim Ok As Boolean = False
        Dim HasTag As Boolean = False

        If Scene.UseExporterTags = True Then
            Dim ActiveExportTag As String

            ' A scene passes if any of its tags equals any profile tag after trimming. The
            ' comparison is exact, so case matters.
            For z As Integer = 0 To ActiveExportTags.Length - 1
                For i As Integer = 1 To Scene.ActiveExporterTags.Count
                    ActiveExportTag = ActiveExportTags(z).Trim
                    If Scene.ActiveExporterTags.item(i).ToString = ActiveExportTag Then
                        HasTag = True
                        Exit For
                    End If
                Next
                If HasTag = True Then Exit For
            Next
        Else
            HasTag = True
        End If

        ' With scene-specific conditions, a scene not marked for LaTeX fails whatever its tags
        ' are.
        If Scene.ExportCondSpecific = True Then
            If Scene.ExportWhenLaTeX = True Then
                Ok = HasTag
            End If
        Else
            Ok = HasTag
        End If

        Return Ok
    End Function

    Private Sub LoadHeader(cProject As clsProject, LatexProfileName As String)
        'Updated 2021-12-16 to handle the profile setup

        Try
            Dim cRecipe As clsLatexRecipe = ReadLatexRecipe(cProject, LatexProfileName)
            If cRecipe Is Nothing Then
                Throw New Exception("Latex export profile not found: " & LatexProfileName)
            End If

            Dim HeaderFile As String = cRecipe.LatexHeaderFile_Legacy

            ' The header path is tried as given, then relative to the project folder. Otherwise
            ' the export stops.
            If cFile.FileExists(HeaderFile) = False Then
                Dim testPath As String = IO.Path.Combine(cProject.ProjectPath, HeaderFile)
                If cFile.FileExists(testPath) Then
                    HeaderFile = testPath
                Else
                    Throw New Exception("Latex header file " & HeaderFile & " in profile " & LatexProfileName & " was not found. Please fix the exporter and try again.")
                End If
            End If

            NewISBNVar = cRecipe.ISBNVar
            ' An empty name means no override. A name missing from the project variables stops the
            ' export rather than writing a wrong value.
            If NewISBNVar.Length = 0 Then
                ReplaceISBNVar = False
            Else
                If cProject.cVars.VarPresent(NewISBNVar) Then
                    ReplaceISBNVar = True
                Else
                    Throw New Exception("Latex ISBN variable " & NewISBNVar & " in " & LatexProfileName & " is not in the project variables. Add this variable, or remove the setting.")
                End If
            End If

            NewPubVar = cRecipe.PubVar
            If NewPubVar.Length = 0 Then
                ReplacePubVar = False
            Else
                If cProject.cVars.VarPresent(NewPubVar) Then
                    ReplacePubVar = True
                Else
                    Throw New Exception("Latex PubYear variable " & NewPubVar & " in " & LatexProfileName & " is not in the project variables. Add this variable, or remove the setting.")
                End If
            End If

            Dim tags As String = cRecipe.TagsDelimited_Legacy
            ' An empty tag setting gives an empty list, and then no scene that uses exporter tags
            ' passes the filter.
            ActiveExportTags = tags.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)

            Call cFile.ReadTextAuto(HeaderFile, LatexHeaderContent, True)

            CurrentHeaderFile = HeaderFile

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function BuildSceneSep(cProject As clsProject) As String
        Dim StartSceneSep As String = "\setsubsecheadstyle{\bfseries\centering}" & vbCrLf
        Dim SceneSep As String = cProject.LatexSceneDivider
        ' Example: "# # #" becomes "\# \# \#". A divider already written as "\#" passes through
        ' unchanged.
        SceneSep = Replace(SceneSep, "#", "\#")
        SceneSep = Replace(SceneSep, "\\#", "\#") 'In case it has already been done, don't want to do it twice.
        Return StartSceneSep & "\setsubsecheadstyle{\bfseries\centering}" & "\subsection*{}" & "\begin{center}" & SceneSep & "\end{center}"
    End Function

    Private Function MarkupToLatex(Markup As String) As String
        If String.IsNullOrEmpty(Markup.Length) Then Return ""

        ' Other formats' blocks are removed before escaping. Once "_" becomes "\_", markers such
        ' as "[epub_" would no longer match.
        Markup = cXML.StripBetweenTagsF(Markup, "<htm", "/htm>")
        Markup = cXML.StripBetweenTagsF(Markup, "<rtf", "/rtf>")
        Markup = cXML.StripBetweenTagsF(Markup, "<rtfimg", "/rtfimg>")
        Markup = cXML.StripBetweenTagsF(Markup, "<rtfurl", "/rtfurl>")
        Markup = cXML.StripBetweenTagsF(Markup, "<epub", "/epub>")
        Markup = cXML.StripBetweenTagsF(Markup, "<mobi", "/mobi>")
        Markup = cXML.StripBetweenTagsF(Markup, "/*", "*/")
        Markup = cXML.StripBetweenTagsF(Markup, "[epub_", "]")
        Markup = cXML.StripBetweenTagsF(Markup, "[mobi_", "]")

        'Preserve the inline tex
        Markup = PreserveInlineTex(Markup)

        ' Inline tex was hidden just above as <t!n!> placeholders. None of the replacements below
        ' touch those characters, so its $, _, { and } reach the output unescaped.
        Try

            Markup = cText.RemoveDblSpaces(Markup)
            Markup = Markup.Trim

            'Put in leading \ before individual special characters

            'Save latex control characters as necessary
            Markup = Replace(Markup, "$", "\$")
            Markup = Replace(Markup, "&", "\&")
            Markup = Replace(Markup, "#", "\#")
            Markup = Replace(Markup, "%", "\%")
            Markup = Replace(Markup, "_", "\_")
            ' Braces are escaped before the format tags below insert their own braces, which must
            ' stay active.
            Markup = Replace(Markup, "{", "\{")
            Markup = Replace(Markup, "}", "\}")

            'Save normal quotes as necessary
            Markup = Replace(Markup, ascii_FancyLeftQuote, "\" & ascii_FancyLeftQuote)
            Markup = Replace(Markup, ascii_FancyRightQuote, "\" & ascii_FancyRightQuote)
            Markup = Replace(Markup, ascii_FancyLeftQuoteDbl, "\" & ascii_FancyLeftQuoteDbl)
            Markup = Replace(Markup, ascii_FancyRightQuoteDbl, "\" & ascii_FancyRightQuoteDbl)

            'This is necessary to get good dashes output
            Markup = Replace(Markup, ascii_NDash, "--")
            ' "--" and "---" are the TeX ligatures for the en and em dash.
            Markup = Replace(Markup, unicode_NDash, "--")
            Markup = Replace(Markup, ascii_MDash, "---")
            Markup = Replace(Markup, unicode_MDash, "---")

            'Replace other chars
            Markup = Replace(Markup, "ç", "\c{c}")
            ' The trailing space ends the control word, so a following letter is not read as part
            ' of its name.
            Markup = Replace(Markup, Chr(140), "\OE ") 'OE ligature
            Markup = Replace(Markup, Chr(156), "\oe ") 'oe ligature
            Markup = Replace(Markup, "ï", "\""i ") 'i with umlaut
            Markup = Replace(Markup, Chr(171), "\guillemetleft ") 'Left guillemets
            Markup = Replace(Markup, Chr(187), "\guillemetright ") 'Right guillements
            Markup = Replace(Markup, ChrW(8239), "\,") 'Narrow no-break space
            ' Example: "...." becomes "\ldots .".
            Markup = Replace(Markup, "...", "\ldots ")

            'Convert remaining [i] [r] [c] etc. to latex
            If Markup.Contains("[") = True Then

                Markup = ConvertMarkupFormatting(Markup, "[i]", "[/i]", "{\itshape ", "}")
                Markup = ConvertMarkupFormatting(Markup, "[b]", "[/b]", "\textbf{", "}")
                Markup = ConvertMarkupFormatting(Markup, "[u]", "[/u]", "\underline{", "}")
                Markup = ConvertMarkupFormatting(Markup, "[s]", "[/s]", "\sout{", "}")

                'Assume anything common is a heading that needs to be removed.
                If Markup.IndexOf("[h") >= 0 Then
                    Markup = Replace(Markup, "[h]", "", 1, -1, CompareMethod.Text)
                    ' The pattern is case-sensitive, unlike the plain [h] removal above.
                    Markup = System.Text.RegularExpressions.Regex.Replace(Markup, "\[h[0-9]+\]", "") 'These will be removed by this line
                End If
                If Markup.IndexOf("[/h") >= 0 Then
                    Markup = Replace(Markup, "[/h]", "", 1, -1, CompareMethod.Text)
                    Markup = System.Text.RegularExpressions.Regex.Replace(Markup, "\[\/h[0-9]+\]", "") 'These will be removed by this line
                End If

                'Assume spoken dialogue
                Markup = System.Text.RegularExpressions.Regex.Replace(Markup, "\[/?l\]", "")

                ' Because of the per-line balancing, a multi-line [r] or [c] block becomes one
                ' environment per line.
                Markup = ConvertMarkupFormatting(Markup, "[r]", "[/r]", "\begin{flushright}", "\end{flushright}")
                Markup = ConvertMarkupFormatting(Markup, "[c]", "[/c]", "\begin{center}", "\end{center}")

            End If

            'Need a hack here to fix formattings that have had a } placed at the beginning of a line.
            If Markup.Contains("}") = True Then
                Do
                    ' Repeated until none remain, because a run of braces moves one at a time. For
                    ' example, CRLF & "}}" becomes "}" & CRLF & "}", then "}}" & CRLF.
                    Markup = Replace(Markup, vbCrLf & "}", "}" & vbCrLf)
                Loop While Instr(Markup, vbCrLf & "}", CompareMethod.Text) <> 0
                Do
                    ' A bare LF before a brace is turned into CRLF as the brace moves up.
                    Markup = Replace(Markup, vbLf & "}", "}" & vbCrLf)
                Loop While Instr(Markup, vbLf & "}", CompareMethod.Text) <> 0
                ' Example: "\textbf{word} ," becomes "\textbf{word},".
                Markup = Replace(Markup, "} ,", "},")
                Markup = Replace(Markup, "} ?", "}?")
                Markup = Replace(Markup, "} '", "}'")
                Markup = Replace(Markup, "} !", "}!")
                Markup = Replace(Markup, "} .", "}.")
                Markup = Replace(Markup, "} ;", "};")
            End If

            'Restore the inline tex (if any)
            Return RestoreInlineTex(Markup)


        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            Throw ex
        End Try

    End Function

    Private Function ConvertMarkupFormatting(Markup As String, OpenTag As String, CloseTag As String, NewOpenTag As String, NewCloseTag As String) As String
        Try
            'Modified 2017-01-01 to eliminate old version using the openandclosetags
            'First be sure all sentences have at least one open and close tag in each line.
            Markup = MarkAllSentences(OpenTag, CloseTag, Markup)

            'Now just do simple replace
            Markup = Replace(Markup, OpenTag & CloseTag, "")
            Markup = Replace(Markup, OpenTag & " " & CloseTag, "")
            Markup = Replace(Markup, " " & OpenTag & " ", " " & NewOpenTag)
            Markup = Replace(Markup, OpenTag, NewOpenTag)
            Markup = Replace(Markup, CloseTag, NewCloseTag)

            'Take care of any mess caused by above.

            'Can be an extraneous space before vbCrLf
            Do
                ' Example: "a \textbf{" & CRLF & "b" becomes "a " & CRLF & "\textbf{b". The loop
                ' repeats until no open tag ends a line.
                Markup = Replace(Markup, NewOpenTag & vbCrLf, vbCrLf & NewOpenTag)
            Loop While Instr(Markup, NewOpenTag & vbCrLf, CompareMethod.Text) <> 0

            'Remove double space - but don't use RemoveDblSpaces

            Markup = Replace(Markup, vbLf & NewOpenTag & " ", vbLf & NewOpenTag)
            Markup = Replace(Markup, " " & NewOpenTag & " " & ascii_DblQuote, " " & NewOpenTag & ascii_DblQuote)

            'The next might cause problems, but most times we want the space.
            Markup = Replace(Markup, NewOpenTag & " ", " " & NewOpenTag)

            Return Markup
        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            ' On failure this logs and returns the text as converted so far. The other helpers
            ' rethrow instead.
            Return Markup
        End Try
    End Function

    Private Function MarkAllSentences(OpenTag As String, CloseTag As String, strMarkup As String) As String
        Dim OpenCount As Integer
        Dim CloseCount As Integer
        Dim OpenFromPrevious As Boolean

        Try
            ' Text with neither tag is returned unchanged.
            If strMarkup.Contains(OpenTag) = True Or strMarkup.Contains(CloseTag) Then
                Dim LineContent As String
                Dim Lines() As String = Split(strMarkup, vbCrLf)
                For LineIndex As Integer = 0 To Lines.Length - 1
                    LineContent = Lines(LineIndex)
                    ' Example: the lines "[i]one" and "two[/i]" become "[i]one[/i]" and
                    ' "[i]two[/i]". Only surplus open tags are balanced. Extra close tags are left
                    ' as they are.
                    If OpenFromPrevious = True Then LineContent = OpenTag & LineContent
                    OpenCount = cText.CountStringInString(LineContent, OpenTag, CompareMethod.Text)
                    CloseCount = cText.CountStringInString(LineContent, CloseTag, CompareMethod.Text)
                    If OpenCount > CloseCount Then
                        For i As Integer = 1 To OpenCount - CloseCount
                            LineContent &= CloseTag
                        Next
                        OpenFromPrevious = True
                    Else
                        OpenFromPrevious = False
                    End If
                    Lines(LineIndex) = LineContent
                Next
                strMarkup = Join(Lines, vbCrLf)
            End If
            Return strMarkup
        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            Throw ex
        End Try
    End Function

    Private Function PreserveInlineTex(Markup As String) As String
        'Hides the inline tex and keeps it in colTex.
        Dim texPosStart As Integer, texPosEnd As Integer
        Dim strTex As String, OutTex As String
        Dim TexCounter As Integer

        ' Placeholders are numbered from 1 on each call, matching the index RestoreInlineTex uses.
        ' One instance must not convert two scenes at once, since both would share this list.
        colTex.Clear()

        Try
            texPosStart = Instr(Markup, TexInlineStart, CompareMethod.Text)
            Do While texPosStart > 0
                ' Without a closing tag the loop stops and the opening tag stays in the text.
                texPosEnd = Instr(Markup, TexInlineEnd, CompareMethod.Text)
                If texPosEnd <= 0 Then Exit Do
                ' The length adds Len(TexInlineStart) + 1, which equals Len(TexInlineEnd) (4 + 1 =
                ' 5), so the slice ends on the last character of the closing tag. For example,
                ' start 1 and end 20 give 24 characters, positions 1 to 24. Changing either
                ' constant breaks this.
                strTex = Mid(Markup, texPosStart, texPosEnd - texPosStart + Len(TexInlineStart) + 1)
                If strTex.Length > 0 Then
                    OutTex = strTex
                    TexCounter += 1
                    OutTex = Mid(OutTex, Len(TexInlineStart) + 1)
                    OutTex = Left(OutTex, Len(OutTex) - Len(TexInlineEnd))
                    ' The tag form, <tex version="3">...</tex>, also leaves the rest of its opening
                    ' tag and the "<" of its closing tag. The "<TEX ... /TEX>" form leaves neither.
                    If OutTex.EndsWith("<") Then OutTex = Mid(Left(OutTex, Len(OutTex) - 1), Instr(OutTex, ">") + 1)
                    OutTex = OutTex.Trim
                    ' Inner line feeds get EOLMarker so that Export writes these lines without
                    ' \par. The last line of the block is not followed by a line feed and so
                    ' carries no marker.
                    OutTex = Replace(OutTex, vbLf, EOLMarker & vbCrLf)
                    colTex.Add(OutTex, "", Nothing, Nothing)

                    ' Markup.Replace swaps every identical copy for the same placeholder, so
                    ' duplicates share one slot. The search then restarts from the front because
                    ' the found block is gone.
                    Markup = Markup.Replace(strTex, "<t!" & TexCounter & "!>")
                End If
                texPosStart = Instr(Markup, TexInlineStart, CompareMethod.Text)
            Loop
            Return Markup
        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            Throw ex
        End Try

    End Function

    Private Function RestoreInlineTex(Markup As String) As String
        Try
            Dim strTex As String
            For i As Integer = 1 To colTex.Count
                strTex = colTex.item(i)
                ' The closing "!>" keeps <t!1!> from matching inside <t!10!>.
                Markup = Replace(Markup, "<t!" & i & "!>", strTex)
            Next
            Return Markup
        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True when no used scene is included in LaTeX by its inclusion setting.
    ''' AppendToPrevious and export tags are not considered.
    ''' </summary>
    Private Function IsEmptyChapter(cProject As clsProject, Ch As clsChapter) As Boolean
        'Added 2021-01-31
        'Should return true when there are no non-append scenes in in the chapter

        Try
            Dim sID As Integer
            Dim cScene As clsScene
            Dim HasNonAppendScene As Boolean = False

            For i As Integer = 1 To Ch.SceneCount
                sID = Ch.SceneIDByIndex(i)
                cScene = cProject.SceneByID(sID)
                If cScene.Unused = False Then
                    If cScene.ExportCondSpecific = False Then
                        HasNonAppendScene = True
                        Exit For
                    Else
                        If cScene.ExportWhenLaTeX = True Then
                            HasNonAppendScene = True
                            Exit For
                        End If
                    End If
                End If
            Next

            If HasNonAppendScene = True Then Return False

            Return True

        Catch ex As Exception
            Call cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            Throw ex
        End Try

    End Function

End Class
