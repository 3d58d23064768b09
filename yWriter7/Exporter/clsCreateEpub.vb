' Turns output records into an epub: each record with content becomes one part, numbered ID1, ID2
' and so on, holding a chapter-title marker line, then each scene's trimmed text and trimmed
' divider. NewEpub.Create then writes the file with the recipe's CSS and the metadata from its
' EpubRecipe. Scene links are checked before a scene is added; a disallowed link shows a message
' box and throws, and ExportEpub logs and rethrows it rather than returning False.
Imports System.Text.RegularExpressions
Imports LibLorbeto.Epub
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbetoWin.Globals
Imports LibYW7

Namespace Exporter

    Public Class clsCreateEpub
        Const DocumentType As LibYW7.eGenerateType = LibYW7.eGenerateType.html

        Public Function ExportEpub(OutputRecords As List(Of clsOutputRecord), CurrentRecipe As clsRecipe, OutputFile As String) As Boolean
            Try
                Dim NewEpub As New LibLorbeto.Epub.clsCreateEpub
                Dim WholeChapter As New Text.StringBuilder
                Dim strSectionBreak As String
                Dim strImagePathB As String
                Dim Billet As LibYW7.clsEpubRecipe

                ' These guards return False without any log entry.
                If OutputRecords Is Nothing OrElse OutputRecords.Count = 0 Then Return False
                If CurrentRecipe Is Nothing Then Return False
                If CurrentRecipe.EpubRecipe Is Nothing Then Return False

                Dim CSS As String = CurrentRecipe.CSS
                If CSS.Length = 0 Then CSS = My.Resources.CSSEbook
                ' Strip wrapping <style> tags if present
                If CSS.Contains("<style") Then
                    ' Only the body of the first style element is kept, e.g. "<style
                    ' type='text/css'>p{}</style>" gives "p{}"; if the closing tag is missing or
                    ' precedes the opening ">", CSS stays as it was.
                    Dim strIdx As Integer = CSS.IndexOf("<style")
                    Dim bodyStart As Integer = CSS.IndexOf(">", strIdx)
                    Dim strEndIdx As Integer = CSS.IndexOf("</style>", StringComparison.OrdinalIgnoreCase)

                    If bodyStart > -1 AndAlso strEndIdx > bodyStart Then
                        CSS = CSS.Substring(bodyStart + 1, strEndIdx - (bodyStart + 1))
                    End If
                End If

                If String.IsNullOrEmpty(OutputFile) Then Return False

                strImagePathB = ""
                Billet = CurrentRecipe.EpubRecipe
                Dim MarkerChapterContentTitle As String = "@ChapterContentTitle@"
                Dim strChapterNumber As Integer = 0
                Dim sbOneLineTitle As New StringBuilder

                For Each Record As clsOutputRecord In OutputRecords
                    If Record.Content IsNot Nothing Then
                        ' Start every chapter with the chapter title marker.
                        sbOneLineTitle.Clear()
                        sbOneLineTitle.AppendLine(MarkerChapterContentTitle)

                        ' An embedded title wins; otherwise the chapter title is used unless
                        ' suppressed, else "". The part is kept out of the table of contents when
                        ' the title is suppressed or embedded, and counts as embedded only when
                        ' that title is non-blank and EmbeddedChapterTitleRemoved is set.
                        Dim strChapterTitle = If(Record.EmbeddedChapterTitle <> "", Record.EmbeddedChapterTitle,
                                                 If(Record.SuppressTitle = False, Record.SourceChapter.Title, ""))
                        Dim suppressTOC As Boolean = Record.SuppressTitle OrElse Record.EmbeddedChapterTitle <> ""
                        Dim chapterIsEmbedded As Boolean = Record.EmbeddedChapterTitle.Trim().Length > 0 AndAlso Record.EmbeddedChapterTitleRemoved

                        Dim epubChapter As LibLorbeto.Epub.clsEpubChapter
                        Dim chapterTitle As String

                        ' Append a section break after each Scene.
                        For SceneCount As Integer = 0 To Record.Content.Count - 1
                            strSectionBreak = Record.SceneDivider(DocumentType, SceneCount)
                            Dim SceneRecord As clsContentRecord = Record.Content(SceneCount)
                            If SceneRecord IsNot Nothing Then
                                Dim strText As String = SceneRecord.CurrentContent
                                ValidateURLS(strText, CurrentRecipe.ActiveTag, SceneRecord.SourceScene)
                                sbOneLineTitle.AppendLine(strText.Trim)
                                sbOneLineTitle.AppendLine(strSectionBreak.Trim)
                            End If
                        Next
                        ' Only records with content are counted, so part IDs stay consecutive when
                        ' some records are skipped.
                        strChapterNumber += 1
                        WholeChapter.Append("Part " & strChapterNumber & " " & sbOneLineTitle.ToString)

                        chapterTitle = Record.SourceProjectRecord.Project.BookShortCode
                        ' The project's BookShortCode and the embedded flag go to AddPart with the
                        ' title, body and TOC flag; the returned chapter then gets its narrative
                        ' flag.
                        epubChapter = NewEpub.AddPart("ID" & strChapterNumber, strImagePathB, strChapterTitle, sbOneLineTitle.ToString, suppressTOC, chapterTitle, chapterIsEmbedded)
                        AddAdditionalFields(Record, epubChapter)
                    End If
                Next
                ' Created relative to the folder holding the project file, with language fixed as
                ' "en" and the remaining metadata taken from the epub recipe.
                NewEpub.Create(cFile.PathOnly(CurrentRecipe.SourceProject.ProjectPath()), OutputFile, CSS,
                               CurrentRecipe.SourceProject.Title, "en",
                               Billet.ISBN, Billet.AuthorSort, Billet.Author, Billet.CoverFile, Billet.Blurb,
                               Billet.Publisher, Billet.PubDate_ISO8601, Billet.BookTags)

                Return True
            Catch ex As Exception
                ErrorLog.Add(System.Reflection.MethodBase.GetCurrentMethod().Name & ":" & ex.Message)
                ' Rethrows after logging, so callers must catch, including the exception raised
                ' for a disallowed link.
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Marks the part as narrative or not by asking modFrontAndBackmatter about the record's
        ''' chapter ID within its project.
        ''' </summary>
        Private Sub AddAdditionalFields(O As clsOutputRecord, EC As clsEpubChapter)
            EC.NarrativeContent = modFrontAndBackmatter.ChapterIsInNarrative(O.SourceProjectRecord.Project, O.SourceChapter.ID)
        End Sub

        ''' <summary>
        ''' Checking runs only when RegName equals one specific value; for any other name, a blank
        ''' active tag or blank content, every link passes.
        ''' </summary>
        Private Function ValidateURLS(sceneContent As String, activeTag As String, S As LibYW7.clsScene) As Boolean
            Try
                If RegName <> "Sample Author" Then Return True
                ' Check for empty/null inputs
                Dim targetVendor As String = activeTag.Trim().ToLower()
                If String.IsNullOrEmpty(targetVendor) OrElse String.IsNullOrWhiteSpace(sceneContent) Then
                    Return True
                End If

                ' Process each href attribute or URL found
                Dim hrefMatches = Regex.Matches(sceneContent, "(?:href=[""']?|https?://)[^\s""'>]+", RegexOptions.IgnoreCase)
                ' Each match is an href value or an http(s) URL, cut at whitespace, a quote or
                ' ">". A link holding a vendor's domain fragment is allowed only when the trimmed,
                ' lower-cased tag names that vendor (one vendor accepts two tags); the first
                ' mismatch raises.
                For Each match As Match In hrefMatches
                    Dim url = match.Value
                    Dim containsKoboLink = url.IndexOf("kobo.co", StringComparison.OrdinalIgnoreCase) >= 0
                    Dim containsAmazonLink = url.IndexOf("amazon.co", StringComparison.OrdinalIgnoreCase) >= 0
                    Dim containsGoogleLink = url.IndexOf("google.co", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                                              url.IndexOf("play.google", StringComparison.OrdinalIgnoreCase) >= 0

                    If containsKoboLink AndAlso targetVendor <> "rakuten" AndAlso targetVendor <> "kobo" Then
                        RaiseValidationError(S, url, "Kobo links are not permitted for this export tag.")
                        Return False
                    End If
                    If containsAmazonLink AndAlso targetVendor <> "kindle" Then
                        RaiseValidationError(S, url, "Kindle/Amazon links are not permitted for this export tag.")
                        Return False
                    End If
                    If containsGoogleLink AndAlso targetVendor <> "google" Then
                        RaiseValidationError(S, url, "Google Play links are not permitted for this export tag.")
                        Return False
                    End If
                Next

                Return True
            Catch ex As Exception
                Throw
            End Try
        End Function


        ''' <summary>
        ''' Shows a modal error box naming the scene title, ID, URL and reason, then always throws
        ''' InvalidOperationException with the same text, so it never returns to its caller.
        ''' </summary>
        Private Sub RaiseValidationError(S As LibYW7.clsScene, url As String, reason As String)
            Dim errorMessage As String = $"URL validation error in Scene '{S.Title}' (ID: {S.ID}):" & vbCrLf &
                                         $"Found URL: '{url}'" & vbCrLf &
                                         reason

            ' Show error message to the user
            System.Windows.Forms.MessageBox.Show(errorMessage, "Export Error - Invalid Link",
                                                 System.Windows.Forms.MessageBoxButtons.OK,
                                                 System.Windows.Forms.MessageBoxIcon.Error)

            ' Throw exception to stop further processing
            Throw New InvalidOperationException(errorMessage)
        End Sub
    End Class
End Namespace
