' Lets the user edit a LaTeX export profile (clsLatexRecipe) for a project: title, ISBN and
' publication variables, header file, book size and style, and optional per-profile overrides of
' the project's LaTeX settings. DataToForm copies a recipe into the controls and FormToData copies
' them back. SaveCurrent is the shared validation step that Save, Export and Import all run first.
' Save and Cancel only set DialogResult and hide the form, so its controls can still be read after
' the dialog returns. Book sizes and styles are checked against the global cBookSizes and
' cBookStyles collections, which DataToForm reloads from their files.
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports System.IO
''' <summary>
''' Form to control generation of Latex profiles
''' </summary>
Public Class frmEditLatexRecipe

    ''' <summary>
    ''' Project the profile belongs to; it supplies header lists, divider lists, default LaTeX
    ''' settings and the export folder.
    ''' </summary>
    Private cProject As clsProject

    Public Sub New(ProjectClass As clsProject)
        InitializeComponent()
        cProject = ProjectClass
        ' Fills the header combo and preselects the project's most recently used header, since no
        ' explicit selection is passed.
        FillLatexExporterCombo("")
    End Sub

    Public Function DataToForm(Record As clsLatexRecipe) As Boolean

        Try
            ' A missing record is shown with the default values of a fresh clsLatexRecipe; the
            ' caller's own variable stays Nothing.
            If Record Is Nothing Then Record = New clsLatexRecipe
            txtTitle.Text = Record.LatexRecipeTitle
            txtISBNVar.Text = Record.ISBNVar
            txtPubVar.Text = Record.PubVar
            cmbLatexHeaders_Legacy.Text = Record.LatexHeaderFile_Legacy
            lblLatexFile.Text = cFile.FileOnly(Record.LatexHeaderFile_Legacy)
            Dim ListOfDividers As List(Of String) = cProject.ReadAllLatexDividers
            For Each divider As String In ListOfDividers
                ' Dividers are added only when not already listed, so repeated calls on the same
                ' form do not duplicate entries.
                If cmbLatexSceneDivider.FindStringExact(divider) < 0 Then cmbLatexSceneDivider.Items.Add(divider)
            Next
            cmbLatexSceneDivider.Text = cProject.LatexSceneDivider
            ' Sizes and styles are reloaded from file and their combos cleared on every call, so
            ' each combo lists exactly the keys currently in the file.
            cBookSizes.Load(LATEXBOOKSIZES_FILE)
            cmbBookSize.Items.Clear()
            For Each bookSize In cBookSizes
                cmbBookSize.Items.Add(bookSize.Key)
            Next
            cmbBookSize.Text = Record.BookSizeKey
            cBookStyles.Load(LATEXBOOKSTYLES_FILE)
            cmbBookStyle.Items.Clear()
            For Each style In cBookStyles
                cmbBookStyle.Items.Add(style.Key)
            Next
            cmbBookStyle.Text = Record.BookStyleKey

            If Record.OverrideProjectDefaults Then
                ' Checking this may raise optOverride_CheckedChanged, which fills the boxes with
                ' project values; the lines after it run later and replace those with the record's
                ' own values.
                optOverride.Checked = True
                chkLatexSingleQuotes.Checked = Record.LatexSingleQuotes(cProject)
                chkLatexSuppressTitles.Checked = Record.LatexSuppressChapterTitles(cProject)
                chkSuppressLatexPageNumbers.Checked = Record.LatexSuppressEarlyPageNums(cProject)
                chkNoLatexAuthor.Checked = Record.LatexSuppressAuthorAndTitle(cProject)
                txtLatexFileOverride.Text = Record.LatexHeaderFile_Legacy
            Else
                ' Raises optDefaults_CheckedChanged when the state changes, which hides the
                ' override group.
                optDefaults.Checked = True
            End If

            DataToForm = True
        Catch ex As Exception
            ' Any failure while loading is logged and reported through the False result.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            DataToForm = False
        End Try
    End Function

    Public Function FormToData(R As clsLatexRecipe) As Boolean
        Try
            If R Is Nothing Then R = New clsLatexRecipe
            ' The title also becomes the recipe's key, so two profiles with the same title share a
            ' key.
            R.Key = txtTitle.Text
            R.LatexRecipeTitle = txtTitle.Text
            R.ISBNVar = txtISBNVar.Text
            R.PubVar = txtPubVar.Text
            R.LatexHeaderFile_Legacy = cmbLatexHeaders_Legacy.Text
            R.BookStyleKey = cmbBookStyle.Text
            R.BookSizeKey = cmbBookSize.Text
            If optOverride.Checked Then
                R.OverrideProjectDefaults = True
                ' Override values are passed only when overriding; otherwise the recipe keeps
                ' whatever override values it already held.
                R.SetLatexOverrides(chkLatexSingleQuotes.Checked, chkLatexSuppressTitles.Checked,
                                    chkSuppressLatexPageNumbers.Checked, chkNoLatexAuthor.Checked,
                                    txtLatexFileOverride.Text)
            Else
                R.OverrideProjectDefaults = False
            End If
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            ' Logs the error and rethrows it, so a failure reaches the caller as an exception
            ' rather than as a False result.
            Throw ex
        End Try
    End Function

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        If SaveCurrent() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Function SaveCurrent() As Boolean
        ' Bad file-name characters are removed first because the title is later used as the export
        ' file name.
        txtTitle.Text = cFile.StripBadFileChar(txtTitle.Text)
        Try
            ' Checks run in order and stop at the first failure, which moves focus to the
            ' offending control. An empty combo is reported before an unknown key is checked.
            If txtTitle.Text.Trim.Length = 0 Then
                MsgBox("Please specify a valid title for this profile")
                txtTitle.Focus()
                Return False
            End If
            If cmbBookSize.Text.Length = 0 Then
                MsgBox("Please select a book size")
                cmbBookSize.Focus()
                Return False
            End If
            If cmbBookStyle.Text.Length = 0 Then
                MsgBox("Please select a book style")
                cmbBookStyle.Focus()
                Return False
            End If
            If Not cBookSizes.Contains(cmbBookSize.Text) Then
                MsgBox("Selected book size does not exist")
                ' An unknown key is cleared so the user must pick a listed size.
                cmbBookSize.Text = ""
                cmbBookSize.Focus()
                Return False
            End If
            If Not cBookStyles.Contains(cmbBookStyle.Text) Then
                MsgBox("Selected book style does not exist")
                cmbBookStyle.Text = ""
                cmbBookStyle.Focus()
                Return False
            End If

            ' Validation does not copy the form into a recipe; it only asks the project to save.
            cProject.RequestSave()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Private Sub cmbLatexExporters_SelectedIndexChanged(sender As Object,
                                                       e As EventArgs) Handles cmbLatexHeaders_Legacy.SelectedIndexChanged
        Try
            lblLatexFile.Text = cFile.FileOnly(cmbLatexHeaders_Legacy.Text)
            ' Both the label and its tooltip show the file name only. Any error here is ignored so
            ' a bad path cannot break selection.
            ToolTip1.SetToolTip(lblLatexFile, cFile.FileOnly(cmbLatexHeaders_Legacy.Text))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdAddLatex_Legacy_Click(sender As Object, e As EventArgs) Handles cmdAddLatex_Legacy.Click
        Dim r As String = cFileSel.GetFile(cProject.ProjectPath, "LatexHeader.txt", "Choose an existing Latex header file", "*.txt")
        If r <> "" Then
            ' The chosen file becomes the most recent header, so the refill below selects it.
            cProject.AddToLatexHeaders(r)
            cProject.MRULatexRecipe = r
        End If
        FillLatexExporterCombo("")
    End Sub

    Private Sub FillLatexExporterCombo(Optional Selected As String = "")
        ' Clearing runs outside the Try, so the combo is empty even if reading the project's list
        ' fails.
        cmbLatexHeaders_Legacy.Items.Clear()
        Try
            For Each item In cProject.LatexHeaders
                cmbLatexHeaders_Legacy.Items.Add(item)
            Next
            If Selected.Length > 0 Then
                cmbLatexHeaders_Legacy.Text = Selected
            Else
                cmbLatexHeaders_Legacy.Text = cProject.MRULatexRecipe
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub txtTitle_TextChanged(sender As Object, e As EventArgs) Handles txtTitle.TextChanged

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub frmEditLatexRecipe_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Replaces placeholders in the label text with the tag names the user should type into the
        ' header.
        lblLatexTag.Text = Replace(lblLatexTag.Text, "@@@", "Latex_ISBN")
        lblPubYearTag.Text = Replace(lblPubYearTag.Text, "XXX", "PubYear")
        StandardFormSetup(Me)
    End Sub

    Private Sub cmdRemove_Legacy_Click(sender As Object, e As EventArgs) Handles cmdRemove_Legacy.Click
        Try
            Dim t As String = cmbLatexHeaders_Legacy.Text
            If t.Length > 0 Then
                cProject.RemoveFromLatexExporters(t)
                ' The most recent header is cleared so the refill does not try to reselect the
                ' header that was just removed.
                cProject.MRULatexRecipe = ""
                FillLatexExporterCombo("")
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        Try
            If SaveCurrent() Then
                ' For example, the title "Paperback 6x9" is written to "Paperback 6x9.xml" in the
                ' export folder.
                Dim np As String = Path.Combine(cProject.ExportFolder, txtTitle.Text.Trim & ".xml")
                Dim cRecipe As New clsLatexRecipe
                If Me.FormToData(cRecipe) Then
                    Dim ts As String = cRecipe.DataAsXML
                    cFile.WriteUnicodeForced(np, ts)
                    ' Opens the export folder so the user can see the written file.
                    cFile.RunFile(cProject.ExportFolder)
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        ' The current form must pass validation before an import can replace what it shows.
        If Not SaveCurrent() Then Exit Sub
        Dim cFileSel As New clsFileSel
        Dim filt As String = cFileSel.BuildFilter({"xml"})
        Dim fn As String = cFileSel.GetFileWithFilter(cSpecialFolders.MyDocsFolder, "LatexRecipeFile.xml",
                                                      "Choose an XML file", "*.xml", filt)
        If fn.Length > 0 Then
            Dim cTempRecipe As New clsLatexRecipe
            If cTempRecipe.ConvertFromFile_Legacy(fn) Then
                ' The imported recipe is added to the project with an empty second argument, then
                ' shown in the form.
                cProject.cLatexRecipes.Add(cTempRecipe, "")
                If Not DataToForm(cTempRecipe) Then MsgBox("Unable to show the values imported from " & fn)
            Else
                MsgBox("Unable to import from " & fn)
            End If
        End If
    End Sub

    Private Sub optDefaults_CheckedChanged(sender As Object, e As EventArgs) Handles optDefaults.CheckedChanged
        If optDefaults.Checked Then
            GroupBoxOverride.Visible = False
        End If
    End Sub

    Private Sub optOverride_CheckedChanged(sender As Object, e As EventArgs) Handles optOverride.CheckedChanged
        If optOverride.Checked Then
            GroupBoxOverride.Visible = True
            ' Switching to override starts every box from the project-wide setting, which the user
            ' can then change for this profile.
            chkLatexSingleQuotes.Checked = cProject.LatexSingleQuotes
            chkLatexSuppressTitles.Checked = cProject.LatexSuppressChapterTitles
            chkSuppressLatexPageNumbers.Checked = cProject.LatexSuppressEarlyPageNums
            chkNoLatexAuthor.Checked = cProject.LatexSuppressAuthorAndTitle
        End If
    End Sub

    Private Sub cmdLatexSettings_Click(sender As Object, e As EventArgs) Handles cmdLatexSettings.Click
        ' Opens project settings modally on the LaTeX tab, where the defaults used by the
        ' "defaults" option are edited.
        Dim F As New frmProjectSettings(cProject)
        F.TabControl1.SelectTab(F.tabLatex)
        F.ShowDialog()
    End Sub

    Private Sub txtLatexFileOverride_TextChanged(sender As Object, e As EventArgs) Handles txtLatexFileOverride.TextChanged

    End Sub
End Class
