' Builds one HTML document from the chosen chapters of a project, writes it to the output file and
' opens it. The constructor prepares the markup converter and resets the shared RTF object, then
' ExportToHTML loads the stylesheet, walks the picked chapter IDs in their stored order, writes a
' heading block for each chapter according to its title prefix and flags, and turns each exported
' scene into HTML in two steps: variable parsing, then markup conversion. Nothing is written when
' the project has no chapters or the output filename is empty.
Option Explicit On
Option Infer Off

Imports System.IO
Imports LibLorbeto
Imports LibLorbeto.Globals.modGlobals

Public Class clsExportToHTML
    Private cPreserve As LibYW7.clsPreserveHTM
    Private cMarkuptoHTML As clsMarkupToHTML

    Public Sub New()
        MyBase.New()
        cPreserve = New clsPreserveHTM
        cMarkuptoHTML = New clsMarkupToHTML
        ' Each new exporter replaces the global cRTF object, so any other code that reads cRTF
        ' sees this fresh instance afterwards.
        Globals.modGlobals.cRTF = New clsRTF
    End Sub

    Public Sub ExportToHTML(cProject As clsProject, cOpt As clsPickOpts)
        ' Variables are extracted once per export, and the same collection is passed to the
        ' parsing of every scene.
        Dim colVars As clsCollection(Of clsVar) = ExtractVars(cProject)

        If cProject.ChapterCount <> 0 Then
            Try
                Dim colChapterIDs As New clsCollection(Of Integer)

                ' The empty collection created above is replaced by the picked IDs, and the order
                ' of this collection decides the chapter order in the output.
                colChapterIDs = cOpt.colPickedChIDs
                Dim ssceneDivider As String = "<p class='centered'>" & cProject.HtmlSceneDivider & "</p>"
                Dim sFontTagOpen As String = "<font name='arial' size=+1>"
                Dim sEmptyLine As String = "<p class='justify'><i>&nbsp;</i></p>"

                Dim cCh As clsChapter
                Dim cScene As clsScene
                Dim i As Integer

                Dim sText As String

                Dim sCssFile As String
                Dim sCSS As String = My.Resources.CSSEbook
                ' The built-in CSS resource is the default; a project.css in the project folder
                ' replaces it. A read error is only logged, and the export goes on with whatever
                ' sCSS then holds.
                sCssFile = IO.Path.Combine(cProject.ProjectPath, "project.css")
                Try
                    If cFile.FileExists(sCssFile) Then
                        cFile.ReadAsciiForced(sCssFile, sCSS)
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

                Dim sLine As New System.Text.StringBuilder
                Dim sFinalText As String = ""

                ' With an empty filename nothing is built, written or opened.
                If cOpt.OutputFilename <> "" Then
                    sLine.AppendLine("<html><head>")
                    sLine.AppendLine(sCSS)
                    sLine.AppendLine("</head><body>")
                    sLine.AppendLine(sFontTagOpen)

                    ' -- go through all chapters and scenes
                    For Each iChID As Integer In colChapterIDs
                        ' Heading examples: "@#Notes" or SuppressChapterBreak gives no heading;
                        ' "@Interlude" or SuppressChapterTitle gives a single empty chapter
                        ' paragraph; "Chapter 1" gives nine blank paragraphs, the bold title and
                        ' four more blank paragraphs.
                        cCh = cProject.Chapters.ChapterByID(iChID)

                        ' For .ybhtm output every chapter is preceded by a "[pb]" marker, even one
                        ' whose heading is suppressed.
                        If cOpt.OutputFilename.ToLower.EndsWith(".ybhtm") Then sLine.AppendLine("[pb]")


                        ' -- check whether chapters starts with @# - if yes, do not print it
                        If Not (cCh.Title.StartsWith("@#") Or cCh.SuppressChapterBreak) Then
                            ' chapters starts with @ and has to be printed as <p class='chapter'>&nbsp;</b></p>    '
                            ' if it is - do not print title, but print blank paragraph            '
                            If cCh.Title.StartsWith("@") Or cCh.SuppressChapterTitle Then
                                ' if chapter starts with @ - print only tag for a new empty page
                                sLine.AppendLine("<p class='chapter'>&nbsp;</b></p>")
                            Else
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)

                                ' -- print ch title
                                If cCh.Title.Length > 0 Then
                                    ' The title is escaped through cHTML.TextToHtmlConst. An empty
                                    ' title leaves only the thirteen blank paragraphs.
                                    sLine.AppendLine("<p class='chapter'><b>" & cHTML.TextToHtmlConst(cCh.Title) & "</b></p>")
                                End If

                                ' -- print couple of empty lines after chapter
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                                sLine.AppendLine(sEmptyLine)
                            End If
                        End If                          ' -- until here all what is inside "If Not cCh.Title.StartsWith("@#")"
                        ' Scenes are addressed by a 1-based index within the chapter.
                        For i = 1 To cCh.SceneCount
                            If cOpt.WithUnused Or Not cProject.SceneByChIDAndIndex(cCh.ID, i).Unused Then
                                cScene = cProject.SceneByChIDAndIndex(cCh.ID, i)
                                Try
                                    ' The Unused test is repeated on the fetched scene, and a
                                    ' scene flagged ExportCondSpecific is exported only when
                                    ' ExportWhenHTML is also set.
                                    If (Not cScene.Unused Or cOpt.WithUnused) AndAlso (Not cScene.ExportCondSpecific Or cScene.ExportWhenHTML) Then
                                        sText = MarkupWithParsedVars(cProject, cScene, New clsCollection(Of String), eFinalExportType.Html, ssceneDivider, colVars)
                                        ' The scene body is converted with False, while the
                                        ' description below is converted with True.
                                        sFinalText = Me.cMarkuptoHTML.MarkupToHTMLExport(sText, False)
                                        ' Summaries are written before the content only when
                                        ' SaveSummaries is on and the description is not empty.
                                        If cOpt.SaveSummaries And cScene.DescText.Length > 0 Then
                                            sLine.AppendLine("Description: " & Me.cMarkuptoHTML.MarkupToHTMLExport(cScene.DescText, True))
                                            sLine.AppendLine(sEmptyLine)
                                            sLine.AppendLine("Content:")
                                            sLine.AppendLine(sEmptyLine)
                                        End If
                                        sLine.AppendLine(sFinalText)
                                        sLine.AppendLine("")

                                        ' -- add scene divider
                                        If i < cCh.SceneCount Then
                                            Dim cScene2 As clsScene
                                            cScene2 = cProject.SceneByID(cCh.SceneIDByIndex(i))
                                            If (Not cScene2.Unused Or cOpt.WithUnused) AndAlso (Not cScene2.ExportCondSpecific Or cScene2.ExportWhenHTML) Then
                                                sLine.AppendLine(ssceneDivider)
                                                sLine.AppendLine("")
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' A failing scene is logged and left out, and the loop goes on
                                    ' with the next scene.
                                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                                End Try
                            End If
                        Next i
                    Next

                    sLine.AppendLine("</font>")
                    sLine.AppendLine("</body></html>")
                    cFile.WriteAsciiForced(cOpt.OutputFilename, sLine.ToString)
                    ' The file is written first and then opened with RunFile.
                    cFile.RunFile(cOpt.OutputFilename)
                End If
            Catch ex As Exception
                ' Errors from outside the per-scene block reach the caller.
                Throw ex
            End Try
        End If
    End Sub
End Class
