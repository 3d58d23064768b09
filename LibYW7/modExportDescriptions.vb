' Writes a plain-text list of the picked chapters' titles and, beneath each, its scenes' titles to
' Auto_Descriptions.txt in the project's export folder, returning that path. Chapters and scenes
' marked unused are left out unless cOpt.WithUnused is set.
Imports System.Reflection
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Globals

Public Module modExportDescriptions

    Public Function ExportDescriptionsByChapter(cProject As clsProject, cOpt As clsPickOpts) As String
        Dim strReply As String = ""

        Try
            ' An empty project is an error rather than an empty file.
            If cProject.ChapterCount = 0 Then
                Throw New Exception("No chapters in project")
            Else
                Dim strTitle As String
                Dim strFile As String = IO.Path.Combine(cProject.ExportFolder, "Auto_Descriptions.txt")
                Dim sb As New StringBuilder

                ' AppendLine adds its own line break after the two vbCrLf, leaving two blank lines
                ' below the title.
                sb.AppendLine(cProject.Title & vbCrLf & vbCrLf)

                For Each intCH As Integer In cOpt.colPickedChIDs
                    Dim cCh As clsChapter = cProject.ChapterByID(intCH)

                    If cOpt.WithUnused Or cCh.Unused = False Then
                        strTitle = cCh.Title
                        sb.AppendLine(strTitle & vbCrLf)

                        For C As Integer = 1 To cCh.SceneCount
                            Dim cSc As clsScene = cProject.SceneByChIDAndIndex(cCh.ID, C)

                            If cOpt.WithUnused Or cSc.Unused = False Then
                                strTitle = cSc.Title
                                strTitle = cText.RemoveCRLFFromEndF(strTitle)
                                sb.AppendLine(strTitle & vbCrLf)
                            End If
                        Next

                    End If

                Next

                ' A failed write becomes an exception, so the function either returns the file
                ' path or throws; the empty initial value is never returned.
                If cFile.WriteUnicodeForced(strFile, sb.ToString) Then
                    strReply = strFile
                Else
                    Throw New Exception("Unable to write " & strFile)
                End If

            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Throw ex
        End Try

        Return strReply

    End Function
End Module
