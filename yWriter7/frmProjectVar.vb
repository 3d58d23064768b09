' Edits a project's variables in a dialog. DisplayVar must be called first: it hands over the
' shared collection, which FillList copies into the list box. Picking an entry loads its title,
' rich-text value, tag string and condition into the fields. AddUpdate writes the fields back
' through SaveVar, either onto entries whose title matches or onto a new entry added to the
' collection. Delete and paste change the collection and then refill the list, and the project's
' export tags become menu items that append to the tag box.
Imports System.ComponentModel
Imports LibLorbeto
Imports LibLorbetoWin.Globals.modGlobals
Imports LibYW7

Public Class frmProjectVar

    ''' <summary>
    ''' Set only by DisplayVar. FillList, deletes and pastes all read it, so it must be assigned
    ''' before the form is used.
    ''' </summary>
    Private cVars As clsVars

    Sub DisplayVar(cProject As clsProject, VarClass As clsVars, Title As String)
        Me.Text = Title
        cVars = VarClass
        FillList()
        ' Clearing first keeps repeated DisplayVar calls from piling up duplicate tag items.
        ctxExportTags.Items.Clear()
        For Each et As String In cProject.AllRecipeTags
            Dim cm = New ToolStripMenuItem(et)
            AddHandler cm.Click, AddressOf CM_Click
            ctxExportTags.Items.Add(cm)
        Next
    End Sub

    Private Sub CM_Click(sender As Object, e As EventArgs)
        Try
            ' Tags are joined with semicolons. With "a" already in the box, clicking "b" gives
            ' "a;b".
            If TextBox1.TextLength > 0 Then TextBox1.Text &= ";"
            TextBox1.Text &= CType(sender, ToolStripMenuItem).Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FillList()
        ListVar.Items.Clear()
        For Each cVar As clsVar In cVars
            ListVar.Items.Add(cVar)
        Next

        cmbCond.Items.Clear()
        cmbCond.Items.Add("N/A")
        cmbCond.Items.Add("Only for custom exports")
        cmbCond.Items.Add("Only when exporting to ebook")
        cmbCond.Items.Add("Only when exporting to LaTeX")
        cmbCond.Items.Add("Only when exporting to Html")
        cmbCond.Items.Add("Only when exporting to Rtf")
        cmbCond.Items.Add("Only when exporting to DocX")

    End Sub

    Private Sub ListVar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListVar.SelectedIndexChanged
        Try
            If ListVar.SelectedItem Is Nothing Then Exit Sub

            Dim cVar As clsVar = CType(ListVar.SelectedItem, clsVar)
            txtVariable.Text = cVar.Title

            ' Loading the value as RTF can fail, so the stored value is then shown as plain text
            ' instead.
            Try
                txtValue.Rtf = cVar.Value
            Catch ex As Exception
                txtValue.Text = cVar.Value
            End Try


            TextBox1.Text = cVar.ImageFile
            ' When the entry is not conditional, the combo keeps whatever selection it had before.
            If cVar.Conditional Then
                chkConditional.Checked = True
                ' If the saved text matches no entry, the combo selection is cleared and the
                ' saved text is put back as the combo text.
                Dim index = cmbCond.FindStringExact(cVar.AKA)
                cmbCond.SelectedIndex = index
                If index < 0 Then cmbCond.Text = cVar.AKA
            Else
                chkConditional.Checked = False
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdAddUpdate_Click(sender As Object, e As EventArgs) Handles cmdAddUpdate.Click
        AddUpdate()
    End Sub

    Private Sub AddUpdate()
        Dim blnAlreadyExists As Boolean
        If txtVariable.Text.Trim <> "" Then
            ' Every listed entry whose title equals the typed text is overwritten. Only when none
            ' matches is a new one created.
            For Each cVar As clsVar In ListVar.Items
                If cVar.Title = txtVariable.Text Then
                    SaveVar(cVar)
                    blnAlreadyExists = True
                End If
            Next
            If Not blnAlreadyExists Then
                Dim cVar As New clsVar
                cVar.Title = txtVariable.Text
                SaveVar(cVar)
                ' The new entry appears in the list only if the collection's Added reports
                ' success.
                If cVars.Added(cVar) Then ListVar.Items.Add(cVar)
            End If
        End If
    End Sub

    Private Sub SaveVar(cVar As clsVar)
        ' The conditional flag is stored as "1" or "0" in Tags. The combo text is saved even when
        ' the box is unchecked.
        cVar.DescText = txtValue.Rtf
        If chkConditional.Checked Then
            cVar.Tags = "1"
        Else
            cVar.Tags = "0"
        End If
        cVar.AKA = cmbCond.Text
        cVar.ImageFile = TextBox1.Text
    End Sub

    Private Sub frmProjectVar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListVar.DisplayMember = "Title"
        ListVar.Sorted = True
        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
        cTheme.SetTheme(Me)
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        ' Each selected entry is removed from the collection by ID. FillList then rebuilds the
        ' list from what remains.
        For i = 0 To ListVar.SelectedItems.Count - 1
            Dim thisvar As clsVar = CType(ListVar.SelectedItems(i), clsVar)
            cVars.RemoveByID(thisvar.ID)
        Next
        ClearFields()
        FillList()
    End Sub

    Private Sub ClearFields()
        txtVariable.Clear()
        txtValue.Clear()
        ' The condition combo is not reset here and keeps its last text.
        chkConditional.Checked = False
        TextBox1.Clear()
    End Sub

    Private Sub cmdOkay_Click(sender As Object, e As EventArgs) Handles cmdOkay.Click
        AddUpdate()
        ' Okay saves the fields on screen first. Close leaves the modal form undisposed for the
        ' caller.
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtValue_TextChanged(sender As Object, e As EventArgs) Handles txtValue.TextChanged

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub chkConditional_CheckedChanged(sender As Object, e As EventArgs) Handles chkConditional.CheckedChanged
        If chkConditional.Checked Then
            cmbCond.Enabled = True
        Else
            ' The condition choice can be edited only while the entry is marked conditional.
            cmbCond.Enabled = False
        End If
    End Sub

    Private Sub cmdTagHelp_Click(sender As Object, e As EventArgs) Handles cmdTagHelp.Click
        MsgBox("If you define one or more tags here, the variable will ONLY be used in exports using that tag. Otherwise it will be hidden.")
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        ' The selection is copied into a temporary collection so that only those entries are
        ' serialized to XML for the clipboard.
        Dim cVarsToCopy As New clsVars
        For Each cVar As clsVar In ListVar.SelectedItems
            cVarsToCopy.Added(cVar)
        Next
        Clipboard.SetText(cVarsToCopy.DataAsXML)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        Dim cVarsNew As New clsVars
        ' Pasted entries go through Added, just as new entries in AddUpdate do.
        cVarsNew.CreateFromXML(Clipboard.GetText)
        For Each cVar As clsVar In cVarsNew
            cVars.Added(cVar)
        Next
        ClearFields()
        FillList()
    End Sub

    Private Sub ctxExportTags_Opening(sender As Object, e As CancelEventArgs) Handles ctxExportTags.Opening

    End Sub

    Private Sub ctxList_Opening(sender As Object, e As CancelEventArgs) Handles ctxList.Opening
        PasteToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False
        If ListVar.SelectedItems.Count > 0 Then
            CopyToolStripMenuItem.Enabled = True
        End If
        ' Paste is offered only when the clipboard text contains the marker that the collection's
        ' XML is checked for.
        If Clipboard.ContainsText AndAlso Clipboard.GetText.Contains("<PROJECTVARS>") Then PasteToolStripMenuItem.Enabled = True
    End Sub
End Class
