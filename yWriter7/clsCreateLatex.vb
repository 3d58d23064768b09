' Builds a LaTeX document from ordered output records and turns yWriter bracket markup into LaTeX
' text. Export writes the recipe header, the author and title, and then each record. It starts
' \mainmatter at the first narrative chapter and emits \backmatter for each later chapter outside
' the narrative. Each chapter's heading is written once, before its first content item.
' MarkupToLatex swaps <TEX> blocks for placeholders kept in colTex, escapes special characters and
' converts tags, restores the blocks, then splits the text into \par paragraphs. colTex is shared
' instance state, so PreserveInlineTex and RestoreInlineTex must pair within one conversion.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.SJFile
Imports LibLorbeto.XMLClasses
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports yWriter7.Exporter
Imports System.Reflection
Imports System.Text.RegularExpressions

Public Class clsCreateLatex

    Private colTex As New List(Of String)
    Private Const DocumentType As eGenerateType = eGenerateType.Latex

    ''' <summary>
    ''' With no records it logs, writes nothing and returns False; otherwise it writes the whole
    ''' file and returns True. The first record alone supplies the author and title details for the
    ''' document. Exceptions are logged and rethrown.
    ''' </summary>
    Public Function Export(OutputRecords As List(Of clsOutputRecord), CurrentRecipe As clsRecipe, OutputFile As String) As Boolean
        Try
            If OutputRecords.Count = 0 Then
                LogNoRecords(OutputFile)
                Return False
            End If
            Dim OutputRecord = OutputRecords.Item(0)

            Dim FileData = New System.Text.StringBuilder
            For Each str As String In Split(CurrentRecipe.LatexHeaderContent, ControlChars.NewLine)
                If Not str.Trim = "" Then FileData.AppendLine(str)
            Next
            FileData.AppendLine(OutputRecord.SourceProjectRecord.LatexAuthorAndBookDetails)
            FileData.AppendLine("\begin{document}")
            FileData.AppendLine("\frontmatter")

            ' Stays True once the first narrative record is seen; until then every content item is
            ' preceded by \newpage, which keeps front-matter items on separate pages.
            Dim FirstNarrativeChapter = False
            Dim HeaderLine = ""
            Dim HeaderIssued = False
            Dim SceneEndMarker As String
            For Each clsOP In OutputRecords
                HeaderLine = ""
                HeaderIssued = False

                ' The ElseIf emits the back-matter commands again for every non-narrative chapter
                ' that follows the main matter, not only for the first one.
                If clsOP.NarrativeChapter AndAlso Not FirstNarrativeChapter Then
                    FileData.AppendLine("\mainmatter")
                    FileData.AppendLine("\pagestyle{plain}")
                    FirstNarrativeChapter = True
                ElseIf FirstNarrativeChapter And Not ChapterIsInNarrative(clsOP.SourceProjectRecord.Project, clsOP.SourceChapter.ID) Then
                    FileData.AppendLine("\backmatter")
                    FileData.AppendLine("\pagestyle{empty}")
                    FileData.AppendLine("\aliaspagestyle{chapter}{empty}")
                End If

                ' A LaTeX-specific title gives an unnumbered \chapter* plus running headers.
                ' Otherwise a numbered \chapter is used, left empty when the recipe suppresses
                ' titles for this project. An untitled record that still needs a page gets only
                ' \newpage.
                If clsOP.HasChapterTitle Then
                    If clsOP.UseLatexChapterTitle Then
                        HeaderLine = "\chapter*{" & clsOP.LatexChapterTitle & "}" & ControlChars.NewLine &
                            "\markboth{" & clsOP.LatexChapterTitle & "}{" & clsOP.LatexChapterTitle & "}" & ControlChars.NewLine
                    Else
                        If CurrentRecipe.LatexRecipe.LatexSuppressChapterTitles(clsOP.SourceProjectRecord.Project) Then
                            HeaderLine = "\chapter{}" & ControlChars.NewLine

                        Else
                            HeaderLine = "\chapter{" & clsOP.ChapterTitle & "}" & ControlChars.NewLine
                        End If
                    End If

                ElseIf clsOP.NeedsChapterPage Then
                    HeaderLine = "\newpage" & ControlChars.NewLine
                End If

                ' Appended whatever heading was chosen, so even an empty HeaderLine becomes a
                ' blank line followed by \thispagestyle{empty}.
                If CurrentRecipe.LatexRecipe.LatexSuppressEarlyPageNums(clsOP.SourceProjectRecord.Project) Then
                    HeaderLine &= ControlChars.NewLine & "\thispagestyle{empty}" & ControlChars.NewLine
                End If

                ' HeaderLine is flushed only before the first item, so a record with no content
                ' items writes no heading or page commands at all.
                For I = 0 To clsOP.Content.Count - 1
                    ' The divider is fetched per item index and written after that item's text.
                    SceneEndMarker = clsOP.SceneDivider(eGenerateType.Latex, I)
                    Dim Content = clsOP.Content(I)

                    'unwanted, only for debug purpose
                    If Content.CurrentContent.Contains("\newpage{}") _
                            Or Content.CurrentContent.Contains("\chapter{") Then
                        HeaderLine.Contains("\chapter{}")
                    End If

                    If Not HeaderIssued Then
                        FileData.AppendLine(HeaderLine)
                        HeaderIssued = True
                    End If

                    If Not FirstNarrativeChapter Then
                        If Not HeaderLine.Contains("\newpage{}") Then FileData.AppendLine("\newpage")
                    End If
                    FileData.AppendLine(Content.CurrentContent)
                    FileData.AppendLine(SceneEndMarker)
                    ' Non-narrative items clear the header and footer of the page on which each
                    ' item ends.
                    If Not clsOP.NarrativeChapter Then FileData.AppendLine("\thispagestyle{empty}")
                Next

            Next

            FileData.AppendLine("\end{document}")
            ' The file is written only after every record has been assembled, so an exception
            ' while building means this call writes no file.
            cFile.WriteUnicodeForced(OutputFile, FileData.ToString)
            Export = True


        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for Nothing or empty input. Order matters: &lt;TEX&gt; blocks are lifted out
    ''' before escaping, so their backslashes and braces survive. They are put back after tag
    ''' conversion and before paragraph splitting.
    ''' </summary>
    Public Function MarkupToLatex(Markup As String, LatexSingleQuotes As Boolean) As String
        If String.IsNullOrEmpty(Markup) Then Return ""
        Markup = PreserveInlineTex(Markup)

        Try
            Markup = cText.RemoveDblSpaces(Markup).Trim
            Markup = Markup.Replace("$", "\$")
            Markup = Markup.Replace("&", "\&")
            Markup = Markup.Replace("#", "\#")
            Markup = Markup.Replace("%", "\%")
            Markup = Markup.Replace("_", "\_")
            ' Braces are escaped before tag conversion inserts real LaTeX braces; doing it
            ' afterwards would escape the inserted ones.
            Markup = Markup.Replace("{", "\{")
            Markup = Markup.Replace("}", "\}")
            Markup = Markup.Replace(ascii_FancyLeftQuote, "\" & ascii_FancyLeftQuote)
            Markup = Markup.Replace(ascii_FancyRightQuote, "\" & ascii_FancyRightQuote)
            Markup = Markup.Replace(ascii_FancyLeftQuoteDbl, "\" & ascii_FancyLeftQuoteDbl)
            Markup = Markup.Replace(ascii_FancyRightQuoteDbl, "\" & ascii_FancyRightQuoteDbl)
            ' Only a run of exactly two hyphens becomes an em dash: "a--b" becomes "a---b", while
            ' "a---b" is left alone. En dashes become "--" and em dashes become "---".
            Markup = Regex.Replace(Markup, "(?<!-)--(?!-)", unicode_MDash)
            Markup = Markup.Replace(ascii_NDash, "--")
            Markup = Markup.Replace(unicode_NDash, "--")
            Markup = Markup.Replace(ascii_MDash, "---")
            Markup = Markup.Replace(unicode_MDash, "---")
            Markup = Markup.Replace("ç", "\c{c}")
            Markup = Markup.Replace(Chr(140), "\OE ")
            Markup = Markup.Replace(Chr(156), "\oe ")
            Markup = Markup.Replace("ï", "\""i ")
            Markup = Markup.Replace(Chr(171), "\guillemetleft ")
            Markup = Markup.Replace(Chr(187), "\guillemetright ")
            Markup = Markup.Replace(ChrW(&H202F), "\,")

            ' "...." becomes "\ldots " followed by the fourth dot.
            Markup = Markup.Replace("...", "\ldots ")

            ' Tags are converted only when a '[' is present. Heading tags [h], [hN], [/h] and
            ' [/hN] are removed ignoring case, while the [l] and [/l] regex is case-sensitive.
            If Markup.Contains("[") Then
                Markup = ConvertMarkupFormatting(Markup, "[i]", "[/i]", "{\itshape ", "}")
                Markup = ConvertMarkupFormatting(Markup, "[b]", "[/b]", "\textbf{", "}")
                Markup = ConvertMarkupFormatting(Markup, "[u]", "[/u]", "\underline{", "}")
                Markup = ConvertMarkupFormatting(Markup, "[s]", "[/s]", "\sout{", "}")

                Markup = Replace(Markup, "[h]", "", Compare:=CompareMethod.Text)
                Markup = Regex.Replace(Markup, "\[h[0-9]+\]", "", RegexOptions.IgnoreCase)
                Markup = Replace(Markup, "[/h]", "", Compare:=CompareMethod.Text)
                Markup = Regex.Replace(Markup, "\[/h[0-9]+\]", "", RegexOptions.IgnoreCase)

                'remove verbatim tag
                Markup = Regex.Replace(Markup, "\[/?l\]", "")

                Markup = ConvertMarkupFormatting(Markup, "[r]", "[/r]", "\begin{flushright}", "\end{flushright}")
                Markup = ConvertMarkupFormatting(Markup, "[c]", "[/c]", "\begin{center}", "\end{center}")
            End If
            Markup = RestoreInlineTex(Markup)

            Return CleanFormatting(Markup, LatexSingleQuotes)

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Balances the tags per line, drops empty pairs and swaps in the LaTeX commands. It then moves
    ''' each opening command past line breaks and spaces so it sits against its text. Example:
    ''' "[i]one\r\ntwo[/i]" becomes "[i]one[/i]\r\n[i]two[/i]" and then "{\itshape one}\r\n{\itshape
    ''' two}".
    ''' </summary>
    Private Function ConvertMarkupFormatting(Markup As String, OpenTag As String, CloseTag As String,
            NewOpenTag As String, NewCloseTag As String) As String

        Markup = MarkAllSentences(OpenTag, CloseTag, Markup)

        Markup = Markup.Replace(OpenTag & CloseTag, "")
        Markup = Markup.Replace(OpenTag & " " & CloseTag, "")

        Markup = Markup.Replace(" " & OpenTag & " ", " " & NewOpenTag)
        Markup = Markup.Replace(OpenTag, NewOpenTag)
        Markup = Markup.Replace(CloseTag, NewCloseTag)

        ' Repeats because moving one opening command can leave another directly before a line
        ' break when several are stacked.
        Do
            Markup = Markup.Replace(NewOpenTag & ControlChars.NewLine, ControlChars.NewLine & NewOpenTag)
        Loop Until Not Markup.Contains(NewOpenTag & ControlChars.NewLine)

        Markup = Markup.Replace(ControlChars.Lf & NewOpenTag & " ", ControlChars.Lf & NewOpenTag)   'change sequence
        Markup = Markup.Replace(" " & NewOpenTag & " " & ascii_DblQuote, " " & NewOpenTag & ascii_DblQuote)
        ' Any remaining space after an opening command is moved in front of it, so "x{\itshape  y"
        ' ends as "x {\itshape y" after the earlier rules.
        Markup = Markup.Replace(NewOpenTag & " ", " " & NewOpenTag)
        Return Markup
    End Function

    ''' <summary>
    ''' LaTeX groups cannot cross paragraph breaks, so a line that opens more tags than it closes
    ''' gets the missing closers appended. The next line then starts with one opening tag, and the
    ''' carry continues only while lines stay unbalanced. Counting ignores case.
    ''' </summary>
    Private Function MarkAllSentences(OpenTag As String, CloseTag As String, Markup As String) As String
        If Not Markup.Contains(OpenTag) AndAlso Not Markup.Contains(CloseTag) Then Return Markup 'skip

        Dim lst = Split(Markup, ControlChars.NewLine)
        Dim isAddOpenTag = False

        'add all open tags
        For I = 0 To lst.Length - 1
            Dim str = lst(I)

            If isAddOpenTag Then str = OpenTag & str

            Dim CountOpen = cText.CountStringInString(str, OpenTag, CompatStd.CompareMethod.Text)
            Dim CountClose = cText.CountStringInString(str, CloseTag, CompatStd.CompareMethod.Text)

            If CountOpen > CountClose Then
                For J = 1 To CountOpen - CountClose
                    str &= CloseTag
                Next
                isAddOpenTag = True
            Else
                isAddOpenTag = False
            End If

            lst(I) = str
        Next

        Return Join(lst, ControlChars.NewLine)
    End Function

    ''' <summary>
    ''' Splitting on LF leaves the CR at the end of each CRLF line, which is why the marker test
    ''' includes vbCr. Straight double quotes alternate between `` and '' within each paragraph, so
    ''' the pairing restarts per paragraph. Blank paragraphs are dropped.
    ''' </summary>
    Private Function CleanFormatting(Markup As String, LatexSingleQuotes As Boolean) As String
        Dim FileData As New Text.StringBuilder
        Dim ParaText = Split(Markup, ControlChars.Lf)

        For Each strPara In ParaText
            If strPara.Trim = "" Then Continue For

            If strPara.Contains(ascii_DblQuote) Then
                strPara = cText.ReplaceAlternatingMarkers(strPara, ascii_DblQuote, "``", "''")
                strPara = strPara.Replace("`` ", "``")
                If LatexSingleQuotes Then
                    strPara = strPara.Replace("``", "`")
                    strPara = strPara.Replace("''", "'")
                End If
            End If

            ' Lines from raw TeX blocks carry the marker, which is stripped here, and they get no
            ' \par.
            If strPara.EndsWith("[EOL!$]" & vbCr) Then
                FileData.AppendLine(strPara.Replace("[EOL!$]", ""))
            Else
                FileData.AppendLine(strPara & "\par")
            End If
        Next
        Return FileData.ToString
    End Function

    ''' <summary>
    ''' Replaces each &lt;TEX ...&gt;...&lt;/TEX&gt; block with MakePlaceHolder(n), counting n from
    ''' 1. The match ignores case and attributes, takes the shortest span and may cross lines. The
    ''' inner text is trimmed, and each line break becomes [EOL!$] plus CRLF so that CleanFormatting
    ''' adds no \par inside it.
    ''' </summary>
    Private Function PreserveInlineTex(Markup As String) As String
        colTex.Clear()
        Try
            Dim RunningIndex As Integer = 0
            Dim Evaluator As New MatchEvaluator(Function(m)
                                                    RunningIndex += 1
                                                    Dim Result = m.Groups(1).Value.Trim
                                                    Result = Result.Replace(ControlChars.NewLine, ControlChars.Lf)

                                                    'work with \n here to make rtf custom latex work
                                                    Result = Result.Replace(ControlChars.Lf, "[EOL!$]" & ControlChars.NewLine)

                                                    colTex.Add(Result)
                                                    Return MakePlaceHolder(RunningIndex)
                                                End Function)
            'ATTENTION: ONLY MATCHES 1 TAG IN 1 LINE SO multiple nested tags in same line won't work
            Dim TIPattern = "(?i)<TEX\b[^>]*>(.*?)</TEX>" '<TEX></TEX>
            Dim rTex As New Regex(TIPattern, RegexOptions.Singleline)
            Return rTex.Replace(Markup, Evaluator)

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Placeholder n is replaced by colTex(n-1). Escaping never produces a placeholder, so each one
    ''' is matched back to its block.
    ''' </summary>
    Private Function RestoreInlineTex(Markup As String) As String
        Try
            'As I passed through properly formatted latex I am able to match it 1:1 with the place holders
            For I = 0 To colTex.Count - 1
                Dim TP_PlaceHolder = MakePlaceHolder(I + 1)
                Dim CustomFormat = colTex(I)

                Markup = Markup.Replace(TP_PlaceHolder, CustomFormat)
            Next

            Return Markup

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Throw ex
        End Try

    End Function

End Class
