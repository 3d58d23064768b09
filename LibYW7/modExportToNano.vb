' Writes the project's chapter text with ASCII letters masked, lowercase to n and uppercase to N,
' and underscores turned into spaces, so word lengths and punctuation remain. Unused chapters and
' scenes are skipped unless cOpts.WithUnused is set, and the output goes to Exported Nano Text.txt
' in the project path.
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Module modExportToNano

    Public Sub ExportNano(cProject As clsProject, cOpts As clsPickOpts)
        Try

            Dim intScene As Integer
            Dim intSceneID As Integer
            Dim strText As String

            Dim cRegexLower As New System.Text.RegularExpressions.Regex("[a-z]")
            Dim cRegexUpper As New System.Text.RegularExpressions.Regex("[A-Z]")

            Dim strFileBase As String = IO.Path.Combine(cProject.ProjectPath, "Exported Nano Text.txt")
            Dim sb As New StringBuilder

            For Each cCh In AllChapters(cProject)
                If cOpts.WithUnused Or cCh.Unused = False Then
                    strText = ""

                    For intScene = 1 To cCh.SceneCount
                        intSceneID = cCh.SceneIDByIndex(intScene)

                        If cOpts.WithUnused Or cProject.SceneByID(intSceneID).Unused = False Then
                            strText &= cProject.SceneByID(intSceneID).PlainText & vbCrLf
                        End If
                    Next

                    ' Example: "Hi_there!" becomes "Nn nnnnn!". Accented letters fall outside a-z
                    ' and A-Z and are left as they are.
                    strText = cRegexLower.Replace(strText, "n")
                    strText = cRegexUpper.Replace(strText, "N")
                    strText = CompatStd.Replace(strText, "_", " ")

                    sb.AppendLine(strText)

                End If

            Next

            cFile.WriteUnicodeForced(strFileBase, sb.ToString)

            cSubs.NormalMouse()

            ' Completion is reported by throwing an exception carrying the saved path, so every
            ' call that reaches here ends in an exception.
            Throw New Exception("Your Nano-obfuscated file has been saved to " & strFileBase)

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

End Module
