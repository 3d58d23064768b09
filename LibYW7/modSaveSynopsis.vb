' Writes Auto_Synopsis.txt in the project path. For each picked chapter it lists the title and
' each included scene's description, numbered chapter.scene, with an indented * * * divider
' between consecutive included scenes. Returns the file path, or an empty string when the project
' has no chapters or the write fails.
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Module modSaveSynopsis

    Public Function SaveSynopsis(cProject As clsProject, cOpt As clsPickOpts) As String
        Dim intNumber As Integer
        Try
            If cProject.ChapterCount = 0 Then
                Return ""
            End If

            Dim strTextFile As String = "Auto_Synopsis.txt"

            strTextFile = IO.Path.Combine(cProject.ProjectPath(), strTextFile)

            Dim sb As New StringBuilder

            sb.AppendLine(cProject.Title & " synopsis")
            sb.AppendLine("")

            For Each intCh As Integer In cOpt.colPickedChIDs
                Dim cCh As clsChapter = cProject.ChapterByID(intCh)
                ' Chapter numbers count every picked chapter in order, and scene numbers are the
                ' scene's position, so skipping an unused scene leaves a gap; the third scene of
                ' the second chapter is 2.3.
                intNumber += 1

                sb.AppendLine("")
                sb.AppendLine(cCh.Title)
                sb.AppendLine("")

                For C As Integer = 1 To cCh.SceneCount
                    Dim cSc As clsScene = cProject.SceneByID(cCh.SceneIDByIndex(C))

                    If cOpt.WithUnused Or cSc.Unused = False Then
                        sb.AppendLine("  " & intNumber & "." & C & " " & cSc.DescText)

                        If C < cCh.SceneCount Then
                            Dim cNextSc As clsScene = cProject.SceneByID(cCh.SceneIDByIndex(C + 1))

                            ' The divider is written only when the next scene will also be
                            ' written.
                            If cOpt.WithUnused Or cNextSc.Unused = False Then
                                sb.AppendLine("")
                                sb.AppendLine(CompatStd.Space(40) & "* * *")
                                sb.AppendLine("")
                            End If
                        End If
                    End If
                Next
            Next

            If cFile.WriteUnicodeForced(strTextFile, sb.ToString) Then
                Return strTextFile
            Else
                Return ""
            End If

        Catch ex As Exception
            Throw ex

        End Try

    End Function


End Module
