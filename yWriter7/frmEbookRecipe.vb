' Lets the user edit one ebook export recipe stored in a project's cEbookRecipes collection, along
' with the project-wide list of recipe tags. The constructor either fills the controls from
' project metadata for a new recipe or loads a named one. DataToForm and FormToData copy every
' field between a clsEbookRecipe_Obsolete object and the controls. Saving replaces any stored
' recipe with the same cleaned name, and FormToData also writes the all-tags list and the most
' recently used recipe name back to the project. Tags reach a recipe by dragging them from
' ListAllTags to ListActiveTags, and export and import move a recipe to and from an XML file in
' the project's export folder.
Imports LibLorbetoWin.Globals

Public Class frmEbookRecipe

    ''' <summary>
    ''' Project passed in by the caller; recipe saves, deletes, imports and tag updates are applied
    ''' to its members.
    ''' </summary>
    Private cProjectLocal As LibYW7.clsProject
    ''' <summary>
    ''' Name requested from LoadRecipe; stays empty when the form opens on a new recipe.
    ''' </summary>
    Private CurrentRecipeName As String = ""
    Public Sub New(ByVal cProject As LibYW7.clsProject, ByVal strRecipeName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Must be set before either branch below, because NewRecipeFile and LoadRecipe both read
        ' the project.
        cProjectLocal = cProject

        ' An empty name opens the form on a new recipe prefilled from the project; otherwise the
        ' named recipe is looked up.
        If strRecipeName = "" Then
            NewRecipeFile()

        Else
            LoadRecipe(strRecipeName)

        End If
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub txtBlurb_TextChanged(sender As Object, e As EventArgs) Handles txtBlurb.TextChanged

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        SaveCurrent()
    End Sub


    ''' <summary>
    ''' Shared by OK, Save, Export and Import; returns False without saving when the recipe name is
    ''' empty after cFile.CleanString, so those callers stop there.
    ''' </summary>
    Private Function SaveCurrent() As Boolean
        Dim Key As String = txtRecipeName.Text
        cFile.CleanString(Key)
        If Key.Length = 0 Then
            MsgBox("Please specify a name for this settings file")
            Return False
        End If
        Return SaveSettings(Key)
    End Function

    ''' <summary>
    ''' Builds a recipe from the controls and stores it under EbookSettingsName, dropping any
    ''' existing entry with that key first so a save overwrites rather than duplicates. Key and
    ''' RecipeTitle are set from the cleaned name, replacing the raw text FormToData copied. Any
    ''' exception is logged and reported as False.
    ''' </summary>
    Private Function SaveSettings(EbookSettingsName As String) As Boolean
        Try
            Dim EbookRecipe As LibYW7.clsEbookRecipe_Obsolete = FormToData()
            If Not EbookRecipe Is Nothing Then
                If cProjectLocal.cEbookRecipes.Contains(EbookSettingsName) Then
                    cProjectLocal.cEbookRecipes.Remove(EbookSettingsName)
                End If
                EbookRecipe.Key = EbookSettingsName
                EbookRecipe.RecipeTitle = EbookSettingsName
                cProjectLocal.cEbookRecipes.Add(EbookRecipe, "")
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts from a default recipe so the tag lists and every other field get initial values, then
    ''' overwrites blurb, author, title and date with the project's details and today's date.
    ''' </summary>
    Private Sub NewRecipeFile()
        Dim EbookRecipe As New LibYW7.clsEbookRecipe_Obsolete

        DataToForm(EbookRecipe)
        txtBlurb.Text = cProjectLocal.DescText
        txtAuthor.Text = cProjectLocal.AuthorName
        txtAuthorSort.Text = cText.NameToSurnameFirst(cProjectLocal.AuthorName)
        txtTitle.Text = cProjectLocal.Title
        dtPubDate.Value = Now.Date

        txtAuthorSort.Text = cText.NameToSurnameFirst(txtAuthor.Text)
    End Sub


    Private Sub cmdTitleToSort_Click(sender As Object, e As EventArgs) Handles cmdTitleToSort.Click
        txtTitleSort.Text = txtTitle.Text
    End Sub
    Private Sub cmdAuthorToSort_Click(sender As Object, e As EventArgs) Handles cmdAuthorToSort.Click
        ' A name with no inner space, such as "  Plato " trimmed to "Plato", is copied unchanged;
        ' only multi-word names go through cText.NameToSurnameFirst.
        Dim strName As String = txtAuthor.Text
        strName = strName.Trim
        If strName.Contains(" ") = True Then
            txtAuthorSort.Text = cText.NameToSurnameFirst(strName)
        Else
            txtAuthorSort.Text = strName
        End If
    End Sub

    Private Sub cmdPickCover_Click(sender As Object, e As EventArgs) Handles cmdPickCover.Click
        Dim strResult As String = ""

        ' The picker opens in the folder of the last chosen cover, or My Documents the first time;
        ' a cancelled pick returns an empty string and changes neither the box nor the setting.
        Dim strStartDir As String = cSettings.sGet("CoverPathPrevious", LibLorbetoWin.modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments)

        strResult = cFileSel.GetFileWithFilter(strStartDir, "Coverfile.jpg", "Select a cover file (jpg, png)", "*.jpg|*.png", "Image Files|*.jpg;*.png")
        If strResult.Length > 0 Then
            txtCoverFile.Text = strResult
            cSettings.sSet("CoverPathPrevious", cFile.PathOnly(strResult))
        End If

    End Sub


    ''' <summary>
    ''' Copies every control into a new recipe. It also pushes ListAllTags into the project and
    ''' records the recipe name as the most recently used one, so each call changes project state
    ''' even when the result is not saved. The empty Catch means an exception part way through
    ''' returns the recipe with only the fields copied before it.
    ''' </summary>
    Private Function FormToData() As LibYW7.clsEbookRecipe_Obsolete
        Dim EbookRecipe As New LibYW7.clsEbookRecipe_Obsolete
        Try
            EbookRecipe.RecipeTitle = txtRecipeName.Text
            EbookRecipe.Key = txtRecipeName.Text
            EbookRecipe.Title = txtTitle.Text
            EbookRecipe.TitleSort = txtTitleSort.Text
            EbookRecipe.ExportToEpub = chkExportToEpub.Checked
            EbookRecipe.ExportToMobi = chkExportToMobi.Checked
            EbookRecipe.Author = txtAuthor.Text
            EbookRecipe.AuthorSort = txtAuthorSort.Text
            EbookRecipe.Publisher = txtPublisher.Text
            EbookRecipe.MobiISBN = txtMobiISBN.Text
            EbookRecipe.EpubISBN = txtEpubISBN.Text
            EbookRecipe.Blurb = txtBlurb.Text
            EbookRecipe.EpubParam = txtEpubParam.Text
            EbookRecipe.MobiParam = txtMobiParam.Text
            ' Stored as text in the current culture's default format; DataToForm reads it back
            ' with DateTime.Parse.
            EbookRecipe.PubDate = dtPubDate.Value.ToString
            EbookRecipe.CoverFile = txtCoverFile.Text
            EbookRecipe.Language = txtLanguage.Text
            EbookRecipe.SeriesName = txtSeriesName.Text
            EbookRecipe.SeriesNumber = txtSeriesNumber.Text
            EbookRecipe.BookTags = txtTags.Text
            EbookRecipe.MobiVarPrefix = txtMobiPrefix.Text
            EbookRecipe.EpubVarPrefix = txtEpubPrefix.Text
            EbookRecipe.ExcludeMobiTags = txtMobiExclude.Text
            EbookRecipe.ExcludeEpubTags = txtEpubExclude.Text
            EbookRecipe.OverrideMobiCMDLine = chkOverrideMobi.Checked
            EbookRecipe.OverrideEpubCMDLine = chkOverrideEpub.Checked

            ' ExporterTags is rebuilt from the list, so its order matches ListActiveTags.
            EbookRecipe.ExporterTags.Clear()
            Dim strTag As String
            For Each strTag In ListActiveTags.Items
                EbookRecipe.ExporterTags.Add(strTag, "", Nothing, Nothing)
            Next

            UpdateProjectTags()
            cProjectLocal.MRUEbookRecipe = txtRecipeName.Text
        Catch ex As Exception
        End Try
        Return EbookRecipe
    End Function

    ''' <summary>
    ''' Fills the controls from a recipe and reloads both tag lists: ListAllTags from the project's
    ''' AllRecipeTags and ListActiveTags from the recipe. Errors are logged, and controls set before
    ''' the failure keep their new values.
    ''' </summary>
    Private Sub DataToForm(ByVal EbookRecipe As LibYW7.clsEbookRecipe_Obsolete)
        Dim strExportTags() As String

        Try
            txtRecipeName.Text = EbookRecipe.RecipeTitle
            ListActiveTags.Items.Clear()
            ListAllTags.Items.Clear()
            With cProjectLocal.AllRecipeTags
                ' FirstIndex to LastIndex is inclusive, so every stored tag is listed.
                For i As Integer = .FirstIndex To .LastIndex
                    ListAllTags.Items.Add(.Item(i))
                Next
            End With


            strExportTags = EbookRecipe.ExporterTagsArray
            ' Separate Try, so a missing tag array or a bad entry leaves the active list partly
            ' filled but still lets the remaining fields load.
            Try
                For Each strTag As String In strExportTags
                    ' Blank entries are skipped, so a recipe with no tags shows an empty active
                    ' list.
                    If strTag.Trim.Length > 0 Then
                        ListActiveTags.Items.Add(strTag)
                    End If
                Next
            Catch ex As Exception
            End Try

            chkExportToEpub.Checked = EbookRecipe.ExportToEpub
            chkExportToMobi.Checked = EbookRecipe.ExportToMobi
            txtTitle.Text = EbookRecipe.Title
            txtTitleSort.Text = EbookRecipe.TitleSort
            txtAuthor.Text = EbookRecipe.Author
            txtAuthorSort.Text = EbookRecipe.AuthorSort
            txtPublisher.Text = EbookRecipe.Publisher
            txtMobiISBN.Text = EbookRecipe.MobiISBN
            txtEpubISBN.Text = EbookRecipe.EpubISBN
            txtBlurb.Text = EbookRecipe.Blurb
            txtEpubParam.Text = EbookRecipe.EpubParam
            txtMobiParam.Text = EbookRecipe.MobiParam
            ' If the stored date cannot be parsed, the picker keeps its current value instead of
            ' aborting the load.
            Try
                dtPubDate.Value = DateTime.Parse(EbookRecipe.PubDate)
            Catch ex As Exception
            End Try
            txtCoverFile.Text = EbookRecipe.CoverFile
            txtLanguage.Text = EbookRecipe.Language
            txtSeriesName.Text = EbookRecipe.SeriesName
            txtSeriesNumber.Text = EbookRecipe.SeriesNumber
            txtTags.Text = EbookRecipe.BookTags
            txtMobiExclude.Text = EbookRecipe.ExcludeMobiTags
            txtEpubExclude.Text = EbookRecipe.ExcludeEpubTags
            chkOverrideMobi.Checked = EbookRecipe.OverrideMobiCMDLine
            chkOverrideEpub.Checked = EbookRecipe.OverrideEpubCMDLine
            txtMobiPrefix.Text = EbookRecipe.MobiVarPrefix
            txtEpubPrefix.Text = EbookRecipe.EpubVarPrefix

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Records the requested name and shows the stored recipe if the collection has that key. An
    ''' unknown name is logged, the form shows a blank recipe, and Nothing is returned; the
    ''' constructor ignores the return value.
    ''' </summary>
    Private Function LoadRecipe(strRecipeName As String) As LibYW7.clsEbookRecipe_Obsolete
        Dim EbookRecipe As New LibYW7.clsEbookRecipe_Obsolete
        CurrentRecipeName = strRecipeName
        If cProjectLocal.cEbookRecipes.Contains(strRecipeName) = True Then
            EbookRecipe = cProjectLocal.cEbookRecipes.Item(strRecipeName)

            DataToForm(EbookRecipe)
            Return EbookRecipe
        Else
            cLog.Add("Unknown recipe: " & strRecipeName)
            EbookRecipe = New LibYW7.clsEbookRecipe_Obsolete
            DataToForm(EbookRecipe)
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The form is hidden with OK only after a successful save; a failed save leaves it open so the
    ''' user can supply a name.
    ''' </summary>
    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        If SaveCurrent() = True Then
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Sub frmEbookRecipe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        StandardFormSetup(Me)
    End Sub

    ''' <summary>
    ''' A fresh recipe is created only to read its default Mobi parameters.
    ''' </summary>
    Private Sub cmdMobiDefault_Click(sender As Object, e As EventArgs) Handles cmdMobiDefault.Click
        Dim EbookRecipe As New LibYW7.clsEbookRecipe_Obsolete
        txtMobiParam.Text = EbookRecipe.DefaultMobiParam
    End Sub


    ''' <summary>
    ''' Same pattern, reading the default Epub parameters.
    ''' </summary>
    Private Sub cmdEpubDefault_Click(sender As Object, e As EventArgs) Handles cmdEpubDefault.Click
        Dim EbookRecipe As New LibYW7.clsEbookRecipe_Obsolete
        txtEpubParam.Text = EbookRecipe.DefaultEpubParam
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Adds the text in txtTag to ListAllTags, or renames a tag. When txtTag.Tag holds the text of
    ''' a tag picked from the list, the first exact match of that old text is removed before the new
    ''' text is appended. For example, picking "Draft", typing "Final" and clicking leaves "Final"
    ''' at the end of the list and no "Draft". Without a picked tag the text is simply added, so
    ''' duplicates are possible.
    ''' </summary>
    Private Sub cmdAddUpdate_Click(sender As Object, e As EventArgs) Handles cmdAddUpdate.Click

        Dim newTag As String = txtTag.Text
        If newTag.Trim.Length = 0 Then
            MsgBox("Please supply a tag first")
            Exit Sub
        End If
        If txtTag.Tag IsNot Nothing Then
            Dim strOld As String = txtTag.Tag.ToString
            If strOld.Length > 0 Then
                Dim idx As Integer = ListAllTags.FindStringExact(strOld)
                If idx >= 0 Then
                    ListAllTags.Items.RemoveAt(idx)
                End If
            End If
        End If
        ListAllTags.Items.Add(newTag)
        ' Clearing Tag as well as Text ends the rename, so the next click adds rather than
        ' replaces.
        txtTag.Text = ""
        txtTag.Tag = ""

    End Sub

    Private Sub cmdDeleteSelected_Click(sender As Object, e As EventArgs) Handles cmdDeleteSelected.Click
        Try
            ' Walking from the last index down keeps the indices not yet checked valid while items
            ' are removed.
            For idx As Integer = ListAllTags.Items.Count - 1 To 0 Step -1

                If ListAllTags.GetSelected(idx) Then
                    ListAllTags.Items.RemoveAt(idx)
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the project's tag list with the current ListAllTags items in display order. An
    ''' exception stops the copy silently, leaving the project with the tags added so far.
    ''' </summary>
    Private Sub UpdateProjectTags()
        Try
            cProjectLocal.ClearAllRecipeTags()
            For Each tag As String In ListAllTags.Items
                cProjectLocal.AddToAllRecipes(tag)
            Next
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ListAllTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListAllTags.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Loads the selected tag into the edit box and remembers its original text in Tag, which
    ''' cmdAddUpdate_Click uses to replace it.
    ''' </summary>
    Private Sub ListAllTags_SelectedValueChanged(sender As Object, e As EventArgs) Handles ListAllTags.SelectedValueChanged
        Try
            If ListAllTags.SelectedItem Is Nothing Then
                Exit Sub
            End If
            txtTag.Text = ListAllTags.SelectedItem.ToString
            txtTag.Tag = ListAllTags.SelectedItem.ToString
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ListActiveTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListActiveTags.SelectedIndexChanged

    End Sub

    Private Sub ListActiveTags_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListActiveTags.KeyUp
        ' SelectedIndices is ascending, so removing from the last one down keeps the remaining
        ' indices pointing at the right items.
        If e.KeyCode = Keys.Delete Then
            For i As Integer = ListActiveTags.SelectedIndices.Count - 1 To 0 Step -1
                ListActiveTags.Items.RemoveAt(ListActiveTags.SelectedIndices(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a dropped tag only if no item with exactly that text is present. FindStringExact
    ''' ignores case, so "Draft" is not added beside "draft".
    ''' </summary>
    Private Sub ListActiveTags_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
                Handles ListActiveTags.DragDrop
        Dim value As String = e.Data.GetData(DataFormats.StringFormat)
        If ListActiveTags.FindStringExact(value) < 0 Then
            ListActiveTags.Items.Add(value)
        End If
    End Sub

    ''' <summary>
    ''' Starts a move drag of the clicked tag; DoDragDrop returns only when the drag ends. If the
    ''' drop target accepted a move, as ListAllTags does on enter, the tag is removed from the
    ''' active list, so dragging it out is how it leaves the recipe. ListAllTags_DragDrop adds
    ''' nothing, so the all-tags list stays as it was.
    ''' </summary>
    Private Sub ListActiveTags_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                Handles ListActiveTags.MouseDown
        If ListActiveTags.Items.Count = 0 Then Return

        Dim idx As Integer = ListActiveTags.IndexFromPoint(e.X, e.Y)
        If idx >= 0 Then
            Dim tagName As String = ListActiveTags.Items.Item(idx).ToString
            If Me.DoDragDrop(tagName, DragDropEffects.Move) = DragDropEffects.Move Then
                ListActiveTags.Items.RemoveAt(ListActiveTags.IndexFromPoint(e.X, e.Y))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts any drag as a move; this is what lets ListActiveTags_MouseDown remove a tag dropped
    ''' here.
    ''' </summary>
    Private Sub ListAllTags_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles ListAllTags.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub ListAllTags_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles ListAllTags.DragDrop
        If e.Effect = DragDropEffects.Move Then
        Else

        End If
    End Sub

    ''' <summary>
    ''' Refusing the drop with None for a tag already in the list keeps the active tags free of
    ''' duplicates; Copy matches the effect ListAllTags_MouseDown offers.
    ''' </summary>
    Private Sub ListActiveTags_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles ListActiveTags.DragEnter
        Dim value As String = e.Data.GetData(DataFormats.StringFormat)
        If ListActiveTags.FindStringExact(value) < 0 Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    ''' <summary>
    ''' Offers the clicked tag as a copy, so it stays in the all-tags list after being added to the
    ''' recipe.
    ''' </summary>
    Private Sub ListAllTags_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
            Handles ListAllTags.MouseDown
        If ListAllTags.Items.Count = 0 Then Exit Sub
        Dim idx As Integer = ListAllTags.IndexFromPoint(e.X, e.Y)
        If idx >= 0 Then
            Dim tagName As String = ListAllTags.Items.Item(idx).ToString
            Me.DoDragDrop(tagName, DragDropEffects.Copy)
        End If
    End Sub

    ''' <summary>
    ''' The parameter box and default button are shown only while the override is checked;
    ''' FormToData saves the text and the flag either way.
    ''' </summary>
    Private Sub chkOverrideMobi_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverrideMobi.CheckedChanged
        If chkOverrideMobi.Checked Then
            txtMobiParam.Visible = True
            cmdMobiDefault.Visible = True
        Else
            txtMobiParam.Visible = False
            cmdMobiDefault.Visible = False
        End If

    End Sub

    Private Sub chkOverrideEpub_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverrideEpub.CheckedChanged
        If chkOverrideEpub.Checked Then
            txtEpubParam.Visible = True
            cmdEpubDefault.Visible = True
        Else
            txtEpubParam.Visible = False
            cmdEpubDefault.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, removes the recipe stored under the name cleaned by
    ''' cFile.RemoveIllegalChars and hides the form without setting DialogResult. A name that cleans
    ''' to empty removes nothing and leaves the form open.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click

        If MsgBox("Delete this Ebook configuration. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim strEbookConfigName As String = txtRecipeName.Text
            strEbookConfigName = cFile.RemoveIllegalChars(strEbookConfigName)
            If strEbookConfigName.Length > 0 Then
                If cProjectLocal.cEbookRecipes.Contains(strEbookConfigName) Then
                    cProjectLocal.cEbookRecipes.Remove(strEbookConfigName)
                End If
                Me.Hide()
            End If
        End If
    End Sub

    Private Sub TabPage5_Click(sender As Object, e As EventArgs) Handles TabPage5.Click

    End Sub

    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        'Export Ebook Recipe
        Try
            ' The export goes ahead only if saving succeeded. Exceptions in this block are
            ' logged and reported with a message.
            If SaveCurrent() = True Then

                ' The file is named after the trimmed book title, not the recipe name; a title of
                ' " My Book " gives "My Book.xml" in ExportFolder.
                Dim strTargetFile As String = IO.Path.Combine(cProjectLocal.ExportFolder, txtTitle.Text.Trim & ".xml")
                ' The recipe is rebuilt from the controls rather than read back from the
                ' collection, so the file matches what is on screen.
                Dim updatedEbookRecipe As LibYW7.clsEbookRecipe_Obsolete = FormToData()
                If updatedEbookRecipe IsNot Nothing Then
                    Dim XML As String = updatedEbookRecipe.DataAsXML()
                    cFile.WriteUnicodeForced(strTargetFile, XML)
                    ' Opens the export folder after writing so the user can find the file.
                    cFile.RunFile(cProjectLocal.ExportFolder)
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox("Unable to export this recipe: " & ex.Message)
        End Try

    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        ' Saves the current recipe first, so its edits are kept before the form switches to the
        ' imported one; a failed save cancels the import.
        If SaveCurrent() Then
            Dim objFileSel As New LibLorbetoWin.clsFileSel()
            Dim Filter As String = objFileSel.BuildFilter(New String() {"xml"})
            Dim selectedFile As String = objFileSel.GetFileWithFilter(cProjectLocal.ExportFolder, "EbookRecipeFile.xml",
                                                       "Choose an XML file",
                                                       "*.xml",
                                                       Filter)
            If selectedFile.Length > 0 Then
                Dim updatedEbookRecipe As New LibYW7.clsEbookRecipe_Obsolete
                Dim XML As String = cFile.ReadUnicodeForcedF(selectedFile)
                ' CreateFromXML reports whether the text could be read; only then is the recipe
                ' stored.
                If updatedEbookRecipe.CreateFromXML(XML) Then
                    ' The suffix gives the import its own key, so "Kindle" becomes "Kindle
                    ' (imported)", and the key follows the new title.
                    updatedEbookRecipe.RecipeTitle &= " (imported)"
                    updatedEbookRecipe.Key = updatedEbookRecipe.RecipeTitle

                    cProjectLocal.cEbookRecipes.Add(updatedEbookRecipe, "")
                    ' Showing the import puts its new name in txtRecipeName, so later saves
                    ' replace this entry.
                    DataToForm(updatedEbookRecipe)

                Else
                    MsgBox("Unable to import from " & selectedFile)
                End If
            End If
        End If
    End Sub
End Class
