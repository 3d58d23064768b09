Imports System.Windows.Forms.ComboBox
Imports System.Reflection.MethodBase

Imports LibLorbeto
Imports LibLorbeto.Globals

Public Module modThemeSubs
''' <summary>Returns the full path to the theme XML file.</summary>
Public Function GenerateThemeFile(ThemeFolder As String, ThemeFileRoot As String) As String
    ' The check is case-sensitive, so a root ending in ".sjtheme" in other casing gets ".SJTheme"
    ' appended as well.
    If ThemeFileRoot.EndsWith(".SJTheme") Then
        Return IO.Path.Combine(ThemeFolder, ThemeFileRoot)
    Else
        Return IO.Path.Combine(ThemeFolder, ThemeFileRoot & ".SJTheme")
    End If

End Function

''' <summary>
''' Reads in all the theme files (.sjtheme) from the supplied folder and adds each one to the 
''' cmbThemes ComboBox, converted to its default name. 
''' The default theme files in the program's Themes folder are first copied to the 
''' supplied ThemeFolder, if it is different from the Themes folder.
''' New versions of the default files are not copied to the user directory if they already 
''' exist. 
''' </summary>
Public Sub FillThemeCombo(cmbThemes As ComboBox, ThemeFolder As String)
    cLog.Add("Running FillThemeCombo with " & ThemeFolder & " as the destination")
    Dim SourcePath As String
    Dim colFilenames As New clsCollection(Of String)
    ' The combo is cleared first so that calling this again does not duplicate entries; if both
    ' steps fail it is left empty.
    cmbThemes.Items.Clear()
    Dim MyFolder As String = Compat.App.Path
    Dim ThemeSourceFolder = IO.Path.Combine(MyFolder, "Themes")
    Dim ThemeFilePath As String
    Try
        'Copy default files
        cLog.Add("Looking for default theme files in " & ThemeSourceFolder)
        cFile.FillFiles(ThemeSourceFolder, "*.SJTheme", colFilenames)
        cLog.Add("Found " & colFilenames.Count & " files")

        For Each strFile In colFilenames
            ThemeFilePath = IO.Path.Combine(ThemeSourceFolder, strFile)
            ' This is a plain string compare; when it matches, nothing is copied and the files are
            ' listed where they are.
            If ThemeFolder <> ThemeSourceFolder Then
                If ThemeFolder.Length > 0 Then
                    'Make the user folder if it doesn't exist
                    cFile.MkMissingDir(ThemeFolder)
                    If cFile.FolderExists(ThemeFolder) Then
                        SourcePath = IO.Path.Combine(ThemeFolder, strFile)
                        ' Existing user files are never overwritten, so user edits survive but
                        ' changed defaults do not reach users who already have the file.
                        If Not cFile.FileExists(SourcePath) Then
                            cLog.Add("Copying " & ThemeFilePath & " to " & SourcePath)
                            cFile.CopyFile(ThemeFilePath, SourcePath)
                        Else
                            cLog.Add("User theme file " & SourcePath & " already exists. Skipping.")
                        End If
                    Else
                        cLog.Add("User theme folder " & ThemeFolder & " does not exist and could not be created.")
                    End If
                End If
            Else
                cLog.Add("User theme folder and default theme folder are the same. Not copying themes.")
            End If
        Next
    Catch ex As Exception
        cLog.AddAction(ex, GetCurrentMethod)
    End Try
    Try
        Dim ThemeExists As Boolean
        ' An empty or missing ThemeFolder leaves the combo empty, and only the log records it.
        If ThemeFolder.Length > 0 AndAlso cFile.FolderExists(ThemeFolder) Then
            colFilenames.Clear()
            cFile.FillFiles(ThemeFolder, "*.SJTheme", colFilenames)
            If colFilenames.Count > 0 Then ThemeExists = True
            For Each Filename In colFilenames
                ' Each entry is a bare name without extension, which GenerateThemeFile can turn
                ' back into a path.
                cmbThemes.Items.Add(cFile.FileOnly(cFile.FileWithoutExt(Filename)))
            Next
        End If
        If ThemeExists = False Then
            cLog.Add("Did not find any themes in " & ThemeFolder)
        End If
    Catch ex As Exception
        cLog.AddAction(ex, GetCurrentMethod)
    End Try
End Sub
End Module
