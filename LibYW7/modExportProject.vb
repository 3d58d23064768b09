' Saves a project's text or XML under the user's Documents folder, with a name derived from the
' project title. Both export functions get the path from GetExportFile, write the content as
' UTF-8, and return the path, or an empty string on any failure.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports LibLorbeto
Imports LibLorbeto.Globals

Public Module modExportProject

    Public Function ExportProjectContent(ProjectTitle As String, ProjectAsText As String, Extension As String) As String
        Dim strOutputFile As String = GetExportFile(ProjectTitle, Extension)

        If strOutputFile.Length > 0 Then
            Try
                IO.File.WriteAllText(strOutputFile, ProjectAsText, Encoding.UTF8)

                Return strOutputFile

            Catch ex As Exception
                Return ""
            End Try
        Else
            Return ""
        End If

    End Function

    Public Function ExportProjectXML(ProjectTitle As String, ProjectXML As String, Extension As String) As String
        Dim strOutputFile As String = GetExportFile(ProjectTitle, Extension)

        If strOutputFile.Length > 0 Then
            Try
                IO.File.WriteAllText(strOutputFile, ProjectXML, Encoding.UTF8)

                Return strOutputFile

            Catch ex As Exception
                Return ""
            End Try
        Else
            Return ""
        End If

    End Function


    ''' <summary>
    ''' Returns an empty string on any failure, which both export functions test through Length.
    ''' </summary>
    Public Function GetExportFile(ProjectTitle As String, Extension As String) As String

        Try
            ' Adds a missing leading dot, e.g. "txt" becomes ".txt".
            If Not Extension.Trim.StartsWith(".") Then Extension = "." & Extension.Trim

            Dim strSaveFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

            ProjectTitle = cText.RemoveNonAlphaNumericF(ProjectTitle, True, False)

            ' A title with nothing left after stripping non-alphanumeric characters gets a
            ' fallback name ending with today's date in yyyy-MM-dd form.
            If ProjectTitle.Length = 0 Then
                ProjectTitle = "Untitled project saved " & Date.Now.ToString("yyyy-MM-dd")
            End If

            Return IO.Path.Combine(strSaveFolder, ProjectTitle & Extension)

        Catch
            ' Any exceptions, just fail quietly
            Return ""
        End Try

    End Function


End Module
