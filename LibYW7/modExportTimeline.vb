' Builds an HTML timeline table with one column per character in colCharIDs and opens it. Each
' chapter from AllChaptersUsedNoInfoType gets a full-width title row. Each of its scenes gets a
' row holding its description, or its title when the description is empty, placed in the column of
' its viewpoint character. The file is written as Timeline.html beside the project, and any
' failure is logged and rethrown.
Imports System.Reflection
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Globals

Public Module modExportTimeline

    Public Sub ExportTimeline(cProject As clsProject, colCharIDs As clsCollection(Of Integer))

        Try
            Dim sb As New StringBuilder
            Dim strExportFilenameHTML As String = cProject.ProjectPath & "Timeline.html"
            Dim intCh As Integer
            Dim intSc As Integer
            Dim intCount As Integer

            Dim intColcount As Integer
            Dim intMaxColCount As Integer = colCharIDs.Count

            sb.AppendLine("<HTML><HEAD>")
            sb.AppendLine("<Title>" & cProject.Title & " by " & cProject.AuthorName & " (Exported " & Date.Now & ")</title>")
            sb.AppendLine("</HEAD><BODY>")

            sb.AppendLine("<font size=+2><br /><center>")
            sb.AppendLine(cProject.Title & " by " & cProject.AuthorName)
            sb.AppendLine("</font></center>")
            sb.AppendLine("<br /><br />")

            sb.AppendLine("<table width=100% border=1 cellspacing=2 cellpadding=5>")
            sb.AppendLine("<TR>")
            ' The header row's column order is the order of colCharIDs, which every later row
            ' follows.
            For Each intCh In colCharIDs
                sb.AppendLine("<TD align=center><B>" & cProject.CharByID(intCh).Title & "</b></TD>")
            Next
            sb.AppendLine("</TR>")

            Dim cCh As clsChapter
            Dim cSc As clsScene

            For Each cCh In AllChaptersUsedNoInfoType(cProject)
                sb.AppendLine("<TR><TD align=center colspan = " & colCharIDs.Count & "> " & cCh.Title & "</TD></TR>")

                For intCount = 1 To cCh.SceneCount
                    cSc = cProject.SceneByChIDAndIndex(cCh.ID, intCount)
                    intColcount = 0

                    ' Finds the 1-based column of the scene's viewpoint character; a scene whose
                    ' viewpoint is not among the columns keeps 0 and gets no row.
                    For intSc = 1 To colCharIDs.Count
                        If colCharIDs.ByIndex(intSc) = cSc.ViewPointID() Then
                            intColcount = intSc
                            Exit For
                        End If
                    Next

                    If intColcount > 0 Then
                        sb.AppendLine("<TR>")
                        ' Example with 4 columns and the viewpoint in column 2: one empty cell,
                        ' then the scene cell, then two empty cells for columns 3 and 4.
                        For intSc = 1 To intColcount - 1
                            sb.AppendLine("<td>&nbsp;</td>")
                        Next

                        If cProject.SceneByChIDAndIndex(cCh.ID, intCount).DescText = "" Then
                            sb.AppendLine("<td>" & cSc.Title & "</td>")
                        Else
                            sb.AppendLine("<td>" & cSc.DescText & "</td>")
                        End If

                        For intSc = intColcount + 1 To intMaxColCount
                            sb.AppendLine("<td>&nbsp;</td>")
                        Next

                        sb.AppendLine("</TR>")
                    End If

                Next

            Next

            sb.AppendLine("</BODY></HTML>")

            ' A false result from the write is turned into an exception, so it reaches the log and
            ' the caller.
            If cFile.WriteAsciiForced(strExportFilenameHTML, sb.ToString) = False Then
                Throw New Exception("Could not create output file. Already open in another program?")
            End If
            cFile.RunFile(strExportFilenameHTML)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Throw ex
        End Try

    End Sub

End Module
