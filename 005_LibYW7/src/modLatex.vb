Imports LibLorbeto
Imports LibLorbeto.Globals.modGlobals

Public Module modLatex

    'Project (legacy) Latex template

    Public Sub Obsolete_TransferLatexRecipesToProject(cProject As clsProject)

        Try

            Dim L As New clsCollection(Of String)
            Dim Recipe As clsLatexRecipe
            Dim sRecipeFile As String
            Dim sBackupFolder As String = IO.Path.Combine(cProject.EBKFolder, "Backup")

            ' Collects the legacy .ybtex files in the project's EBK folder. The backup folder is
            ' created even when none are found.
            cFile.FillFiles(cProject.EBKFolder, "*.ybtex", L)
            cFile.MkMissingDir(sBackupFolder)

            If L.Count > 0 Then

                For Each sName As String In L
                    sRecipeFile = IO.Path.Combine(cProject.EBKFolder, sName)
                    Recipe = New clsLatexRecipe

                    ' A file is moved to Backup only after it converts. A file that fails stays in
                    ' place and is tried again on the next call.
                    If Recipe.ConvertFromFile_Legacy(sRecipeFile) Then

                        ' An existing recipe with the same key is kept. The file is still moved,
                        ' so its content is not merged.
                        If Not cProject.cLatexRecipes.Contains(Recipe.Key) Then
                            cProject.cLatexRecipes.Add(Recipe, "")
                        End If

                        cFile.MoveFile(sRecipeFile, IO.Path.Combine(sBackupFolder, cFile.FileExPath(sRecipeFile)))
                        cLog.Add("Latex recipe file " & sName & " has been incorporated into the body of your project. A backup of the original can be found in " & sBackupFolder)
                    Else
                        cLog.Add("Failed to incorporate Latex recipe file " & sName & " into the body of your project.")
                    End If

                Next

            End If

        Catch ex As Exception
            ' Errors are logged, not rethrown, so a failed transfer does not stop the caller.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Function ReadLatexRecipe(P As clsProject, Name As String) As clsLatexRecipe
        Try
            Return P.cLatexRecipes(Name)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub Obsolete_ConvertOldLatexTemplates(P As clsProject)
        Obsolete_TransferLatexRecipesToProject(P)
    End Sub

    Public Sub SaveLatexRecipe(P As clsProject, Recipe As clsLatexRecipe)
        Try
            ' The key is set from the title before adding, so the title is the name
            ' ReadLatexRecipe looks up.
            Recipe.Key = Recipe.LatexRecipeTitle
            P.cLatexRecipes.Add(Recipe, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Module
