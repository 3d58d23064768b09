Imports System.Reflection
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Globals

''' <summary>
''' Writes the project as plain text, preceded by a block of formatting instructions for the reader.
''' </summary>
Public Class clsExportToText

    ''' <summary>
    ''' The help block goes first, so the reader sees the find-and-replace instructions above the
    ''' project text in the same Unicode file.
    ''' </summary>
    Public Sub ExportToText(cProject As clsProject, cOpt As clsPickOpts)
        Dim strProjectAsText As String
        Try
            Dim sbHelp As New StringBuilder
            Dim strFile As String
            Dim colChIDs As New clsCollection(Of Integer)

            strFile = cOpt.OutputFilename

            ' With an empty filename nothing is written and no error is raised.
            If strFile <> "" Then
                sbHelp.AppendLine("   Formatting instructions (delete these lines)")
                sbHelp.AppendLine("--------------------------------------------------")
                sbHelp.AppendLine("Replace [PB] with ^m")
                sbHelp.AppendLine("Replace [c] with center formatting")
                sbHelp.AppendLine("Autoformat to convert *bold* and _italic_ text (e.g. chapter headings)")
                sbHelp.AppendLine("--------------------------------------------------")
                sbHelp.AppendLine("")
                sbHelp.AppendLine("")
                sbHelp.AppendLine("")

                strProjectAsText = ProjectAsText(cProject, cOpt)
                strProjectAsText = RemoveRawCode(strProjectAsText, False)

                sbHelp.AppendLine(strProjectAsText)

                cFile.WriteUnicodeForced(strFile, sbHelp.ToString)
            End If


        Catch ex As Exception
            ' The error is logged here before it is thrown again to the caller.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Sub


End Class
