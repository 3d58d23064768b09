' Lets the user build or edit a named export preset for the project by choosing which chapters it
' includes, its output filename, ebook format overrides and the ebook and LaTeX recipes it uses.
' The working chapter selection lives in colExpIDs and is shown as two ListViews, exported and not
' exported, which FillLists rebuilds after each change. Dragging items between the lists moves
' tab-separated chapter IDs through the clipboard data and adds or removes them from colExpIDs.
' Picking a preset in the combo copies its settings into the controls, and saving writes the
' controls back as a preset and reselects it by name.
Imports LibYW7
Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibLorbetoWin.Globals
Imports LibLorbetoWin

Imports yWriter7.YWSubs.modSubs

Public Class frmEditPreset
    ''' <summary>
    ''' Set by the constructor; every handler reads chapters, presets and recipes from it, so the
    ''' form must be built with a project.
    ''' </summary>
    Private cProject As clsProject
    ''' <summary>
    ''' Starts True so SelectedIndexChanged on the preset combo does nothing before FillCombo first
    ''' runs; FillCombo lowers it again once the items are in.
    ''' </summary>
    Private SuppressUpdate As Boolean = True
    ''' <summary>
    ''' Chapter IDs chosen for export, keyed by the ID as text so drops can test membership with the
    ''' string they receive.
    ''' </summary>
    Private colExpIDs As New clsCollection(Of Integer)
    ''' <summary>
    ''' Set through SetCurrentPreset before the form loads to preselect a preset, and set again on
    ''' save so the caller can read which preset was stored.
    ''' </summary>
    Public PresetName As String = ""
    Public EbookExporterName As String = ""
    Public LatexExporterName As String = ""

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' An empty name is rejected because the name is the key the preset is stored and
        ' reselected by.
        If txtExportName.Text.Length = 0 Then
            MsgBox("Please set the export name first")
        Else
            EbookExporterName = cmbEbookExporters.Text
            LatexExporterName = cmbLatexRecipes.Text

            PresetName = txtExportName.Text

            Dim cnItem As New clsPreset
            cnItem.Name = txtExportName.Text
            cnItem.RecipeFilename = txtExportFilename.Text
            cnItem.ExportMobiOverride = chkCreateMobi.Checked
            cnItem.ExportEpubOverride = chkCreateEpub.Checked
            cnItem.EbookRecipeKey = EbookExporterName
            cnItem.LatexRecipeKey = LatexExporterName
            cnItem.LEGACY_ChIDsSemiColonSeparated = GenerateChIDs()
            ' The preset must be stored before FillCombo runs so its name is in the combo for
            ' SetPresetComboIndex to find.
            AddExport(cProject, cnItem)
            FillCombo()
            ' Selecting the name fires the combo's change handler, which reloads the saved preset
            ' into the controls.
            SetPresetComboIndex(PresetName)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub
    Private Function GenerateChIDs() As String
        ' ----------------------------------------------------- Creates the semicolon-separated ch id
        Dim strResult As String = ""
        ' Joins each ID followed by a semicolon, so chapters 3 and 7 give "3;7;" and the trim
        ' below leaves "3;7"; an empty selection gives an empty string.
        For Each intID As Integer In colExpIDs
            strResult = strResult & intID & ";"
        Next

        strResult = strResult.Trim(";")
        Return strResult

    End Function


    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If txtExportName.Text.Length = 0 Then
            cLang.TransMsgBox("Please select a preset name first")
        Else
            DeleteCustomExport(cProject, txtExportName.Text)
            FillCombo()
        End If
    End Sub

    Private Sub cmbPresets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPresets.SelectedIndexChanged
        ' Ignores index changes caused by FillCombo clearing and refilling the items.
        If SuppressUpdate = True Then Exit Sub

        Dim strPreset As String = cmbPresets.SelectedItem.ToString

        ' A name with no stored preset leaves the controls as they are.
        If cProject.cPresets.Contains(strPreset) = False Then Exit Sub

        Dim cP As clsPreset

        cP = cProject.cPresets.ByKey(strPreset)

        txtExportName.Text = cP.Name
        txtExportFilename.Text = cP.RecipeFilename
        chkCreateEpub.Checked = cP.ExportEpubOverride
        chkCreateMobi.Checked = cP.ExportMobiOverride

        ' The preset's chapter list replaces the current selection rather than being merged into
        ' it.
        colExpIDs.Clear()
        For Each strID As String In cP.AKAArray_Legacy
            ' Empty entries, such as those from an empty list, are skipped because CInt would fail
            ' on them.
            If strID.Length Then
                colExpIDs.Add(CInt(strID), strID)
            End If
        Next
        FillLists()
        SetRecipeIndex(cP.EbookRecipeKey, cmbEbookExporters)
        SetRecipeIndex(cP.LatexRecipeKey, cmbLatexRecipes)
    End Sub

    Private Sub lstExport_DragDrop(sender As Object, e As DragEventArgs) Handles lstExport.DragDrop
        If e.Effect = DragDropEffects.Move Then

            ' The data is the string StartDrag built, IDs each followed by a tab, so the last
            ' split element is empty and the length test skips it.
            For Each strID As String In Split(CStr(e.Data.GetData(DataFormats.Text)), vbTab)
                If strID.Length Then
                    ' Only IDs of existing chapters not already selected are added, so dropping
                    ' the same items twice changes nothing.
                    If cProject.Chapters.Contains(strID) Then
                        If colExpIDs.Contains(strID) = False Then
                            colExpIDs.Add(CInt(strID), strID)
                        End If
                    End If
                End If
            Next
            FillLists()
        End If
    End Sub

    ''' <summary>
    ''' Both lists share this; each item's Name holds its chapter ID, set in FillLists, and the drop
    ''' target decides whether the IDs are added or removed.
    ''' </summary>
    Private Sub StartDrag(List As ListView)
        Dim intID As Integer
        Dim DataString As String = ""
        Dim item As ListViewItem
        For Each item In List.SelectedItems
            intID = CInt(item.Name)
            DataString = DataString & intID & vbTab
        Next
        Me.DoDragDrop(New DataObject(DataFormats.StringFormat, DataString), DragDropEffects.Move)
    End Sub

    Private Sub frmEditPreset_Load(sender As Object, e As EventArgs) Handles Me.Load

        StandardFormSetup(Me)

        ' Every chapter starts out selected; a preset chosen afterwards by SetPresetComboIndex
        ' replaces this selection.
        For inti As Integer = cProject.Chapters.FirstIndex To cProject.Chapters.LastIndex
            Dim cCh = cProject.Chapters.ByIndex(inti)
            colExpIDs.Add(cCh.ID, cCh.ID.ToString)
        Next

        FillCombo()
        FillLists()
        SetPresetComboIndex(PresetName)
    End Sub
    Private Sub SetPresetComboIndex(strPresetName As String)
        Try
            ' FindStringExact returns -1 when no item matches, leaving the combo without a
            ' selection.
            Dim intComboIndex As Integer = cmbPresets.FindStringExact(strPresetName)
            If intComboIndex >= 0 Then
                cmbPresets.SelectedIndex = intComboIndex
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes effect only if called before the form loads, since Load is where the name is looked up
    ''' in the combo.
    ''' </summary>
    Public Sub SetCurrentPreset(FilterString As String)
        PresetName = FilterString
    End Sub
    Private Sub FillLists()
        Try
            ' ----------------------------------------------------- Fills the listboxes with all chapters
            Dim Item As ListViewItem
            lstExport.Items.Clear()
            lstDoNotExport.Items.Clear()
            ' Walks chapters in project order so both lists keep that order whatever order the IDs
            ' were selected in.
            For inti As Integer = cProject.Chapters.FirstIndex To cProject.Chapters.LastIndex
                Dim cCh = cProject.Chapters.ByIndex(inti)
                If colExpIDs.Contains(cCh.ID) Then
                    Item = lstExport.Items.Add(cCh.Title)
                Else
                    Item = lstDoNotExport.Items.Add(cCh.Title)
                End If
                ' The ID is kept in the item's Name so StartDrag can read it back.
                Item.Name = cCh.ID.ToString
            Next

            UpdateIncludeString()
            FillEbookExporters()
            FillLatexRecipes()


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub UpdateIncludeString()
        ' With a project path P and chapters 3 and 7 selected this gives "[Include=P CHID=3;7]".
        Dim strInclude As String = "[Include=" & cProject.FileWithPath & " CHID=" & GenerateChIDs() & "]"
        txtIncludeLine.Text = strInclude
    End Sub

    Private Sub FillEbookExporters()
        FillEbookRecipeCombo(cProject, cmbEbookExporters)
        ' The refill drops the selection, so the last chosen recipe, tracked by the combo's change
        ' handler, is reselected.
        If EbookExporterName <> "" Then
            SetRecipeIndex(EbookExporterName, cmbEbookExporters)
        End If
    End Sub
    Private Sub FillLatexRecipes()
        ' Keeps the current LaTeX recipe so it can be reselected after the refill.
        If cmbLatexRecipes.Text <> "" Then LatexExporterName = cmbLatexRecipes.Text
        FillLatexRecipeCombo(cProject, cmbLatexRecipes)
        If LatexExporterName <> "" Then
            SetRecipeIndex(LatexExporterName, cmbLatexRecipes)
        End If
    End Sub
    Sub New(Project As clsProject)

        ' This call is required by the designer.
        InitializeComponent()
        cProject = Project
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub lstExport_DragOver(sender As Object, e As DragEventArgs) Handles lstExport.DragOver
        ' Accepting any string payload as a move lets the drop handlers receive the IDs; without
        ' an effect the drop is refused.
        If (e.Data.GetDataPresent(DataFormats.StringFormat, False)) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub lstExport_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lstExport.ItemDrag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            StartDrag(lstExport)
        End If
    End Sub

    Private Sub lstDoNotExport_DragDrop(sender As Object, e As DragEventArgs) Handles lstDoNotExport.DragDrop
        If e.Effect = DragDropEffects.Move Then

            Dim strID As String

            For Each strID In Split(CStr(e.Data.GetData(DataFormats.Text)), vbTab)
                If strID.Length Then
                    If cProject.Chapters.Contains(strID) Then
                        ' Removing an ID that is not selected is skipped, so dropping already
                        ' unselected items changes nothing.
                        If colExpIDs.Contains(strID) Then
                            colExpIDs.Remove(strID)
                        End If
                    End If
                End If
            Next
            FillLists()
        End If
    End Sub

    Private Sub lstDoNotExport_DragOver(sender As Object, e As DragEventArgs) Handles lstDoNotExport.DragOver
        If (e.Data.GetDataPresent(DataFormats.StringFormat, False)) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub lstDoNotExport_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lstDoNotExport.ItemDrag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            StartDrag(lstDoNotExport)
        End If
    End Sub

    Private Sub FillCombo()
        ' Refilling the items would otherwise fire the change handler and overwrite the controls
        ' from whichever preset became selected.
        SuppressUpdate = True
        cmbPresets.Items.Clear()
        For Each cP As clsPreset In cProject.cPresets
            cmbPresets.Items.Add(cP.Name)
        Next

        SuppressUpdate = False
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub chkMobiEpub_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateMobi.CheckedChanged, chkCreateEpub.CheckedChanged
    End Sub


    Private Sub cmbEbookExporters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEbookExporters.SelectedIndexChanged

        EbookExporterName = cmbEbookExporters.Text

    End Sub

    Private Sub cmdEditMobiEpub_Click(sender As Object, e As EventArgs) Handles cmdEditMobiEpub.Click
        Try

            ' The dialog opens on the recipe currently shown; on OK its name is remembered in the
            ' project and the recipe combo is refilled.
            Dim frm As New frmEbookRecipe(cProject, cmbEbookExporters.Text)
            If frm.ShowDialog = DialogResult.OK Then
                cProject.MRUEbookRecipe = frm.txtRecipeName.Text
                FillEbookExporters()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub txtExportFilename_TextChanged(sender As Object, e As EventArgs) Handles txtExportFilename.TextChanged
    End Sub

    Private Sub frmEditPreset_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub cmdEditLatex_Click(sender As Object, e As EventArgs) Handles cmdEditLatex.Click
        Try

            With New frmEditLatexRecipe(cProject)
                ' Editing is offered only when the combo text names an existing recipe and
                ' DataToForm accepts it.
                If cProject.cLatexRecipes.Contains(Me.cmbLatexRecipes.Text) Then
                    Dim cExp As clsLatexRecipe = cProject.cLatexRecipes.Item(Me.cmbLatexRecipes.Text)
                    If .DataToForm(cExp) Then
                        If .ShowDialog = DialogResult.OK Then
                            ' The edits are written back into the recipe object, which is added to
                            ' the collection again before the combo is refilled with it
                            ' reselected.
                            .FormToData(cExp)
                            cProject.cLatexRecipes.Add(cExp, "")
                            FillLatexRecipes()
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            LogAndShow(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
