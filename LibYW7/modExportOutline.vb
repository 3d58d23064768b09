' Writes every chapter and scene, whatever their unused flags, as [chapter] and [scene] lines
' followed by each scene's description into auto_outline.txt in the project path, then opens the
' file.
Imports System.Reflection
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Globals

Public Module modExportOutline

    Public Sub ExportOutline(cProject As clsProject)
        Dim sbHelp As New StringBuilder
        Dim strFullPathSaveAs As String
        Dim cCh As clsChapter
        Dim cSc As clsScene

        strFullPathSaveAs = IO.Path.Combine(cProject.ProjectPath, "auto_outline.txt")
        Try

            For Each cCh In cProject.Chapters
                sbHelp.AppendLine("[chapter] " & cCh.Title & ".")
                For intCount As Integer = 1 To cCh.SceneCount
                    ' A scene that fails to load is logged and skipped, so the rest of the outline
                    ' is still written.
                    Try
                        cSc = cProject.SceneByChIDAndIndex(cCh.ID, intCount)
                        sbHelp.AppendLine("[scene] " & cSc.Title & ".")
                        sbHelp.AppendLine(cSc.DescText)
                        sbHelp.AppendLine("")
                    Catch ex As Exception
                        cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                    End Try
                Next
            Next

            Try
                If Not cFile.WriteUnicodeForced(strFullPathSaveAs, sbHelp.ToString) Then
                    Throw New Exception("Unable to save output file")
                End If
                cFile.RunFile(strFullPathSaveAs)
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
                ' Write or open failures are logged, then reported to the caller with a generic
                ' message.
                Throw New Exception("Unable to save output file")
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Module
