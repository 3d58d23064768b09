' A Windows Forms editor for a project's variables. The user picks a variable and edits its name,
' plain and rich-text value, export condition, tag filter and per-tag replacement switches;
' AddUpdate then writes those fields into the shared variable collection. DisplayVar must run
' first, because it stores the project and collection that every fill, save and delete path reads.
' Edits stay in the controls until AddUpdate copies them into a matching or new variable. OK runs
' AddUpdate and asks the project to save, while Cancel only hides the form, so earlier deletes,
' pastes and bulk adds remain in the collection.
Imports System.Xml.Serialization
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7
Public Class frmEditVar
    ''' <summary>
    ''' The collection given to DisplayVar; deletes, pastes and bulk adds change it directly rather
    ''' than waiting for OK.
    ''' </summary>
    Dim cVars As clsVars
    Dim P As clsProject


    ''' <summary>
    ''' Both fields are set before FillLists, since FillLists, FillTagCombo and FillVarCombo read
    ''' them. The tag menu is cleared first so calling this again does not duplicate entries.
    ''' </summary>
    Sub DisplayVar(ByVal cProject As clsProject, VarClass As clsVars, Title As String)
        Me.Text = Title
        cVars = VarClass
        P = cProject


        FillLists()


        ctxExportTags.Items.Clear()
        For Each s In cProject.AllRecipeTags
            Dim itm As New ToolStripMenuItem(s)
            AddHandler itm.Click, AddressOf CM_Click
            ctxExportTags.Items.Add(itm)
        Next
    End Sub

    Private Sub CM_Click(sender As Object, e As System.EventArgs)
        Try
            ' Tags build a semicolon-separated list: picking "a" then "b" on an empty box gives
            ' "a;b". Repeated picks are not filtered out.
            If Me.txtExportTagFilter.TextLength > 0 Then Me.txtExportTagFilter.Text &= ";"
            Me.txtExportTagFilter.Text &= CType(sender, ToolStripMenuItem).Text
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Everything is rebuilt from scratch. The condition strings must match stored ExportCondition
    ''' values exactly, because selection uses FindStringExact.
    ''' </summary>
    Private Sub FillLists()

        'Fill in listvar

        ListVar.Items.Clear()
        For Each V In cVars
            ListVar.Items.Add(V)
        Next

        'Fill in cmbCondition
        cmbCond.Items.Clear()
        cmbCond.Items.Add("N/A")
        cmbCond.Items.Add("Only for custom exports")
        cmbCond.Items.Add("Only when exporting to LaTeX")
        cmbCond.Items.Add("Only when exporting to Html")
        cmbCond.Items.Add("Only when exporting to Rtf")
        cmbCond.Items.Add("Only when exporting to DocX")

        'Refill combos on tab3
        FillTagCombo()
        FillVarCombo()


    End Sub

    Private Sub ListVar_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListVar.SelectedIndexChanged
        Try
            If ListVar.SelectedItem Is Nothing Then Exit Sub
            ' Cleared first so switches from the previously selected variable do not linger when
            ' this one has no replacements.
            ListSwitches.Items.Clear()

            Dim cVar As clsVar = CType(ListVar.SelectedItem, clsVar)
            txtVariable.Text = cVar.Name


            ' Rich text is preferred. If the control rejects the stored RTF, or none is stored,
            ' the plain Value is shown instead.
            If cVar.RTFValue.Length > 0 Then
                Try
                    txtValue.Rtf = cVar.RTFValue
                Catch ex As Exception
                    txtValue.Text = cVar.Value
                End Try
            Else
                txtValue.Text = cVar.Value
            End If


            Me.txtExportTagFilter.Text = cVar.ExportTagFilter

            If cVar.Conditional = True Then
                Me.chkConditional.Checked = True
                ' A stored condition missing from the combo gives -1, and the combo keeps whatever
                ' the previous variable selected. The combo is also left unchanged when the
                ' variable is not conditional.
                Dim Tindex As Integer = Me.cmbCond.FindStringExact(cVar.ExportCondition)
                If Tindex >= 0 Then
                    Me.cmbCond.SelectedIndex = Tindex
                End If
            Else
                Me.chkConditional.Checked = False
            End If

            If cVar.colReplacements.Count > 0 Then
                FillSwitchList(cVar)
            End If


        Catch ex As Exception

        End Try


    End Sub

    Private Sub FillSwitchList(cVar As clsVar)
        For Each replacement As clsVarReplacement In cVar.colReplacements
            Dim lvi As ListViewItem = ListSwitches.Items.Add(replacement.Tag)
            lvi.SubItems.Add(replacement.VarName)
        Next
    End Sub

    Private Sub cmdAddUpdate_Click(sender As Object, e As System.EventArgs) Handles cmdAddUpdate.Click
        AddUpdate()
    End Sub


    Private Sub AddUpdate()

        Dim Changed As Boolean

        ' A blank or whitespace-only name saves nothing, but the variable combo is still refreshed
        ' below.
        If Me.txtVariable.Text.Trim = "" Then
        Else
            Dim cvar As clsVar

            ' Matching uses the untrimmed name, and every list item with that name is overwritten
            ' from the controls.
            For Each cvar In ListVar.Items
                If cvar.Name = Me.txtVariable.Text Then
                    SaveVar(cvar)
                    Changed = True
                End If
            Next


            If Changed = False Then
                cvar = New clsVar
                cvar.Name = Me.txtVariable.Text
                SaveVar(cvar)
                ' The list only gains the item when the collection accepts it, keeping the two in
                ' step.
                If cVars.Add(cvar, "") = True Then ListVar.Items.Add(cvar)
            End If


        End If

        FillVarCombo()


    End Sub

    ''' <summary>
    ''' Both plain and RTF forms are stored. ExportCondition is saved even when the box is
    ''' unchecked.
    ''' </summary>
    Private Sub SaveVar(cVar As clsVar)

        Try
            cVar.Value = txtValue.Text
            cVar.RTFValue = txtValue.Rtf
            If chkConditional.Checked = True Then
                cVar.Conditional = True
            Else
                cVar.Conditional = False
            End If
            cVar.ExportCondition = Me.cmbCond.Text
            cVar.ExportTagFilter = Me.txtExportTagFilter.Text

            For Each lvi As ListViewItem In ListSwitches.Items
                Dim tSwitch As New clsVarReplacement
                tSwitch.Tag = lvi.Text
                tSwitch.VarName = lvi.SubItems(1).Text

                ' Replacements are keyed by tag, so an existing entry is removed before adding. If
                ' two rows share a tag, the later row wins. Replacements absent from the list are
                ' kept.
                If cVar.colReplacements.Contains(tSwitch.Tag) Then
                    cVar.colReplacements.Remove(tSwitch.Tag)
                End If
                cVar.colReplacements.Add(tSwitch, tSwitch.Tag, Nothing, Nothing)


            Next
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub frmEditVar_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        With ListVar
            .DisplayMember = "Name"
            ' Sorted display means list order can differ from the collection's order.
            .Sorted = True
        End With

        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If
        StandardFormSetup(Me)

    End Sub

    Private Sub FillTagCombo()
        Me.cmbTags.Items.Clear()
        ' Tags come from the project, so this needs P set by DisplayVar.
        For Each s As String In P.AllRecipeTags

            Me.cmbTags.Items.Add(s)

        Next


        If Me.cmbTags.Items.Count > 0 Then
            cmbTags.SelectedIndex = 0
        End If

    End Sub


    Private Sub FillVarCombo()

        Me.cmbVar.Items.Clear()

        For Each cVar In cVars
            ' Only non-switchable variables are offered as replacement targets.
            If cVar.Switchable = False Then
                Me.cmbVar.Items.Add(cVar.Name)
            End If
        Next

        If Me.cmbVar.Items.Count > 0 Then
            cmbVar.SelectedIndex = 0
        End If

    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As System.EventArgs) Handles cmdDelete.Click
        'remove values
        For i As Integer = 0 To ListVar.SelectedItems.Count - 1
            Dim cVar As clsVar = CType(ListVar.SelectedItems.Item(i), clsVar)
            ' Removal goes by Key, straight out of the collection; FillLists then rebuilds the
            ' list from what remains.
            cVars.Remove(cVar.Key)
        Next
        ClearFields()
        FillLists()
    End Sub

    Private Sub ClearFields()
        txtVariable.Clear()
        txtValue.Clear()
        chkConditional.Checked = False
        txtExportTagFilter.Clear()
        ListSwitches.Items.Clear()
    End Sub

    Private Sub cmdOkay_Click(sender As Object, e As System.EventArgs) Handles cmdOkay.Click

        AddUpdate()
        P.RequestSave()
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub txtValue_TextChanged(sender As Object, e As System.EventArgs) Handles txtValue.TextChanged

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub chkConditional_CheckedChanged(sender As Object, e As EventArgs) Handles chkConditional.CheckedChanged
        ' The condition can only be chosen while the variable is marked conditional.
        If chkConditional.Checked = True Then
            cmbCond.Enabled = True
        Else
            cmbCond.Enabled = False
        End If
    End Sub

    Private Sub cmdTagHelp_Click(sender As Object, e As EventArgs) Handles cmdTagHelp.Click
        MsgBox("If you define one or more tags here, the variable will ONLY be used in exports using that tag. Otherwise it will be hidden.")
    End Sub
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Selected variables go into a temporary collection so they serialize as one XML block on
        ' the clipboard.
        Dim tVars As New clsVars
        For Each itm In ListVar.SelectedItems
            tVars.Add(CType(itm, clsVar), "")
        Next

        System.Windows.Forms.Clipboard.SetText(tVars.DataAsXML)

    End Sub
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Dim tVars As New clsVars
        Dim tVar As New clsVar
        ' The clipboard text is parsed as XML using clsVar's element name. Each parsed variable is
        ' then added, and the result of Add is ignored.
        tVars.CreateFromXML(System.Windows.Forms.Clipboard.GetText, tVar.ObjectName)
        For Each V In tVars
            cVars.Add(V, "")
        Next
        ClearFields()
        FillLists()
    End Sub
    Private Sub ctxExportTags_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxExportTags.Opening

    End Sub


    Private Sub ctxList_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxList.Opening

        PasteToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False

        If ListVar.SelectedItems.Count > 0 Then CopyToolStripMenuItem.Enabled = True

        If System.Windows.Forms.Clipboard.ContainsText Then
            ' Paste is offered only when the clipboard text contains the collection's opening tag.
            If System.Windows.Forms.Clipboard.GetText.Contains(cVars.OpenTag) Then
                PasteToolStripMenuItem.Enabled = True

            End If
        End If
    End Sub

    Private Sub cmdBulkAdd_Click(sender As Object, e As EventArgs) Handles cmdBulkAdd.Click

        Try
            ' Each line of the chosen text file is read as "name,value", and only the first two
            ' fields are used. For example, "Hero,Anna,extra" gives Name Hero and Value Anna, and
            ' a line with no comma is skipped.
            Dim t As String = cFileSel.GetFile("", "*.txt")
            If t = "" Then Exit Sub

            Dim s As String = cFile.ReadUnicodeForcedF(t)
            If s.Length = 0 Then Exit Sub

            Dim lines() As String = cText.TextStringToArray(s)

            For i = 0 To lines.Length - 1

                Dim tl() As String = lines(i).Split(","c)
                If tl.Length > 1 Then
                    Dim tVar As New clsVar
                    tVar.Name = tl(0)
                    tVar.Value = tl(1)
                    ' A variable with the same key is replaced, not duplicated.
                    If cVars.Contains(tVar.Key) Then
                        cVars.Remove(tVar.Key)
                    End If
                    cVars.Add(tVar, "")
                End If
            Next
            Me.FillLists()

        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub cmdAddSwitch_Click(sender As Object, e As EventArgs) Handles cmdAddSwitch.Click
        ' The row is added only to the view; it reaches the variable's replacements when AddUpdate
        ' runs SaveVar.
        Dim lvi = Me.ListSwitches.Items.Add(Me.cmbTags.Text)
        lvi.SubItems.Add(Me.cmbVar.Text)

    End Sub

    Private Sub cmdRemoveSwitch_Click(sender As Object, e As EventArgs) Handles cmdRemoveSwitch.Click
        Dim cVar As clsVar = TryCast(ListVar.SelectedItem, clsVar)
        ' The loop runs backwards because each lvi.Remove shrinks SelectedItems. Unlike adding,
        ' removal also drops the replacement from the selected variable immediately.
        For i As Integer = Me.ListSwitches.SelectedItems.Count - 1 To 0 Step -1
            Dim lvi As ListViewItem = Me.ListSwitches.SelectedItems(i)
            If cVar IsNot Nothing AndAlso cVar.colReplacements.Contains(lvi.Text) Then
                cVar.colReplacements.Remove(lvi.Text)
            End If
            lvi.Remove()
        Next
    End Sub


End Class
