' Keeps LaTeX recipes in the project's cLatexRecipes collection, looked up by title. The obsolete
' transfer moves legacy .ybtex files from EBKFolder into that collection: each file that converts
' is added if its key is new, then moved into a Backup subfolder and logged, while failures are
' only logged. ReadLatexExporter and SaveLatexExporter translate between a recipe and the small
' tagged text the profile form uses, turning semicolon-separated tags into commas and back.
Imports LibLorbeto
Imports LibLorbeto.Globals.modGlobals

Public Module modLatex

    'Project (legacy) Latex template

    Public Sub Obsolete_TransferLatexRecipesToProject(cProject As clsProject)

        Try

            Dim L As New clsCollection(Of String)
            Dim Recipe As clsLatexRecipe
            Dim sRecipeFile As String
            ' Backup sits inside EBKFolder and is created even when no .ybtex files are found.
            Dim sBackupFolder As String = IO.Path.Combine(cProject.EBKFolder, "Backup")

            cFile.FillFiles(cProject.EBKFolder, "*.ybtex", L)
            cFile.MkMissingDir(sBackupFolder)

            If L.Count > 0 Then

                For Each sName As String In L
                    ' L holds names that are combined with EBKFolder here to get the full path.
                    sRecipeFile = IO.Path.Combine(cProject.EBKFolder, sName)
                    Recipe = New clsLatexRecipe

                    If Recipe.ConvertFromFile_Legacy(sRecipeFile) Then

                        ' When a recipe with the same key already exists it is kept, but the
                        ' legacy file is still moved to Backup.
                        If Not cProject.cLatexRecipes.Contains(Recipe.Key) Then
                            cProject.cLatexRecipes.Add(Recipe, "")
                        End If

                        ' The file in Backup is named by cFile.FileExPath of the source path.
                        cFile.MoveFile(sRecipeFile, IO.Path.Combine(sBackupFolder, cFile.FileExPath(sRecipeFile)))
                        cLog.Add("Latex recipe file " & sName & " has been incorporated into the body of your project. A backup of the original can be found in " & sBackupFolder)
                    Else
                        cLog.Add("Failed to incorporate Latex recipe file " & sName & " into the body of your project.")
                    End If

                Next

            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown, so files handled before the failure stay
            ' migrated.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Function ReadLatexRecipe(P As clsProject, Name As String) As clsLatexRecipe
        Try
            ' ReadLatexExporter and SaveLatexExporter check Contains before calling this.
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
            ' Setting Key from the title is what lets later Contains(Title) lookups find this
            ' recipe.
            Recipe.Key = Recipe.LatexRecipeTitle
            P.cLatexRecipes.Add(Recipe, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The named LaTeX profile as the profile form reads it: Title, ISBNVar, PubVar, LatexFile and
    ''' Tags (each tag followed by a comma). "" when there is no such profile.
    ''' </summary>
    Public Function ReadLatexExporter(P As clsProject, Name As String) As String
        If Not P.cLatexRecipes.Contains(Name) Then Return ""
        Dim R As clsLatexRecipe = ReadLatexRecipe(P, Name)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine(cXML.Enclose(R.LatexRecipeTitle, "Title"))
        sb.AppendLine(cXML.Enclose(R.ISBNVar, "ISBNVar"))
        sb.AppendLine(cXML.Enclose(R.PubVar, "PubVar"))
        sb.AppendLine(cXML.Enclose(R.LatexHeaderFile_Legacy, "LatexFile"))
        ' Stored tags use ";" and the form gets ",", so "a;b;" becomes "a,b,".
        sb.AppendLine(cXML.Enclose(R.TagsDelimited_Legacy.Replace(";", ","), "Tags"))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Stores a profile written by the profile form, replacing the profile of the same title.
    ''' </summary>
    Public Sub SaveLatexExporter(P As clsProject, ProfileXML As String)
        Dim Title As String = cXML.Extract(ProfileXML, "Title")
        Dim R As clsLatexRecipe
        ' An existing recipe with this title is updated in place rather than replaced by a new
        ' object.
        If P.cLatexRecipes.Contains(Title) Then
            R = ReadLatexRecipe(P, Title)
        Else
            R = New clsLatexRecipe
            R.LatexRecipeTitle = Title
            ' A new recipe is added with only its title set, and its fields are filled in below.
            SaveLatexRecipe(P, R)
        End If
        R.ISBNVar = cXML.Extract(ProfileXML, "ISBNVar")
        R.PubVar = cXML.Extract(ProfileXML, "PubVar")
        R.LatexHeaderFile_Legacy = cXML.Extract(ProfileXML, "LatexFile")
        ' The reverse of ReadLatexExporter's conversion: "a,b," is stored as "a;b;".
        R.TagsDelimited_Legacy = cXML.Extract(ProfileXML, "Tags").Replace(",", ";")
    End Sub

End Module
