Imports LibLorbeto.Globals.modGlobals

Public Module modExportProjectToText
    ''' <summary>
    ''' Picks every chapter in project order.
    ''' </summary>
    Public Function ProjectAsText(ByVal P As clsProject, ByVal SaveSummaries As Boolean, ByVal SaveUnused As Boolean, ByVal SaveComments As Boolean) As String
        ' WithUnused controls both unused scenes and chapters that are not regular, so one flag
        ' governs both levels.
        Dim cOpts As New clsPickOpts
        cOpts.SaveSummaries = SaveSummaries
        cOpts.WithUnused = SaveUnused
        cOpts.SaveComments = SaveComments

        For Each ch As clsChapter In P.Chapters
            ' IDs are added with empty keys in project chapter order, and the other overload
            ' writes them in that order.
            cOpts.colPickedChIDs.Add(ch.ID, "")
        Next

        Return ProjectAsText(P, cOpts)
    End Function
    Public Function ProjectAsText(ByVal P As clsProject, ByVal cOpt As clsPickOpts) As String
        Try
            Dim sb As New System.Text.StringBuilder
            Dim str As String
            Dim SceneID As Int32
            Dim ch As clsChapter
            Dim sc As clsScene
            ' Chapters are written in the order of colPickedChIDs.
            For Each intChapterID In cOpt.colPickedChIDs
                ch = P.ChapterByID(intChapterID)
                ' Chapters that are not regular are written only when WithUnused is set.
                If ch.RegularChapter() Or cOpt.WithUnused Then
                    ' Each chapter header is two blank lines, a [PB] marker, six blank lines, the
                    ' title line, then three blank lines.
                    sb.AppendLine("")
                    sb.AppendLine("")
                    sb.AppendLine("[PB]")
                    sb.AppendLine("")
                    sb.AppendLine("")
                    sb.AppendLine("")
                    sb.AppendLine("")
                    sb.AppendLine("")
                    sb.AppendLine("")
                    ' A chapter titled "Arrival" gives the line "[center]*Arrival*".
                    sb.AppendLine("[center]" & "*" & ch.Title & "*")
                    sb.AppendLine("")
                    sb.AppendLine("")
                    sb.AppendLine("")

                    ' Scene indexes are 1-based, so a chapter with SceneCount 0 writes only its
                    ' header.
                    For y As Int32 = 1 To ch.SceneCount
                        SceneID = ch.SceneIDByIndex(y)
                        sc = P.SceneByID(SceneID)
                        ' A scene is skipped when ExportCondSpecific is set and ExportWhenText is
                        ' not, even when WithUnused is set.
                        If Not (sc.ExportCondSpecific And Not sc.ExportWhenText) Then
                            If cOpt.WithUnused Or (Not sc.Unused) Then

                                ' With summaries on, the scene title and description come before
                                ' the scene text, each followed by blank lines.
                                If cOpt.SaveSummaries = True Then
                                    sb.AppendLine(sc.Title)
                                    sb.AppendLine("")
                                    sb.AppendLine(sc.DescText)
                                    sb.AppendLine("")
                                    sb.AppendLine("")
                                End If


                                str = sc.PlainText
                                If cOpt.SaveComments = False Then
                                    str = cXML.StripBetweenTagsF(str, "/*", "*/")
                                End If
                                sb.AppendLine(str)


                                sb.AppendLine("")
                                'Do not insert a divider if unused sscese follow and are not exported
                                If y < (ch.SceneCount) Then
                                    ' The divider "[c]* * *" goes only between scenes, never after
                                    ' the last one, and the check reads only the Unused flag of
                                    ' the scene at index y + 1.
                                    If cOpt.WithUnused Or Not P.SceneByChIDAndIndex(ch.ID, y + 1).Unused Then
                                        sb.AppendLine("[c]* * *")
                                        sb.AppendLine("")
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            '---------------
            Return sb.ToString
        Catch ex As Exception
            ' A bare Throw passes the exception to the caller with its original stack trace.
            Throw
        End Try
    End Function
End Module
