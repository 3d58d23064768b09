Imports LibLorbeto
Imports LibLorbeto.Globals.modGlobals
Imports LibLorbeto.Compat.CompatStd

Public Module modEpubSubs

    '20171023This procedure now checks if there's a project.css file, and if it is up to date, then this is used instead of the original Ebook.css file.
    Public Function CSSOverrideIfApplicable(ByVal cProject As clsProject) As String
        '----------------------------------------------------------
        'If the project has a css file then use that, otherwise use the standard one.
        'Also, only use the project.css if it has the relevant classes.
        '----------------------------------------------------------
        Dim strCSSFile As String = IO.Path.Combine(cProject.ProjectPath, "project.css")
        ' The embedded stylesheet is the default. project.css replaces it only if the file exists
        ' and contains "p.justified", which is taken as the sign of the current template.
        Dim strCSS As String = My.Resources.CSSEbook

        Try
            Dim strCSSFromFile As String = ""
            If cFile.FileExists(strCSSFile) Then
                cFile.ReadAsciiForced(strCSSFile, strCSSFromFile)
                ' This is a plain substring test, so the text only has to appear somewhere in the
                ' file.
                If strCSSFromFile.Contains("p.justified") Then
                    strCSS = strCSSFromFile
                Else
                    cLog.Add("Your project.css file was ignored as it's not up to date. Please create a new one from the current template.")
                End If
            End If

        Catch ex As Exception
            ' A read error is logged and the embedded stylesheet is returned.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return strCSS
    End Function

    ''' <summary>
    ''' Builds two outputs from the same raw text. Each output drops the other format's placeholders
    ''' and blocks, then removes the bare markers of its own format. Example:
    ''' "&lt;mobiHello/mobi&gt;" becomes "Hello" in the mobi text.
    ''' </summary>
    Public Sub EpubAndMobiConvert(ByVal cProject As clsProject, ByVal strRawData As String, ByRef strMobiData As String, ByRef strEpubData As String)
        strMobiData = strRawData
        strMobiData = cXML.StripBetweenTagsF(strMobiData, "[epub_", "]")
        strMobiData = cXML.StripBetweenTagsF(strMobiData, "<epub", "/epub>")
        strMobiData = Replace(strMobiData, "<mobi", "")
        strMobiData = Replace(strMobiData, "/mobi>", "")

        strEpubData = strRawData
        strEpubData = cXML.StripBetweenTagsF(strEpubData, "[mobi_", "]")
        strEpubData = cXML.StripBetweenTagsF(strEpubData, "<mobi", "/mobi>")
        strEpubData = Replace(strEpubData, "<epub", "")
        strEpubData = Replace(strEpubData, "/epub>", "")

        Dim strContent As String
        ' Global variables go first, then project variables, all with empty keys. Where a name is
        ' in both lists, the global value fills the placeholder first, so the global value wins.
        Dim cVarsToDo As New clsCollection(Of clsVar)
        For Each v As clsVar In cVarsGlobal
            cVarsToDo.Add(v, "")
        Next
        For Each v As clsVar In cProject.cVars
            cVarsToDo.Add(v, "")
        Next

        For Each va As clsVar In cVarsToDo
            strContent = "[" & va.Name & "]"
            ' Prefixes are compared in lower case, and CompareMethod.Text makes placeholder
            ' matching ignore case.
            If va.Name.ToLower.StartsWith("mobi_") Then
                strMobiData = Replace(strMobiData, strContent, va.Value, 1, -1, CompareMethod.Text)
            End If

            If va.Name.ToLower.StartsWith("epub_") Then
                strEpubData = Replace(strEpubData, strContent, va.Value, 1, -1, CompareMethod.Text)
            End If
        Next

        '19142018For backward compatibility we reprocess all non mobi and non epub specific variables
        For Each va As clsVar In cVarsToDo
            ' This second pass fills the unprefixed placeholders in both outputs. The other
            ' format's prefixed placeholders were already stripped above.
            strContent = "[" & va.Name & "]"
            strMobiData = Replace(strMobiData, strContent, va.Value, 1, -1, CompareMethod.Text)
            strEpubData = Replace(strEpubData, strContent, va.Value, 1, -1, CompareMethod.Text)
        Next

    End Sub

#Region "Ebook recipe filenames and directories"
    ''' <summary>
    ''' For example, "Recipes" and "Print" give "Recipes" + separator + "Print.ybebk", using the
    ''' platform separator.
    ''' </summary>
    Public Function CreateFilenameFromRecipeName(ByVal strSettingsPath As String, ByVal strSettingsName As String) As String
        Return IO.Path.Combine(strSettingsPath, strSettingsName & ".ybebk")
    End Function
    Public Sub ConvertOldEbkTemplates(ByVal P As clsProject)
        '----------------------------------------------------------------------------
        'We have to move the ebook recipes to the trash folder first, in case the project is corrupted
        'by the conversion code.
        '----------------------------------------------------------------------------
        MoveEBKFiles(P)
        ' This must run after MoveEBKFiles, because the transfer only scans EBKFolder.
        TransferEBKFilesToProject(P)
    End Sub
    Public Sub MoveEBKFiles(ByVal P As clsProject)
        Try
            Dim colFiles As New clsCollection(Of String)
            cFile.FillFiles(P.ProjectPath, "*.ybebk", colFiles)
            If colFiles.Count() > 0 Then
                For Each strFile In colFiles
                    ' An error skips this file silently, and the remaining files are still
                    ' moved.
                    Try
                        cFile.MoveFile(IO.Path.Combine(P.ProjectPath, strFile), IO.Path.Combine(P.EBKFolder, strFile))
                    Catch ex As Exception
                        'Do nothing
                    End Try
                Next
            End If
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub
    Public Sub TransferEBKFilesToProject(ByVal cProject As clsProject)
        '----------------------------------------------------------------------------
        'Ebookrecipe files are obsolete, but have to exist to be used.
        'So we have to transfer them to the project file.
        '2307202 - we have to do some brute force testing in the template folder to find ebk files, but to avoid
        'them being loaded each time, they are always moved to a backup folder
        '----------------------------------------------------------------------------
        Dim strFullPath As String
        Dim strBackupFolder As String

        Try
            Dim colFiles As New clsCollection(Of String)
            Dim ebk As clsEbookRecipe_Obsolete
            strBackupFolder = IO.Path.Combine(cProject.EBKFolder, "Backup")
            cFile.FillFiles(cProject.EBKFolder, "*.ybebk", colFiles)
            ' The backup folder is created even when there are no recipe files.
            cFile.MkMissingDir(strBackupFolder)
            If colFiles.Count() > 0 Then
                For Each strFile In colFiles
                    strFullPath = IO.Path.Combine(cProject.EBKFolder, strFile)
                    ebk = New clsEbookRecipe_Obsolete
                    If ebk.ConvertFromFile(strFullPath) Then
                        ' A recipe whose key is already present is not added again, but its file
                        ' is still moved to backup.
                        If Not cProject.cEbookRecipes.Contains(ebk.Key) Then cProject.cEbookRecipes.Add(ebk, "")
                        ' Files are moved only after a successful conversion, so a failed file
                        ' stays and is tried again next time.
                        cFile.MoveFile(strFullPath, IO.Path.Combine(strBackupFolder, cFile.FileExPath(strFullPath)))
                        cLog.Add("Ebook recipe file " & strFile & " has been incorporated into the body of your project. A backup of the original can be found in " & strBackupFolder)
                    Else
                        cLog.Add("Failed to incorporate ebook recipe file " & strFile & " into the body of your project.")
                    End If
                Next
            End If
        Catch ex As Exception
            ' An exception is logged and stops processing the remaining files.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region
End Module
