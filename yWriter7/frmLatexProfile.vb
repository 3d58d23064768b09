' Edits one LaTeX export profile: a title, ISBN and publisher variable names, a header file chosen
' from the project's list, and a list of active tags picked from the project's pool of tags.
' DataToForm fills the controls from a tagged string, and FormToData writes them back into the
' same element names. Save checks the input and hides the dialog with OK, so the caller can still
' read the controls through FormToData. Tags are copied into the active list by dragging from the
' pool list. They leave it by the Delete key or by dragging them back out.
Imports System.Text
Imports System.Reflection
Imports LibLorbeto.SJFile
Imports LibLorbetoWin.Globals
Imports LibYW7

Public Class frmLatexProfile
    ''' <summary>
    ''' Project shared by every handler; it supplies the tag pool, the header file list, the most
    ''' recent header and the project path.
    ''' </summary>
    Private cProject As clsProject

    Public Sub New(ProjectClass As clsProject)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cProject = ProjectClass
        Call FillLatexExporterCombo()
    End Sub

    ''' <summary>
    ''' Returns False on any exception, which can leave the controls partly filled. The active list
    ''' is only added to here, never cleared.
    ''' </summary>
    Public Function DataToForm(strXML As String) As Boolean
        Try
            txtTitle.Text = cFile.StripBadFileChar(cXML.Extract(strXML, "Title"))
            txtISBNVar.Text = cXML.Extract(strXML, "ISBNVar")
            txtPubVar.Text = cXML.Extract(strXML, "PubVar")
            ' Sets the text rather than the selection, so a header that is not in the project's
            ' list still shows and is saved as typed.
            cmbLatexExporters.Text = cXML.Extract(strXML, "LatexFile")
            lblLatexFile.Text = cFile.FileOnly(cmbLatexExporters.Text)
            ' FormToData ends every tag with a comma, so the last piece is empty and is skipped
            ' below. For example, "a,b," splits into "a", "b" and "", which adds a and b.
            Dim strTags() As String = Split(cXML.Extract(strXML, "Tags"), ",")
            ListAllTags.Items.Clear()
            ' The pool comes from the project, not from the profile string; the profile stores
            ' only the active tags.
            For Each T As String In cProject.AllRecipeTags
                ListAllTags.Items.Add(T)
            Next
            For Each s As String In strTags
                If s.Length > 0 Then ListActiveTags.Items.Add(s)
            Next
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Besides building the string, this replaces the project's whole tag pool with the current
    ''' pool list. Any error is re-thrown to the caller.
    ''' </summary>
    Public Function FormToData() As String
        Try
            Dim sbBld As New StringBuilder
            sbBld.AppendLine(cXML.Enclose(txtTitle.Text, "Title"))
            sbBld.AppendLine(cXML.Enclose(txtISBNVar.Text, "ISBNVar"))
            sbBld.AppendLine(cXML.Enclose(txtPubVar.Text, "PubVar"))
            sbBld.AppendLine(cXML.Enclose(cmbLatexExporters.Text, "LatexFile"))
            Dim strTags As String = ""
            For Each TagX As String In ListActiveTags.Items
                ' Two tags a and b give "a,b,", which the split in DataToForm reverses.
                strTags = strTags & TagX & ","
            Next
            sbBld.AppendLine(cXML.Enclose(strTags, "Tags"))
            UpdateProjectTags()
            Return (sbBld.ToString())
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Bad characters are stripped before the empty check, so a title made only of such
        ' characters is rejected.
        txtTitle.Text = cFile.StripBadFileChar(txtTitle.Text)
        Try
            If txtTitle.Text.Trim.Length = 0 Then
                MsgBox("Please specify a valid title for this profile")
                txtTitle.Focus()
                Exit Sub
            End If
            ' The header may be a full path or a path relative to the project folder; save is
            ' refused only when neither exists.
            If cFile.FileExists(cmbLatexExporters.Text) = False AndAlso cFile.FileExists(IO.Path.Combine(cProject.ProjectPath(), cmbLatexExporters.Text)) = False Then
                MsgBox("Latex header file does not exist.")
                cmbLatexExporters.Focus()
                Exit Sub
            End If
            ' Hide rather than Close keeps the form's controls alive for FormToData after the
            ' dialog returns.
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbLatexExporters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLatexExporters.SelectedIndexChanged
        Try
            ' Only the file name is shown; the full text stays in the combo. Errors are ignored.
            lblLatexFile.Text = cFile.FileOnly(cmbLatexExporters.Text)
            ToolTip1.SetToolTip(lblLatexFile, cFile.FileOnly(cmbLatexExporters.Text))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub cmdAddLatex_Click(sender As Object, e As EventArgs) Handles cmdAddLatex.Click
        ' An empty return means no file was chosen. The combo is refilled either way.
        Dim strFileToAdd As String = cFileSel.GetFile(cProject.ProjectPath(), "LatexHeader.txt", "Choose an existing Latex header file", "*.txt")
        If strFileToAdd <> "" Then
            cProject.AddToLatexHeaders(strFileToAdd)
        End If
        Call FillLatexExporterCombo()
    End Sub

    Private Sub FillLatexExporterCombo()
        cmbLatexExporters.Items.Clear()
        Try
            For Each tmpLatex As String In cProject.LatexHeaders
                cmbLatexExporters.Items.Add(tmpLatex)
            Next
            ' After refilling, the combo shows the project's most recent header. On failure the
            ' error is logged and the combo may be left partly filled.
            cmbLatexExporters.Text = cProject.MRULatexRecipe
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            Exit Sub
        End Try
    End Sub

    Private Sub txtTitle_TextChanged(sender As Object, e As EventArgs) Handles txtTitle.TextChanged

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub frmLatexProfile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Replaces the placeholders in the designer label text with the tag names the export uses.
        lblLatexTag.Text = Replace(lblLatexTag.Text, "@@@", "Latex_ISBN")
        lblPubYearTag.Text = Replace(lblPubYearTag.Text, "XXX", "PubYear")
        Me.Icon = My.Resources.yWriter7ico
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
        ' Translation runs only for languages other than English; the theme is applied last.
        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If
        cTheme.SetTheme(Me)
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        Try
            Dim strFileToRemove As String = cmbLatexExporters.Text
            If strFileToRemove.Length > 0 Then
                ' Clearing the most recent header means the refill below leaves the combo text
                ' empty.
                cProject.RemoveFromLatexExporters(strFileToRemove)
                cProject.MRULatexRecipe = ""
                FillLatexExporterCombo()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdDeleteSelected_Click(sender As Object, e As EventArgs) Handles cmdDeleteSelected.Click
        Try
            Dim intIndex As Integer
            ' Removing from the highest selected index down keeps the lower indices valid. With
            ' items 1 and 3 selected, 3 goes first and 1 is still item 1.
            For intIndex = ListAllTags.SelectedIndices.Count - 1 To 0 Step -1
                ListAllTags.Items.RemoveAt(ListAllTags.SelectedIndices(intIndex))
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdAddUpdate_Click(sender As Object, e As EventArgs) Handles cmdAddUpdate.Click
        Dim Entry As String = Me.txtTag.Text
        If Entry.Trim.Length = 0 Then
            MsgBox("Please supply a tag first")
            Exit Sub
        End If
        ' txtTag.Tag holds the pool entry loaded for editing. If that entry is found, it is
        ' removed so the Add below works as a rename, which moves the item to the end. With no
        ' stored entry, the text is simply appended.
        If txtTag.Tag IsNot Nothing Then
            Dim strOriginal As String = txtTag.Tag.ToString()
            If strOriginal.Length > 0 Then
                Dim intSelected As Integer = ListAllTags.FindStringExact(strOriginal)
                If intSelected >= 0 Then
                    ListAllTags.Items.RemoveAt(intSelected)
                End If
            End If
        End If
        ListAllTags.Items.Add(Entry)
        txtTag.Text = ""
        ' Clearing the stored entry makes the next Add a new tag rather than another rename.
        txtTag.Tag = ""
    End Sub

    ''' <summary>
    ''' Rebuilds the project's pool from the list. Errors are swallowed, so a failure partway leaves
    ''' the pool partly rebuilt.
    ''' </summary>
    Private Sub UpdateProjectTags()
        Try
            cProject.ClearAllRecipeTags()
            For Each TagX As String In ListAllTags.Items
                cProject.AddToAllRecipes(TagX)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListAllTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListAllTags.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Loads the selected pool tag into the text box and remembers its original text for
    ''' cmdAddUpdate_Click.
    ''' </summary>
    Private Sub ListAllTags_SelectedValueChanged(sender As Object, e As EventArgs) Handles ListAllTags.SelectedValueChanged
        Try
            If ListAllTags.SelectedItem IsNot Nothing Then
                txtTag.Text = ListAllTags.SelectedItem.ToString
                txtTag.Tag = ListAllTags.SelectedItem.ToString()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListActiveTags_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListActiveTags.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Deletes the selected active tags in reverse index order, as in cmdDeleteSelected_Click.
    ''' </summary>
    Private Sub ListActiveTags_KeyUp(sender As Object, e As KeyEventArgs) Handles ListActiveTags.KeyUp
        If e.KeyCode = Keys.Delete Then
            For intIndex As Integer = ListActiveTags.SelectedIndices.Count - 1 To 0 Step -1
                ListActiveTags.Items.RemoveAt(ListActiveTags.SelectedIndices(intIndex))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds the dropped tag only if it is not already active, so the active list holds no
    ''' duplicates.
    ''' </summary>
    Private Sub ListActiveTags_DragDrop(sender As Object, e As DragEventArgs) Handles ListActiveTags.DragDrop
        Dim strName As String = CStr(e.Data.GetData(DataFormats.StringFormat))
        If ListActiveTags.FindStringExact(strName) < 0 Then ListActiveTags.Items.Add(strName)
    End Sub

    ''' <summary>
    ''' Dragging out of the active list offers Move. The pool list accepts Move, but its drop
    ''' handler adds nothing, so dragging an active tag onto the pool only removes it from the
    ''' active list.
    ''' </summary>
    Private Sub ListActiveTags_MouseDown(sender As Object, e As MouseEventArgs) Handles ListActiveTags.MouseDown
        If ListActiveTags.Items.Count = 0 Then Exit Sub
        ' Get the index of the item the mouse is below.
        Dim index As Integer = ListActiveTags.IndexFromPoint(e.X, e.Y)
        If (index >= 0) Then
            ' The mouse is over an item, begin dragging the item.
            Dim str As String = ListActiveTags.Items(index).ToString()

            ' Initiate dragging.
            Dim res As DragDropEffects = Me.DoDragDrop(str, DragDropEffects.Move)
            If (res = DragDropEffects.Move) Then
                ' Remove the item from the listbox.
                ListActiveTags.Items.RemoveAt(ListActiveTags.IndexFromPoint(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub ListAllTags_DragEnter(sender As Object, e As DragEventArgs) Handles ListAllTags.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub ListAllTags_DragDrop(sender As Object, e As DragEventArgs) Handles ListAllTags.DragDrop
        If e.Effect = DragDropEffects.Move Then
        End If
    End Sub

    ''' <summary>
    ''' Accepts a Copy only for names not already active. A drag within this list therefore shows
    ''' None and changes nothing.
    ''' </summary>
    Private Sub ListActiveTags_DragEnter(sender As Object, e As DragEventArgs) Handles ListActiveTags.DragEnter
        Dim strName As String = CStr(e.Data.GetData(DataFormats.StringFormat))
        If ListActiveTags.FindStringExact(strName) < 0 Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The pool list offers only Copy, so dragging a tag into the active list leaves the pool
    ''' unchanged.
    ''' </summary>
    Private Sub ListAllTags_MouseDown(sender As Object, e As MouseEventArgs) Handles ListAllTags.MouseDown
        If ListAllTags.Items.Count = 0 Then Exit Sub
        ' Get the index of the item the mouse is below.
        Dim index As Integer = ListAllTags.IndexFromPoint(e.X, e.Y)
        If (index >= 0) Then
            ' The mouse is over an item, begin dragging the item.
            Dim str As String = ListAllTags.Items(index).ToString()
            ' Initiate dragging.
            Me.DoDragDrop(str, DragDropEffects.Copy)
        End If
    End Sub
End Class
