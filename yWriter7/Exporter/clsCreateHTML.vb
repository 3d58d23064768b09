' Builds a whole HTML page in memory and writes it with cFile.WriteUnicodeForced. The head
' resource gets its charset text swapped, a title placeholder, the CSS and the opening body tag;
' each record then adds its chapter opening and every scene with its divider, and closing tags end
' the page. Any failure while building is logged and yields "", which ExportHTML treats as
' failure.
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibYW7

Namespace Exporter

    Public Class clsCreateHTML

        Const DocumentType As LibYW7.eGenerateType = LibYW7.eGenerateType.html

        Private Function CreateHTML(OutputRecords As List(Of clsOutputRecord), HTMLEncoding As String, CSS As String, HtmlHEAD As String) As String
            Try
                ' The first record alone supplies book title and author for the page title; an
                ' empty list throws here and ends in the catch.
                Dim M As clsOutputRecord = OutputRecords(0)
                Dim HTML As String
                Dim SectionBreak As String
                Dim strSectionBreak As String = "<p class='justify'><i>&nbsp;</i></p>"
                Dim DB As New System.Text.StringBuilder
                Dim strHead As String
                Dim HTMLTail As String
                Dim MarkerTitle As String = "@@#$TITLE$#@@"
                strHead = HtmlHEAD & vbCrLf

                If HTMLEncoding <> "" Then
                    ' Every literal "utf-8" in the head is replaced; ExportHTML passes "utf-8"
                    ' itself, so its head text is unchanged.
                    strHead = Replace(strHead, "utf-8", HTMLEncoding)
                End If
                strHead = strHead & "<title>" & MarkerTitle & "</title>" & vbCrLf
                strHead = strHead & CSS & vbCrLf
                strHead &= "</head>" & vbCrLf

                strHead &= "<body>" & vbCrLf

                HTMLTail = "</body>" & vbCrLf

                HTMLTail = HTMLTail & "</html>" & vbCrLf

                ' Title and author pass through cHtml.TextToHtmlConst before taking the place of
                ' the marker in the head.
                DB.Append(Replace(strHead, MarkerTitle, cHtml.TextToHtmlConst(M.BookTitle) & " by " & cHtml.TextToHtmlConst(M.AuthorName)))

                For Each Record As clsOutputRecord In OutputRecords
                    Dim StrChapterTitle As String

                    StrChapterTitle = Record.ChapterTitle

                    ' "@#" titles or SuppressBreak add nothing, other "@" titles or SuppressTitle
                    ' add only a chapter marker paragraph, and any other record gets nine spacer
                    ' paragraphs, its title when non-empty, and four more spacers. The "@#" test
                    ' must stay first because such titles also start with "@".
                    If StrChapterTitle.StartsWith("@#") OrElse Record.SuppressBreak Then
                        ' Skip anything which should not be in the export
                    ElseIf StrChapterTitle.StartsWith("@") OrElse Record.SuppressTitle Then
                        ' Add special chapter mark needed for Vellum
                        DB.AppendLine("<p class='chapter'>&nbsp;</b></p>")
                    Else
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)

                        If StrChapterTitle.Length > 0 Then
                            ' We have a chapter title - add it
                            DB.AppendLine("<p class='chapter'><b>" & cHtml.TextToHtmlConst(StrChapterTitle) & "</b></p>")
                        End If

                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                        DB.AppendLine(strSectionBreak)
                    End If

                    ' Scenes follow whichever opening was chosen, so a record whose opening was
                    ' skipped still has its scenes written.
                    For SceneCount As Integer = 0 To Record.Content.Count - 1
                        ' Append a section break after each Scene.
                        SectionBreak = Record.SceneDivider(DocumentType, SceneCount)
                        Dim SceneRecord As clsContentRecord = Record.Content(SceneCount)
                        DB.AppendLine(SceneRecord.CurrentContent)
                        DB.AppendLine(SectionBreak)
                    Next
                Next
                DB.Append(HTMLTail)

                HTML = DB.ToString
                Return HTML
            Catch ex As Exception
                ' Continue flow - no HTML is created because of the error.
                ErrorLog.Add(System.Reflection.MethodBase.GetCurrentMethod().Name & ":" & ex.Message)
                Return ""
            End Try
        End Function

        Public Function ExportHTML(OutputRecords As List(Of clsOutputRecord), CurrentRecipe As clsRecipe, OutputFile As String) As Boolean
            If OutputRecords.Count = 0 Then
                LogNoRecords(OutputFile)
                Return False
            End If
            Dim HTML As String = CreateHTML(OutputRecords, "utf-8", My.Resources.CSSEbook, My.Resources.HtmlHead)
            ' An empty result means CreateHTML already logged an error, so no file is written.
            If HTML = "" Then Return False

            cFile.WriteUnicodeForced(OutputFile, HTML)
            Return True

        End Function

    End Class
End Namespace
