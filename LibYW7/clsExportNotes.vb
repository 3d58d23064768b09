Imports LibLorbeto.Globals

''' <summary>
''' Writes the project notes, title then text, to "Project Notes.txt" in the export folder.
''' </summary>
Public Class clsExportNotes

    Public Function Export(P As clsProject) As Boolean
        Dim sb As New Text.StringBuilder
        sb.AppendLine(P.Title & " - Project Notes")
        sb.AppendLine()
        For Each N As clsNote In P.Notes
            sb.AppendLine(N.Title)
            sb.AppendLine(New String("-"c, Math.Max(3, N.Title.Length)))
            sb.AppendLine(cText.RemoveCRLFFromEndF(N.DescText))
            sb.AppendLine()
        Next
        cFile.MkMissingDir(P.ExportFolder)
        Return cFile.WriteUnicodeForced(IO.Path.Combine(P.ExportFolder, "Project Notes.txt"), sb.ToString)
    End Function
End Class
