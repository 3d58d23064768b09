' Lets the user create or edit one named ebook exporter (a recipe of metadata, output options,
' command-line parameters and tags) for a project, and save it to its own settings file in the
' project's EBK folder. The constructor either loads that file or clears the settings and fills in
' project values. DataToForm copies settings into the controls, and FormToData copies them back.
' Tags move between a project-wide list and this exporter's active list by drag and drop. Saving
' also writes the tool paths to the global settings, replaces the project's tag list, and records
' the recipe name on the project.
Imports System.Reflection
Imports System.Web
Imports LibYW7.clsEpub
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin.modGlobals

Public Class frmMobiEpub
    Const CALIBRE_EXENAME As String = "Calibre.exe"

    ''' <summary>
    ''' Holds the settings of the exporter being edited. LoadExporter replaces it with a fresh
    ''' instance, so keys from an earlier file are not carried over, and NewExporter empties it
    ''' instead.
    ''' </summary>
    Private cExporter As New LibLorbeto.clsSettings
    Private cProjectLocal As LibYW7.clsProject
    ''' <summary>
    ''' Set only by LoadExporter, so a new exporter starts with an empty name box.
    ''' </summary>
    Private CurrentExporterName As String = ""

    ''' <summary>
    ''' The project reference is kept and changed in place: FormToData rewrites its recipe tag list
    ''' and most-recent recipe name.
    ''' </summary>
    Public Sub New(ByRef cProject As LibYW7.clsProject, ByVal ExporterName As String)

        ' This call is required by the designer.
        InitializeComponent()

        cProjectLocal = cProject

        ' An empty name means a new exporter, so there is no file to load.
        If ExporterName = "" Then
            NewExporter()
        Else
            LoadExporter(ExporterName)
        End If
    End Sub

    Private Sub txtBlurb_TextChanged(sender As Object, e As EventArgs) Handles txtBlurb.TextChanged

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim ExporterName As String
        ExporterName = txtExportName.Text
        ' The name becomes part of a file name, so it is cleaned before the empty check; a name
        ' made only of removed characters is rejected like a blank one.
        cFile.CleanString(ExporterName)
        If ExporterName.Length = 0 Then
            MsgBox("Please specify a name for this exporter")
            Exit Sub
        End If
        SaveExporter(ExporterName)

    End Sub

    Private Sub SaveExporter(ByVal ExporterName As String)
        ' The file path is derived from the project's EBK folder and the exporter name, so saving
        ' under a new name leaves the old file in place.
        Dim strFilename As String = LibYW7.clsEpub.CreateFilenameFromExportName(cProjectLocal.EBKFolder, ExporterName)
        ' The controls must be copied into cExporter before it is written, or the file would hold
        ' stale values.
        FormToData()
        cExporter.SaveSettings(strFilename)
    End Sub

    Private Sub NewExporter()
        ' Clearing first makes DataToForm fall back to every default. The lines after it then
        ' replace the title, author and blurb with the project's own values.
        cExporter.DeleteAllSettings()
        DataToForm()
        txtBlurb.Text = cProjectLocal.DescText
        txtAuthor.Text = cProjectLocal.AuthorName
        txtTitle.Text = cProjectLocal.Title
        ' Only the author sort is derived from the project; the title sort keeps its default.
        txtAuthorSort.Text = cText.NameToSurnameFirst(txtAuthor.Text)
    End Sub

    Private Sub Label21_Click(sender As Object, e As EventArgs) Handles Label21.Click
        cWWW.WebSiteVisit("https://calibre-ebook.com/")
    End Sub

    Private Sub cmdTitleToSort_Click(sender As Object, e As EventArgs) Handles cmdTitleToSort.Click
        txtTitleSort.Text = txtTitle.Text
    End Sub

    Private Sub cmdAuthorToSort_Click(sender As Object, e As EventArgs) Handles cmdAuthorToSort.Click
        Dim strAuthor As String
        strAuthor = txtAuthor.Text
        ' The text is trimmed before the space test. So "  Plato " becomes "Plato", has no space
        ' and is copied as is, while "Jane Doe" has a space and is reordered by
        ' NameToSurnameFirst.
        strAuthor = strAuthor.Trim
        If strAuthor.Contains(" ") Then
            txtAuthorSort.Text = cText.NameToSurnameFirst(strAuthor)
        Else
            txtAuthorSort.Text = strAuthor
        End If
    End Sub

    Private Sub cmdPickCover_Click(sender As Object, e As EventArgs) Handles cmdPickCover.Click
        Dim strFileName As String = ""
        ' The dialog opens in the folder of the last chosen cover, or in My Documents the first
        ' time.
        Dim strDefaultFolder As String = cSettings.sGet("CoverPathPrevious", LibLorbetoWin.modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments)
        strFileName = cFileSel.GetFileWithFilter(strDefaultFolder, "Coverfile.jpg", "Select a cover file (jpg, png)", "*.jpg|*.png", "Image Files|*.jpg;*.png")
        If strFileName.Length > 0 Then
            txtCoverFile.Text = strFileName
            cSettings.sSet("CoverPathPrevious", cFile.PathOnly(strFileName))
        End If
    End Sub

    Private Sub cmdCalibrePath_Click(sender As Object, e As EventArgs) Handles cmdCalibrePath.Click
        Dim strFileName As String = ""
        Dim strDefaultFolder As String = cSettings.sGet("CalibrePathPrevious", LibLorbetoWin.modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments)
        strFileName = cFileSel.GetFileWithFilter(strDefaultFolder, "Calibre.exe", "Locate Calibre.exe", CALIBRE_EXENAME, "Calibre exe file|Calibre.exe")
        If strFileName.Length > 0 Then
            ' Only the folder is stored, not the path of the exe itself.
            txtCalibrePath.Text = cFile.PathOnly(strFileName)
            cSettings.sSet("CalibrePathPrevious", cFile.PathOnly(strFileName))
        End If
    End Sub

    Private Sub FormToData()
        Dim e As IEnumerator
        Dim strTag As String
        cExporter.sSet("Title", txtTitle.Text)
        cExporter.sSet("TitleSort", txtTitleSort.Text)

        cExporter.sSet("ExportToEpub", chkExportToEpub.Checked)
        cExporter.sSet("ExportToMobi", chkExportToMobi.Checked)

        cExporter.sSet("Author", txtAuthor.Text)
        cExporter.sSet("AuthorSort", txtAuthorSort.Text)
        cExporter.sSet("Publisher", txtPublisher.Text)
        cExporter.sSet("MobiISBN", txtMobiISBN.Text)
        cExporter.sSet("EpubISBN", txtEpubISBN.Text)
        cExporter.sSet("Blurb", txtBlurb.Text)

        cExporter.sSet("EpubParam", txtEpubParam.Text)
        cExporter.sSet("MobiParam", txtMobiParam.Text)

        cExporter.sSet("PubDate", dtPubDate.Value)
        cExporter.sSet("CoverFile", txtCoverFile.Text)
        cExporter.sSet("Language", txtLanguage.Text)
        cExporter.sSet("SeriesName", txtSeriesName.Text)
        cExporter.sSet("SeriesNumber", txtSeriesNumber.Text)
        cExporter.sSet("Tags", txtTags.Text)

        cExporter.sSet("MobiVarPrefix", txtMobiPrefix.Text)
        cExporter.sSet("EpubVarPrefix", txtEpubPrefix.Text)

        cExporter.sSet("ExcludeMobiTags", txtMobiExclude.Text)
        cExporter.sSet("ExcludeEpubTags", txtEpubExclude.Text)

        cExporter.sSet("OverrideMobiCMDLine", chkOverrideMobi.Checked)
        cExporter.sSet("OverrideEpubCMDLine", chkOverrideEpub.Checked)

        ' The set is deleted and rebuilt from the list, so tags removed from the active list do
        ' not stay in the saved file.
        cExporter.DeleteASet("ExporterTags") 'remove tags from lits of tags for THIS expotrter
        e = ListActiveTags.Items.GetEnumerator
        While e.MoveNext
            strTag = e.Current
            cExporter.AddToSet("ExporterTags", strTag)
        End While
        ' The tool paths and the check flag go to the global settings, not the exporter file, so
        ' every exporter shares them.
        cSettings.sSet("CalibrePath", txtCalibrePath.Text)
        cSettings.sSet("EpubCheckPath", txtEpubCheckPath.Text)
        cSettings.sSet("DoEpubCheck", chkRunEpubCheck.Checked)

        ' The project's full tag list is replaced by what the all-tags list holds now, including
        ' tags added or deleted in this dialog.
        UpdateProjectTags() 'keep all tags since we need to eb sure that these are always added to the entire project list
        ' The raw box text is stored here, not the cleaned name that was used for the file.
        cProjectLocal.MRUEbookRecipe = txtExportName.Text

    End Sub

    Private Sub DataToForm()
        Dim ActiveListTags As String
        Dim e As IEnumerator

        Try
            txtExportName.Text = CurrentExporterName

            ListAllTags.Items.Clear()
            ' The all-tags list is rebuilt from the project each time, while the active list below
            ' is appended to without being cleared.
            e = cProjectLocal.AllRecipeTags.GetEnumerator
            While e.MoveNext()
                ListAllTags.Items.Add(CStr(e.Current))
            End While

            'now add active tags from the spcific settings
            For i As Integer = 1 To cExporter.SetCount("ExporterTags")
                ActiveListTags = cExporter.ReadFromSet("ExporterTags", i).ToString
                ListActiveTags.Items.Add(ActiveListTags)
            Next

            chkExportToEpub.Checked = cExporter.sGet("ExportToEpub", True)
            chkExportToMobi.Checked = cExporter.sGet("ExportToMobi", True)
            txtTitle.Text = cExporter.sGet("Title", "The Book Title")
            txtTitleSort.Text = cExporter.sGet("TitleSort", "Book Title,The")

            txtAuthor.Text = cExporter.sGet("Author", "First Last")
            txtAuthorSort.Text = cExporter.sGet("AuthorSort", "Last,First")

            ' Uses the author just loaded as the fallback, so this line must stay after the author
            ' line.
            txtPublisher.Text = cExporter.sGet("Publisher", txtAuthor.Text)
            txtMobiISBN.Text = cExporter.sGet("MobiISBN", "")
            txtEpubISBN.Text = cExporter.sGet("EpubISBN", "")
            txtBlurb.Text = cExporter.sGet("Blurb", "")

            txtEpubParam.Text = cExporter.sGet("EpubParam", LibYW7.clsEpub.strDefaultEpubParam)
            txtMobiParam.Text = cExporter.sGet("MobiParam", LibYW7.clsEpub.strDefaultMobiParam)

            ' A new exporter gets today's date without a time part.
            dtPubDate.Value = cExporter.sGet("PubDate", Now.Date)
            txtCoverFile.Text = cExporter.sGet("CoverFile", "")
            txtLanguage.Text = cExporter.sGet("Language", "English")
            txtSeriesName.Text = cExporter.sGet("SeriesName", "")
            txtSeriesNumber.Text = cExporter.sGet("SeriesNumber", "")
            txtTags.Text = cExporter.sGet("Tags", "")

            txtMobiExclude.Text = cExporter.sGet("ExcludeMobiTags", "")
            txtEpubExclude.Text = cExporter.sGet("ExcludeEpubTags", "")

            chkOverrideMobi.Checked = cExporter.sGet("OverrideMobiCMDLine", False)
            chkOverrideEpub.Checked = cExporter.sGet("OverrideEpubCMDLine", False)

            txtMobiPrefix.Text = cExporter.sGet("MobiVarPrefix", "mobi_")
            txtEpubPrefix.Text = cExporter.sGet("EpubVarPrefix", "epub_")

            txtCalibrePath.Text = cSettings.sGet("CalibrePath", "C:\Program Files (x86)\Calibre2\")
            txtEpubCheckPath.Text = cSettings.sGet("EpubCheckPath", "")
            chkRunEpubCheck.Checked = cSettings.sGet("DoEpubCheck", False)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub LoadExporter(ByVal ExportName As String)
        Dim strFilename As String
        CurrentExporterName = ExportName
        cExporter = New LibLorbeto.clsSettings
        strFilename = LibYW7.clsEpub.CreateFilenameFromExportName(cProjectLocal.EBKFolder, ExportName)
        cExporter.LoadSettings(strFilename)
        DataToForm()
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Dim strExporterName As String
        Try
            strExporterName = txtExportName.Text
            cFile.CleanString(strExporterName)
            ' A blank cleaned name skips saving, but the dialog still closes with OK.
            If strExporterName.Length > 0 Then SaveExporter(strExporterName)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmMobiEpub_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter7ico
        cFormFont.SetFormFont(Me, cUIFont.UIFont)

        ' Translation is skipped for English, which is taken as the language the form is built in.
        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If
        cTheme.SetTheme(Me)

    End Sub

    Private Sub cmdMobiDefault_Click(sender As Object, e As EventArgs) Handles cmdMobiDefault.Click
        txtMobiParam.Text = strDefaultMobiParam
    End Sub

    Private Sub cmdEpubDefault_Click(sender As Object, e As EventArgs) Handles cmdEpubDefault.Click
        txtEpubParam.Text = strDefaultEpubParam
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub cmdAddUpdate_Click(sender As Object, e As EventArgs) Handles cmdAddUpdate.Click
        'add or update a tag to the list
        Dim strTag As String
        strTag = txtTag.Text
        If strTag.Trim.Length = 0 Then
            MsgBox("Please supply a tag first")
            Exit Sub
        End If

        ' Tag holds the text the tag had when it was picked from the list. When it is set, this is
        ' an edit, so the old entry is removed before the new text is added.
        If txtTag.Tag IsNot Nothing Then
            Dim original As String
            original = txtTag.Tag.ToString()
            If original.Length > 0 Then 'take the original out if necessary
                Dim index As Integer
                index = ListAllTags.FindStringExact(original)
                If index >= 0 Then
                    ListAllTags.Items.RemoveAt(index)
                End If
            End If
        End If

        ' No duplicate check is made, so adding a tag text that is already present gives two
        ' entries.
        ListAllTags.Items.Add(strTag)
        txtTag.Text = ""
        ' Clears the edit marker so the next add inserts a new tag and does not replace one.
        txtTag.Tag = ""
    End Sub

    Private Sub cmdDeleteSelected_Click(sender As Object, e As EventArgs) Handles cmdDeleteSelected.Click
        'remove the selected tags from the list
        Try
            ' Items are removed from the highest selected index down, so earlier removals don't
            ' shift the indexes still to come. With indices 1 and 3 selected, item 3 goes first,
            ' then item 1.
            For i As Integer = ListAllTags.SelectedIndices.Count - 1 To 0 Step -1
                ListAllTags.Items.RemoveAt(ListAllTags.SelectedIndices(i))
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub UpdateProjectTags()
        Dim listItem As String
        Dim e As IEnumerator
        Try
            cProjectLocal.ClearAllRecipeTags()
            e = ListAllTags.Items.GetEnumerator
            While e.MoveNext
                listItem = e.Current
                cProjectLocal.AddToAllRecipes(listItem)
            End While
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListAllTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListAllTags.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Picking a tag loads it into the edit box and marks it as the original, so cmdAddUpdate
    ''' renames it.
    ''' </summary>
    Private Sub ListAllTags_SelectedValueChanged(sender As Object, e As EventArgs) Handles ListAllTags.SelectedValueChanged
        Try
            If ListAllTags.SelectedItem IsNot Nothing Then
                txtTag.Text = ListAllTags.SelectedItem.ToString()
                txtTag.Tag = ListAllTags.SelectedItem.ToString()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListActiveTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListActiveTags.SelectedIndexChanged

    End Sub

    Private Sub ListActiveTags_KeyUp(sender As Object, e As KeyEventArgs) Handles ListActiveTags.KeyUp
        ' Deletes only from the active list; the tag stays in the all-tags list.
        If e.KeyCode = Keys.Delete Then 'delete key
            For i As Integer = ListActiveTags.SelectedIndices.Count - 1 To 0 Step -1
                ListActiveTags.Items.RemoveAt(ListActiveTags.SelectedIndices(i))
            Next
        End If
    End Sub

    Private Sub ListActiveTags_DragDrop(sender As Object, e As DragEventArgs) Handles ListActiveTags.DragDrop
        Dim strTag As String = CStr(e.Data.GetData(DataFormats.StringFormat))
        ' Checked again here as well as in DragEnter, so a tag is never added twice.
        If ListActiveTags.FindStringExact(strTag) >= 0 Then Exit Sub ' filter out duplicates
        ListActiveTags.Items.Add(strTag)
    End Sub

    Private Sub ListActiveTags_MouseDown(ByVal sender As Object, e As MouseEventArgs) Handles ListActiveTags.MouseDown
        If ListActiveTags.Items.Count = 0 Then Exit Sub
        ' A click that misses every item returns a negative index, and no drag starts.
        Dim index As Integer = ListActiveTags.IndexFromPoint(e.X, e.Y)
        If index < 0 Then Exit Sub
        Dim strTag As String = ListActiveTags.Items(index).ToString()
        Dim de As DragDropEffects
        ' DoDragDrop waits until the drop ends. Move is only returned when the drop lands on the
        ' all-tags list, whose DragEnter offers Move, so dragging an active tag there removes it
        ' from this list.
        de = DoDragDrop(strTag, DragDropEffects.Move)
        If de = DragDropEffects.Move Then
            ListActiveTags.Items.RemoveAt(ListActiveTags.IndexFromPoint(e.X, e.Y))
        End If
    End Sub

    Private Sub ListAllTags_DragEnter(ByVal sender As Object, e As DragEventArgs) Handles ListAllTags.DragEnter
        ' Offering Move is what lets the active list drop its item; the drop handler adds nothing,
        ' because the tag is already in the all-tags list.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub ListAllTags_DragDrop(ByVal sender As Object, e As DragEventArgs) Handles ListAllTags.DragDrop
    End Sub

    Private Sub ListActiveTags_DragEnter(ByVal sender As Object, e As DragEventArgs) Handles ListActiveTags.DragEnter
        'the dropped item should not have a tag already in the list
        Dim strTag As String = CStr(e.Data.GetData(DataFormats.StringFormat))
        ' This also blocks drags within the active list, since the dragged tag is already there,
        ' so such a drag never removes anything.
        If (ListActiveTags.FindStringExact(strTag) >= 0) Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub ListAllTags_MouseDown(ByVal sender As Object, e As MouseEventArgs) Handles ListAllTags.MouseDown
        If ListAllTags.Items.Count = 0 Then Exit Sub
        Dim index As Integer = ListAllTags.IndexFromPoint(e.X, e.Y)
        If index < 0 Then Exit Sub
        Dim strTag As String = ListAllTags.Items(index).ToString()
        ' Copy leaves the tag in the all-tags list; the active list accepts Copy only for tags it
        ' lacks.
        DoDragDrop(strTag, DragDropEffects.Copy)
    End Sub

    Private Sub chkOverrideMobi_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverrideMobi.CheckedChanged
        ' The parameter box and its reset button are shown only while the override is checked;
        ' their text is saved either way.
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

    Private Sub cmdEpubCheckPath_Click(sender As Object, e As EventArgs) Handles cmdEpubCheckPath.Click
        Dim strFileName As String = ""
        Dim strDefaultFolder As String = cSettings.sGet("EpubCheckPathPrevious", LibLorbetoWin.modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments)
        strFileName = cFileSel.GetFileWithFilter(strDefaultFolder, "EpubCheck.jar", "Locate EpubCheck.jar", "EpubCheck.jar", "EpubCheck jar file|EpubCheck.jar")
        If strFileName.Length > 0 Then
            ' As with the converter, only the folder of the jar is kept.
            txtEpubCheckPath.Text = cFile.PathOnly(strFileName)
            cSettings.sSet("EpubCheckPathPrevious", cFile.PathOnly(strFileName))
        End If
    End Sub

    Private Sub txtEpubPrefix_TextChanged(sender As Object, e As EventArgs) Handles txtEpubPrefix.TextChanged

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub
End Class
