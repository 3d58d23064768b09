' Edits the ebook metadata of one saved settings entry (a "recipe") held in a project's recipe
' collection. On load, the form is filled either from the recipe it was given or from a blank
' recipe seeded with the project's title, author and description. Every save, export or OK builds
' a fresh recipe from the controls through FormToData, replaces any entry with the same name, and
' asks the project to save. Export writes that recipe as XML to the project's export folder, and
' import reads one back in and shows it; both save the current form first and stop if that save
' fails.
Imports System.Globalization
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Public Class frmEditBookDetails
    Private cProject As LibYW7.clsProject
    ''' <summary>
    ''' Nothing means a new recipe is to be created on load; otherwise this is the recipe shown.
    ''' Saving does not replace it, because SaveSettings stores a newly built object instead.
    ''' </summary>
    Private mvarCurrentRecipe As LibYW7.clsEpubRecipe
    Public ReadOnly Property CurrentRecipe As LibYW7.clsEpubRecipe
        Get
            Return mvarCurrentRecipe
        End Get
    End Property
    ''' <summary>
    ''' The recipe may be Nothing, in which case the Load handler calls NewRecipeFile instead of
    ''' DataToForm.
    ''' </summary>
    Public Sub New(P As LibYW7.clsProject, eRecipe As LibYW7.clsEpubRecipe)
        InitializeComponent()
        cProject = P
        mvarCurrentRecipe = eRecipe
    End Sub
    Private Sub txtBlurb_TextChanged(sender As Object, e As EventArgs) Handles txtBlurb.TextChanged

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        SaveCurrent()
    End Sub
    ''' <summary>
    ''' The name is required, and an empty name stops the save with a message. OK, export and import
    ''' all depend on this returning True before they go on.
    ''' </summary>
    Private Function SaveCurrent() As Boolean
        Dim Filename As String

        Filename = txtRecipeName.Text

        cFile.CleanString(Filename)
        If (Filename.Length = 0) Then
            MsgBox("Please specify a name for this settings file")
            Return False
        End If
        Return SaveSettings(Filename)
    End Function
    Private Function SaveSettings(EbookSettingsName As String) As Boolean
        Try
            Dim ePubRecipe = FormToData()
            If ePubRecipe IsNot Nothing Then
                ' Removing first keeps one entry per name, so saving under an existing name
                ' overwrites it rather than adding a duplicate.
                If (cProject.cEpubRecipes.Contains(EbookSettingsName)) Then
                    cProject.cEpubRecipes.Remove(EbookSettingsName)
                End If
                ' The key is set from the passed-in name, which overrides the raw text that
                ' FormToData copied from the name box.
                ePubRecipe.Key = EbookSettingsName
                cProject.cEpubRecipes.Add(ePubRecipe, "")
                cProject.RequestSave()
                Return True
            End If
            Return False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Return False
        End Try

    End Function

    Private Sub NewRecipeFile()

        ' Loading a blank recipe first clears every control before the project's values are
        ' written over some of them.
        mvarCurrentRecipe = New LibYW7.clsEpubRecipe
        DataToForm()

        txtBlurb.Text = cProject.DescText
        txtAuthor.Text = cProject.AuthorName
        txtAuthorSort.Text = cText.NameToSurnameFirst(cProject.AuthorName)
        txtTitle.Text = cProject.Title
        ' A new recipe defaults to today's date, with no time part.
        dtPubDate.Value = Now.Date
        txtAuthorSort.Text = cText.NameToSurnameFirst(txtAuthor.Text)

    End Sub


    Private Sub cmdTitleToSort_Click(sender As Object, e As EventArgs) Handles cmdTitleToSort.Click
        txtTitleSort.Text = txtTitle.Text
    End Sub


    Private Sub cmdAuthorToSort_Click(sender As Object, e As EventArgs) Handles cmdAuthorToSort.Click
        Dim strAuthor As String
        strAuthor = txtAuthor.Text.Trim

        ' Only a name containing a space is reordered; a single word such as "Homer" is copied
        ' unchanged.
        If (strAuthor.Contains(" ")) Then
            txtAuthorSort.Text = cText.NameToSurnameFirst(strAuthor)
        Else
            txtAuthorSort.Text = strAuthor
        End If
    End Sub


    Private Sub cmdPickCover_Click(sender As Object, e As EventArgs) Handles cmdPickCover.Click
        Dim strFilename As String = ""
        Dim initialpath As String

        ' The last folder a cover was picked from is remembered in settings, with My Documents
        ' used the first time.
        initialpath = cSettings.sGet("CoverPathPrevious", modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments)

        strFilename = cFileSel.GetFileWithFilter(initialpath, "Coverfile.jpg", "Select a cover file (jpg, png)", "*.jpg|*.png", "Image Files|*.jpg;*.png")

        If strFilename.Length > 0 Then
            txtCoverFile.Text = strFilename
            ' Only the folder part is stored, so the next dialog opens in the same folder.
            cSettings.sSet("CoverPathPrevious", cFile.PathOnly(strFilename))
        End If

    End Sub

    ''' <summary>
    ''' Each call returns a new object built only from the controls, so it never shares state with
    ''' mvarCurrentRecipe.
    ''' </summary>
    Private Function FormToData() As LibYW7.clsEpubRecipe
        Dim ePubRecipe As New LibYW7.clsEpubRecipe
        Try

            ePubRecipe.Key = txtRecipeName.Text
            ePubRecipe.Name = txtTitle.Text
            ePubRecipe.TitleSort = txtTitleSort.Text

            ePubRecipe.Author = txtAuthor.Text
            ePubRecipe.AuthorSort = txtAuthorSort.Text
            ePubRecipe.Publisher = txtPublisher.Text
            ePubRecipe.Blurb = txtBlurb.Text

            ' Both date forms are stored. The ISO one uses a fixed pattern, for example
            ' 2021-03-05, and DataToForm prefers it when reading back.
            ePubRecipe.PubDate_Legacy = dtPubDate.Value.ToString
            ePubRecipe.PubDate_ISO8601 = Format(dtPubDate.Value, "yyyy-MM-dd")

            ePubRecipe.CoverFile = txtCoverFile.Text
            ePubRecipe.Language = txtLanguage.Text
            ePubRecipe.SeriesName = txtSeriesName.Text
            ePubRecipe.SeriesNumber = txtSeriesNumber.Text

            ePubRecipe.BookTags = txtTags.Text

            ' Building the recipe also records this name as the project's most recently used
            ' recipe, even on export.
            cProject.MRUEbookRecipe = txtRecipeName.Text

            Return ePubRecipe

        Catch ex As Exception

            Throw

        End Try

    End Function

    Private Sub DataToForm()
        Try

            txtRecipeName.Text = mvarCurrentRecipe.Key
            txtTitle.Text = mvarCurrentRecipe.Name
            txtTitleSort.Text = mvarCurrentRecipe.TitleSort

            txtAuthor.Text = mvarCurrentRecipe.Author
            txtAuthorSort.Text = mvarCurrentRecipe.AuthorSort
            txtPublisher.Text = mvarCurrentRecipe.Publisher
            txtBlurb.Text = mvarCurrentRecipe.Blurb
            Try
                ' An empty ISO date falls back to the legacy text, which Date.Parse reads using
                ' the current culture.
                If mvarCurrentRecipe.PubDate_ISO8601.Length > 0 Then
                    dtPubDate.Value = DateTime.ParseExact(mvarCurrentRecipe.PubDate_ISO8601, "yyyy-MM-dd", CultureInfo.InvariantCulture)
                Else
                    dtPubDate.Value = Date.Parse(mvarCurrentRecipe.PubDate_Legacy)
                End If
            Catch ex As Exception
                'Ignore parse errors
            End Try

            txtCoverFile.Text = mvarCurrentRecipe.CoverFile
            txtLanguage.Text = mvarCurrentRecipe.Language
            txtSeriesName.Text = mvarCurrentRecipe.SeriesName
            txtSeriesNumber.Text = mvarCurrentRecipe.SeriesNumber
            txtTags.Text = mvarCurrentRecipe.BookTags

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try




    End Sub

    Private Sub frmEditBookDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        StandardFormSetup(Me)
        ' The form is filled only after the standard setup, so the values loaded here are the ones
        ' the user sees.
        If (mvarCurrentRecipe Is Nothing) Then
            NewRecipeFile()
        Else
            DataToForm()
        End If
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub ListTags_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub ListActiveTags_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        'Delete current recipe
        Dim Filename As String

        If (MsgBox("Delete this Ebook configuration. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
            ' The name is passed through RemoveIllegalChars before the lookup, and the form closes
            ' whenever the result is non-empty, even when no entry matched.
            Filename = txtRecipeName.Text

            'Use the form name
            Filename = cFile.RemoveIllegalChars(Filename)
            If (Filename.Length > 0) Then
                If (cProject.cEpubRecipes.Contains(Filename)) Then
                    cProject.cEpubRecipes.Remove(Filename)
                    cProject.RequestSave()
                End If
                Me.Close()
            End If
        End If
    End Sub

    Private Sub TabPage5_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        Try
            'Save first
            If (SaveCurrent()) Then

                ' The file is named after the trimmed title rather than the recipe name, so two
                ' recipes that share a title write to the same file.
                Dim Filename = IO.Path.Combine(cProject.ExportFolder, txtTitle.Text.Trim() + ".xml")
                Dim ePubRecipe = FormToData()
                If ePubRecipe IsNot Nothing Then
                    Dim XML = ePubRecipe.DataAsXML()
                    cFile.WriteUnicodeForced(Filename, XML)
                    ' Opens the export folder so the user can see the written file.
                    cFile.RunFile(cProject.ExportFolder)

                End If

            End If

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod())

        End Try
    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        'Save first
        If (SaveCurrent()) Then
            Dim eFileSelect As New clsFileSel


            Dim filterstring = eFileSelect.BuildFilter({"xml"})

            ' The dialog starts in the export folder, where cmdExport writes its files.
            Dim Filename = eFileSelect.GetFileWithFilter(cProject.ExportFolder, "EbookRecipeFile.xml", "Choose an XML file", "*.xml", filterstring)

            If (Filename.Length > 0) Then
                Dim eRecipe = New LibYW7.clsEpubRecipe
                Dim strXML = cFile.ReadUnicodeForcedF(Filename)
                If eRecipe.CreateFromXML(strXML) Then

                    ' The imported recipe is added with whatever key its XML carried and becomes
                    ' the recipe shown in the form.
                    cProject.cEpubRecipes.Add(eRecipe, "")
                    mvarCurrentRecipe = eRecipe
                    DataToForm()
                Else
                    MsgBox("Unable to import from " + Filename)
                End If


            End If
        End If
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        If SaveCurrent() Then
            ' The form is hidden rather than closed, and only after a successful save, so on
            ' failure it stays open for correction.
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Sub dtPubDate_ValueChanged(sender As Object, e As EventArgs) Handles dtPubDate.ValueChanged

    End Sub
End Class
