' Turns text marked with <B>, <I>, <U> and <center> tags into styled words, measures them in a
' font, and lays them out as lines (clsSentence) grouped into pages (clsPage). TextToLex must run
' first: it clears everything, and SplitToWords then fills colWords. A Reflow overload rebuilds
' colPages from colWords. It calls MeasureWords only when the font changed or mvarForceRemeasure
' is set, and ends with RecalcPageLoc so PageIndex can map a character offset to a page. The
' Progress, ProgressString, StartedReindex and FinishedReindex events report each stage to
' listeners.
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Namespace MelroRen
Public Class clsLex
    Implements IEnumerable

    Public Event Progress(PageNum As Integer)
    Public Event ProgressString(strProgress As String)
    Public Event StartedReindex()
    Public Event FinishedReindex(PageCount As Integer)

    ''' <summary>
    ''' Rebuilt from scratch by every Reflow; pages are numbered from 1 in the order they were
    ''' added.
    ''' </summary>
    Public colPages As New clsCollection(Of clsPage)

    ''' <summary>
    ''' Words in text order, each carrying its style, flags and measured width. SplitToWords fills
    ''' it and it is kept across reflows.
    ''' </summary>
    Private colWords As New clsCollection(Of clsWord)

    ''' <summary>
    ''' Regular-style font used as the base for every measurement and as the font compared against
    ''' when deciding whether to remeasure.
    ''' </summary>
    Private mvarRFont As Font
    Private mvarMaxSentenceLength As Single

    Private mvarBorders As clsBorders

    Private mvarPageSize As SizeF
    Private mvarSentenceSpacingPercent As Single = 0
    Private mvarLineHeight As Single = 0
    ''' <summary>
    ''' Set by Clear, SplitToWords and the font overload of Reflow, and cleared by MeasureWords. It
    ''' makes the next Reflow measure widths even if the font is unchanged.
    ''' </summary>
    Private mvarForceRemeasure As Boolean

    Public Sub New(ByVal PageFont As Font, ByVal PageSize As SizeF, ByVal PageBorders As clsBorders)
        ' The font is stored in regular style whatever style PageFont has.
        mvarRFont = New Font(PageFont, FontStyle.Regular)
        mvarPageSize = New SizeF(PageSize)
        mvarBorders = New clsBorders(PageBorders)
    End Sub

    Public Sub Clear()
        mvarForceRemeasure = True
        colPages.Clear()
        colWords.Clear()
    End Sub

    ReadOnly Property MaxSentenceLength As Single
        Get
            Return mvarMaxSentenceLength
        End Get
    End Property

    Default ReadOnly Property Page(Index As Integer) As clsPage
        Get
            ' Out-of-range indexes, including 0, yield an empty page instead of throwing; valid
            ' indexes run from 1 to colPages.Count.
            If Index <= 0 Or Index > colPages.Count Then Return New clsPage
            Return colPages.Item(Index)
        End Get
    End Property

    ReadOnly Property WordCount() As Integer
        Get
            Return colWords.Count()
        End Get
    End Property

    ReadOnly Property LineHeight As Single
        Get
            Return mvarLineHeight
        End Get
    End Property

    ReadOnly Property NumberPages As Integer
        Get
            Return colPages.Count()
        End Get
    End Property

    ReadOnly Property PageCount() As Integer
        Get
            Return colPages.Count()
        End Get
    End Property

    ReadOnly Property PageFont() As Font
        Get
            Return mvarRFont
        End Get
    End Property

    Public Function TextToLex(ByVal strText As String) As Boolean

        Clear()

        Return SplitToWords(strText)
    End Function

    Private Function SplitToWords(ByVal strText As String) As Boolean
        mvarForceRemeasure = True
        RaiseEvent ProgressString("Splitting file into words")

        Try
            colWords.Clear()

            Dim intStartSearch As Integer = 0
            Dim intSpaceFound As Integer = 0
            Dim intCRFound As Integer = 0
            Dim intEndWord As Integer = 0

            Dim cWord As New clsWord

            Dim strWord As String = ""
            Dim DefaultFontStyle As FontStyle = Nothing
            Dim Centered As Boolean = False

            Dim boolCR As Boolean, hasSpace As Boolean, boolReadNext As Boolean

            RaiseEvent StartedReindex()

            strText = strText.Trim

            boolReadNext = True

            ' Each pass finds whichever of the next space or line feed comes first from
            ' intStartSearch, and that separator ends the current word. A space stays on the word;
            ' a line feed does not and marks EOL. Example: "Hi there\nNew day" gives "  Hi ", then
            ' "there" (EOL), then "  New ", and the loop ends with "day" left over.
            Do
                intSpaceFound = strText.IndexOf(" ", intStartSearch)
                intCRFound = strText.IndexOf(Microsoft.VisualBasic.vbLf, intStartSearch)

                intEndWord = -1
                hasSpace = False
                boolCR = False

                If intCRFound = -1 Then
                    If intSpaceFound > 0 Then
                        intEndWord = intSpaceFound
                        hasSpace = True
                    End If
                ElseIf intSpaceFound = -1 Then
                    If intCRFound > 0 Then
                        intEndWord = intCRFound
                        boolCR = True
                    End If
                ElseIf intCRFound < intSpaceFound Then
                    intEndWord = intCRFound
                    boolCR = True
                ElseIf intSpaceFound < intCRFound Then
                    intEndWord = intSpaceFound
                    hasSpace = True
                End If

                ' intEndWord stays -1 when neither separator remains. That ends the loop and
                ' leaves the rest of the text for the final word.
                If intEndWord > 0 Then

                    If hasSpace Then
                        strWord = strText.Substring(intStartSearch, intEndWord - intStartSearch + 1)
                    Else
                        strWord = strText.Substring(intStartSearch, intEndWord - intStartSearch)
                    End If

                    strWord = strWord.Replace(Microsoft.VisualBasic.vbTab, "") 'FIX Tabs

                    cWord = New clsWord()
                    cWord.Style = DefaultFontStyle
                    cWord.Centered = Centered

                    If boolReadNext Then

                        ' The first word of the text and of each paragraph gets two leading spaces
                        ' as its indent, and MeasureWords counts those spaces in the width.
                        strWord = "  " & strWord

                    End If

                    boolReadNext = False

                    If boolCR Then
                        cWord.EOL = True
                        boolReadNext = True
                    ElseIf hasSpace Then
                        cWord.HasSpace = True
                    End If

                    ' Opening tags add their style to this word and, through DefaultFontStyle and
                    ' Centered, to the words after it.
                    If strWord.Contains("<") Or strWord.Contains(">") Then
                        If strWord.Contains("<B>") Then
                            cWord.Style = cWord.Style Or FontStyle.Bold
                            strWord = strWord.Replace("<B>", "")
                        End If

                        If strWord.Contains("<I>") Then
                            cWord.Style = cWord.Style Or FontStyle.Italic
                            strWord = strWord.Replace("<I>", "")
                        End If

                        If strWord.Contains("<U>") Then
                            cWord.Style = cWord.Style Or FontStyle.Underline
                            strWord = strWord.Replace("<U>", "")
                        End If

                        If strWord.Contains("<center>") Then
                            cWord.Centered = True
                            strWord = strWord.Replace("<center>", "")
                        End If

                        Centered = cWord.Centered
                        DefaultFontStyle = cWord.Style

                        ' Closing tags act only on later words: Xor flips the bit set by the
                        ' opening tag. In "<B>Hello</B> world", Hello is bold and world is
                        ' regular.
                        If strWord.Contains("</B>") Then
                            DefaultFontStyle = DefaultFontStyle Xor FontStyle.Bold
                            strWord = strWord.Replace("</B>", "")
                        End If

                        If strWord.Contains("</I>") Then
                            DefaultFontStyle = DefaultFontStyle Xor FontStyle.Italic
                            strWord = strWord.Replace("</I>", "")
                        End If

                        If strWord.Contains("</U>") Then
                            DefaultFontStyle = DefaultFontStyle Xor FontStyle.Underline
                            strWord = strWord.Replace("</U>", "")
                        End If

                        If strWord.Contains("</center>") Then
                            Centered = False
                            strWord = strWord.Replace("</center>", "")
                        End If

                    End If

                    ' Trimming removes the indent and trailing space from a word ending in a
                    ' hyphen, and HasDash records the dash.
                    If strWord.Trim.EndsWith("-") Then
                        strWord = Trim(strWord)
                        cWord.HasDash = True
                    End If

                    cWord.Word = strWord
                    colWords.Add(cWord)

                    ' Moves past the separator so the next search starts on the following word.
                    intStartSearch = intEndWord + 1

                End If

            Loop While intEndWord <> -1

            ' The text after the last separator becomes the final word, with no indent and no EOL
            ' flag. Empty input still yields one empty word.
            strWord = strText.Substring(intStartSearch)
            cWord = New clsWord()
            cWord.Style = DefaultFontStyle
            cWord.Centered = Centered
            cWord.Word = strWord
            colWords.Add(cWord)

            Return True

        Catch ex As Exception
            ' FinishedReindex is raised here only on failure; on success, Reflow raises it after
            ' layout.
            RaiseEvent FinishedReindex(PageCount)
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try

    End Function

    Private Sub RemoveSequentialPageNumbers()
        Dim prevWord As Integer = Nothing
        Dim prevPageNumStartOfPageLoc As Integer = Nothing
        Dim word As clsWord

        Try

            For i As Integer = colWords.Count To 1 Step -1
                word = colWords(i)
                If IsNumeric(word.Word) Then
                    Select Case CInt(word.Word)
                        Case prevWord - 1
                            'Ignore prevWord page number reference

                            If prevPageNumStartOfPageLoc > 0 Then colWords(prevPageNumStartOfPageLoc).SetToBlank()

                            prevPageNumStartOfPageLoc = i

                        Case Else

                    End Select
                    prevWord = CInt(word.Word)
                End If
            Next

            If prevPageNumStartOfPageLoc > 0 Then colWords(prevPageNumStartOfPageLoc).SetToBlank()

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' The short overloads replace one setting and reuse the stored others. This font overload also
    ''' forces remeasuring, since the main Reflow compares only the font's name and size.
    ''' </summary>
    Public Function Reflow(ByVal PageFont As Font, ByVal Justify As Boolean) As Boolean
        mvarForceRemeasure = True
        Return Reflow(PageFont, mvarPageSize, mvarBorders, mvarSentenceSpacingPercent, Justify)
    End Function

    Public Function Reflow(ByVal PageSize As SizeF, ByVal Justify As Boolean) As Boolean
        Return Reflow(mvarRFont, PageSize, mvarBorders, mvarSentenceSpacingPercent, Justify)
    End Function

    Public Function Reflow(ByVal Borders As clsBorders, ByVal Justify As Boolean) As Boolean
        Return Reflow(mvarRFont, mvarPageSize, Borders, mvarSentenceSpacingPercent, Justify)
    End Function

    Public Function Reflow(ByVal SentenceSpacingPercent As Integer, ByVal Justify As Boolean) As Boolean
        Return Reflow(mvarRFont, mvarPageSize, mvarBorders, SentenceSpacingPercent, Justify)
    End Function

    Public Function Reflow(ByVal PageFont As Font, ByVal PageSize As SizeF, ByVal cBorders As clsBorders, ByVal SentenceSpacingPercent As Single, ByVal Justify As Boolean) As Boolean
        Dim forceRemeasure As Boolean

        SetSentenceSpacing(SentenceSpacingPercent)

        Try
            colPages.Clear()
            mvarPageSize = New SizeF(PageSize)
            mvarBorders = New clsBorders(cBorders)
            ' The usable line width is the page width minus mvarBorders.Width.
            mvarMaxSentenceLength = PageSize.Width - mvarBorders.Width

            Console.WriteLine("Max Sentence: " & mvarMaxSentenceLength)

            ' With no words, nothing is laid out and colPages stays empty.
            If colWords.Count = 0 Then Return False

            Dim extraSpacePerLine As Single
            Dim linesPerPage As Integer
            Dim inLine As Boolean
            Dim SpaceWidth As Single
            Dim cPage As clsPage
            Dim cSentence As clsSentence
            Dim cWord As clsWord

            RaiseEvent StartedReindex()

            ' Line height is 1.9 times the font size in points, enlarged by the spacing percent:
            ' 12 pt at 10% gives 22.8 + 2.28 = 25.08.
            mvarLineHeight = PageFont.SizeInPoints * 1.9
            extraSpacePerLine = mvarLineHeight / 100 * mvarSentenceSpacingPercent
            mvarLineHeight += extraSpacePerLine

            If mvarLineHeight = 0 Then Return False

            ' One line is held back, and the Single result is rounded, not truncated, into the
            ' Integer. Height 792 with border height 72 and line height 25.08 gives 720 / 25.08 -
            ' 1 = 27.7, stored as 28.
            linesPerPage = (PageSize.Height - mvarBorders.Height) / mvarLineHeight - 1

            Console.WriteLine("Lines per page: " & linesPerPage)

            ' Only the font's name and size are compared, so a style change alone does not trigger
            ' remeasuring; otherwise the earlier widths are reused.
            If mvarRFont Is Nothing Then
                forceRemeasure = True
            ElseIf mvarForceRemeasure Then
                forceRemeasure = True
            ElseIf PageFont.Name <> mvarRFont.Name Or PageFont.SizeInPoints <> mvarRFont.SizeInPoints Then
                forceRemeasure = True
            End If

            If forceRemeasure Then
                Console.WriteLine("Measuring words")
                RaiseEvent ProgressString("Measuring words")
                mvarRFont = New Font(PageFont, FontStyle.Regular)
                If Not MeasureWords() Then Throw New Exception("Error in Measurewords")
            End If

            ' SpaceWidth is used both in the line-width tolerance and in TrimLastWord at the end
            ' of each paragraph.
            SpaceWidth = TextRenderer.MeasureText(" ", mvarRFont).Width
            cSentence = New clsSentence()
            ' Layout starts with one page holding one empty line.
            cPage = AddPage()
            cPage.Add(cSentence)

            Console.WriteLine("Creating sentences and pages")
            RaiseEvent ProgressString("Creating sentences and pages")

            For Each cWord In colWords

                Dim wordMeasure As Single = cWord.Width
                Dim wordStyle As FontStyle = cWord.Style

                ' A word starts a new line when adding it would push the line past the usable
                ' width plus one space, with 5% leeway: width 468 and space 4 give a limit of
                ' 495.6. That new line goes on a new page when the current page already has
                ' linesPerPage lines.
                If wordMeasure + cSentence.Width > (mvarMaxSentenceLength + SpaceWidth) * 1.05 Then
                    cSentence = New clsSentence()
                    If cPage.SentenceCount >= linesPerPage Then cPage = AddPage() 'New page cause sentence too wide
                    cPage.Add(cSentence)
                End If

                cSentence.Add(cWord)

                ' A line made up of a scene-break marker such as "*" or "* * *" is centered.
                If cSentence.colWords.Count = 2 AndAlso cSentence.Sentence.Contains("*") AndAlso (cSentence.Sentence.Trim = "*" Or cSentence.Sentence.Trim = "* * *") Then
                    cSentence.Centered = True
                End If

                If cWord.EOL Then 'New paragraph

                    cSentence.EOP = True
                    cSentence.TrimLastWord(SpaceWidth)
                    inLine = False

                    ' A short paragraph containing Chapter is treated as a heading; inLine is
                    ' reset for every paragraph.
                    If cSentence.Sentence.Contains("Chapter") Or cSentence.Sentence.Contains("CHAPTER") Then
                        inLine = True
                    End If

                    If inLine AndAlso cSentence.colWords.Count < 4 Then
                        'Too many words, likely an inline chapter reference rather than an actual Title
                        'Move to new page for title

                        'Move previous page sentence to next page
                        cPage.RemoveLastSentence()
                        ' The heading line is already on the page, so it is removed first. A new
                        ' page is started only if other lines remain, so a heading never shares a
                        ' page with earlier text.
                        If cPage.SentenceCount > 0 Then cPage = AddPage()

                        'Insert space before chapter title
                        AddBlankLine(cPage)
                        AddBlankLine(cPage)
                        AddBlankLine(cPage)
                        AddBlankLine(cPage)

                        'Add chapter title
                        For Each w As clsWord In cSentence
                            ' Heading words lose their indent and tag style and become bold.
                            w.Style = FontStyle.Bold
                            w.Word = w.Word.Trim
                        Next

                        cSentence.Centered = True
                        cPage.Add(cSentence)

                        AddBlankLine(cPage)
                        AddBlankLine(cPage)

                    End If

                    'Start new Sentence
                    cSentence = New clsSentence()
                    ' Each paragraph that follows an EOL starts as an indented line, on a new page
                    ' if the current one is full.
                    cSentence.Indented = True
                    If cPage.SentenceCount >= linesPerPage Then cPage = AddPage()
                    cPage.Add(cSentence)

                End If

            Next

            RaiseEvent ProgressString("Paginating")

            ' Offsets can only be computed once every page is complete, because each page's
            ' CharLast builds on the one before it.
            RecalcPageLoc()

            RaiseEvent FinishedReindex(colPages.Count())

            Return True

        Catch ex As Exception
            RaiseEvent FinishedReindex(PageCount)
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try

    End Function

    Private Sub AddBlankLine(ByRef cPage As clsPage)

        ' A blank line is a paragraph-ending line holding one empty word. These lines are added
        ' without checking linesPerPage.
        Dim cWord As New clsWord("")
        Dim cSentence As New clsSentence
        cSentence.EOP = True
        cSentence.Add(cWord)
        cPage.Add(cSentence)

    End Sub

    Private Function AddPage() As clsPage
        Dim cPage As New clsPage

        colPages.Add(cPage)
        ' Each page's number equals its position in colPages, starting at 1.
        cPage.PageNum = PageCount

        RaiseEvent Progress(PageCount)

        Return cPage

    End Function

    Private Sub SplitSuperLongWords()
        Dim intWordsCount As Integer = colWords.Count()

        For i As Integer = 1 To intWordsCount
        Next
    End Sub

    Private Function MeasureWords() As Boolean

        Try
            mvarForceRemeasure = False
            Dim testFontStyle As FontStyle = FontStyle.Regular
            Dim testFont As Font = mvarRFont

            For Each cWord As clsWord In colWords
                ' A styled font is created only when a word's style differs from the previous
                ' word's, so runs of same-style words share one font. Each replaced styled font is
                ' disposed, but mvarRFont never is.
                If cWord.Style <> testFontStyle Then
                    testFontStyle = cWord.Style
                    If testFont IsNot mvarRFont Then testFont.Dispose()
                    testFont = New Font(mvarRFont, testFontStyle)
                End If

                ' TrimEnd leaves the trailing space out of the width, while the leading indent
                ' spaces are measured.
                cWord.Width = TextRenderer.MeasureText(cWord.Word.TrimEnd, testFont).Width
            Next

            If testFont IsNot mvarRFont Then testFont.Dispose()

            Return True

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        GetEnumerator = colPages.GetEnumerator
    End Function

    Private Sub SetSentenceSpacing(ByVal SentenceSpacingPercent As Single)
        ' Zero means the default of 10%. Other values are clamped to the range -50 to 250, so 300
        ' becomes 250 and -80 becomes -50.
        If SentenceSpacingPercent = 0 Then
            mvarSentenceSpacingPercent = 10
        ElseIf SentenceSpacingPercent < -50 Then
            mvarSentenceSpacingPercent = -50
        ElseIf SentenceSpacingPercent > 250 Then
            mvarSentenceSpacingPercent = 250
        Else
            mvarSentenceSpacingPercent = SentenceSpacingPercent
        End If

    End Sub

    Private Sub RecalcPageLoc()
        Dim llastPageEnd As Long

        For Each cPage As clsPage In colPages
            ' CharLast is the running total of page text lengths, including the newlines that
            ' clsPage.Text adds: pages of 100 and 80 characters get 100 and 180.
            llastPageEnd = llastPageEnd + cPage.Text().Length
            cPage.CharLast = llastPageEnd
        Next
    End Sub

    ReadOnly Property PageIndex(CharLoc As Long) As Integer
        Get
            Dim intPageNum As Integer = 0
            For Each cPage As clsPage In colPages
                intPageNum = intPageNum + 1
                ' Returns the first page whose CharLast reaches CharLoc, so offset 150 with the
                ' pages above gives 2. Past the end it returns the page count, and with no pages
                ' it returns 0.
                If cPage.CharLast >= CharLoc Then Exit For
            Next

            Return intPageNum
        End Get
    End Property

End Class
End Namespace
