' Lets the user build, load and delete named export presets for a project, each holding a title,
' output filename, ebook and LaTeX exporter names, Mobi/Epub flags and a set of chapter IDs. The
' chapter set lives in colExpIDs. The two list views only mirror it: dragging between them adds or
' removes IDs, and FillLists rebuilds both views in project chapter order. Saving turns the set
' into a semicolon list for AddExport, and picking a preset in the combo reverses that path. The
' form must be built with a project, and SetCurrentPreset must run before Load for that preset to
' be selected on open.
Imports LibLorbeto.XMLClasses
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports LibYW7.modExp
Imports yWriter7.YWSubs

Public Class frmPresets
    Private cProject As clsProject
    ''' <summary>
    ''' Starts True so combo selection events before the first FillCombo are ignored; FillCombo
    ''' raises it while clearing and refilling the list, so rebuilding the list never reloads a
    ''' preset.
    ''' </summary>
    Private SuppressUpdate As Boolean = True
    ''' <summary>
    ''' Each chapter ID is added with its string form as the key; membership here decides which list
    ''' view a chapter appears in.
    ''' </summary>
    Private colExpIDs As LibLorbeto.clsCollection(Of Integer) = New LibLorbeto.clsCollection(Of Integer)
    ''' <summary>
    ''' Set by SetCurrentPreset or on save, and read on Load to select the matching preset.
    ''' </summary>
    Public PresetName As String = ""
    ''' <summary>
    ''' Reselected whenever the ebook combo is refilled, and kept in step with that combo by
    ''' cmbExporters_SelectedIndexChanged.
    ''' </summary>
    Public EbookExporterName As String = ""
    ''' <summary>
    ''' Only changed on save, so each LaTeX combo refill restores the name stored then.
    ''' </summary>
    Public LatexExporterName As String = ""

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim NewCustom As clsExport
        Dim strChaptersToExport As String

        If (txtExportName.Text.Length = 0) Then
            MsgBox("Please set the export name first")
            Exit Sub
        End If
        EbookExporterName = cmbEbookExporters.Text
        LatexExporterName = cmbLatexExporters.Text
        PresetName = txtExportName.Text
        NewCustom = New clsExport
        NewCustom.Title = txtExportName.Text
        NewCustom.ExporterFilename = txtExportFilename.Text
        NewCustom.ExportMobiOverride = chkCreateMobi.Checked
        NewCustom.ExportEpubOverride = chkCreateEpub.Checked
        NewCustom.EbookExporter = EbookExporterName
        NewCustom.LatexExporter = LatexExporterName
        strChaptersToExport = ""
        ' Each ID is followed by a semicolon, so the set {3, 7} becomes "3;7;" and an empty set
        ' becomes an empty string.
        For Each Value As Integer In colExpIDs
            strChaptersToExport &= Value & ";"
        Next
        NewCustom.ChIDsSemiColonSeparated = strChaptersToExport
        AddExport(cProject, NewCustom)
        ' The combo is refilled with SuppressUpdate raised, then the saved title is reselected,
        ' which reloads the preset through cmbPresets_SelectedIndexChanged.
        FillCombo()
        SetPresetComboIndex(PresetName)
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If (txtExportName.Text.Length = 0) Then
            cLang.TransMsgBox("Please select a preset name first")
            Exit Sub
        End If
        ' Deletes by the name in the text box, not by the combo's selection, so the text must
        ' match a stored title.
        DeleteCustomExport(cProject, txtExportName.Text)
        FillCombo()
    End Sub

    Private Sub cmbPresets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPresets.SelectedIndexChanged
        Dim ID As Integer
        Dim exp As clsExport
        Dim lstChapterIDs As String()
        ' Skipped while FillCombo is rebuilding the combo list.
        If Not SuppressUpdate Then
            ID = cProject.cExports.IDByTitle(cmbPresets.SelectedItem.ToString)
            ' An ID of zero or below leaves the form unchanged.
            If ID > 0 Then
                exp = cProject.cExports.ByID(ID)
                txtExportName.Text = exp.Title
                txtExportFilename.Text = exp.ExporterFilename
                chkCreateEpub.Checked = exp.ExportEpubOverride
                chkCreateMobi.Checked = exp.ExportMobiOverride
                ' The chapter set is replaced, not merged; empty entries are skipped because CInt
                ' would throw on them.
                colExpIDs.Clear()
                lstChapterIDs = exp.AKAArray
                For Each IDString As String In lstChapterIDs
                    If IDString.Length > 0 Then
                        colExpIDs.Add(CInt(IDString), IDString)
                    End If
                Next
                ' FillLists refills both exporter combos and reselects the form's stored names, so
                ' the preset's own exporters must be set after it or they would be overwritten.
                FillLists()
                SetExporterIndex(exp.EbookExporter, cmbEbookExporters)
                SetExporterIndex(exp.LatexExporter, cmbLatexExporters)
            End If
        End If
    End Sub

    Private Sub lstExport_DragDrop(sender As Object, e As DragEventArgs) Handles lstExport.DragDrop
        Dim ChIDString As String()
        If e.Effect = DragDropEffects.Move Then
            ' The payload is tab-separated IDs with a trailing tab, as built by StartDrag, so "3",
            ' tab, "7", tab splits into "3", "7" and an empty string that the length check skips;
            ' IDs not in the project are ignored.
            ChIDString = Split(CStr(e.Data.GetData(DataFormats.Text)), vbTab)
            For Each ID As String In ChIDString
                If ID.Length > 0 AndAlso cProject.Chapters.Contains(CInt(ID)) Then
                    ' The Contains guard keeps an ID from being added twice when items already in
                    ' the export list are dropped back on it.
                    If Not colExpIDs.Contains(ID) Then colExpIDs.Add(CInt(ID), ID)
                End If
            Next
            FillLists()
        End If
    End Sub

    'Start dragging the selection from the specified list.
    Private Sub StartDrag(List As ListView)
        ' Each item's Name holds its chapter ID, set in FillLists, so selected items 3 and 7 give
        ' "3", tab, "7", tab.
        Dim strDraggedText As String = ""
        For Each itemx In List.SelectedItems
            Dim item As ListViewItem = CType(itemx, ListViewItem)
            Dim ID As Integer = CInt(item.Name)
            strDraggedText &= ID & vbTab
        Next

        ' Move is the only effect offered, and both drop handlers act only on Move.
        DoDragDrop(New DataObject(DataFormats.StringFormat, strDraggedText), DragDropEffects.Move)
    End Sub

    Private Sub frmExportCustom_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.yWriter7ico
        cFormFont.SetFormFont(Me, cUIFont.UIFont)

        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If

        ' Every chapter starts in the export set; a preset selected below then replaces this set.
        For Each ch As clsChapter In cProject.Chapters
            colExpIDs.Add(ch.ID, ch.ID.ToString)
        Next
        FillCombo()
        FillLists()
        ' FillCombo has just cleared SuppressUpdate, so selecting the preset here also loads its
        ' fields.
        SetPresetComboIndex(PresetName)
    End Sub

    Private Sub SetPresetComboIndex(strPresetName As String)
        Try
            Dim index As Integer

            ' FindStringExact returns -1 when no title matches, leaving the selection alone; any
            ' exception is swallowed.
            index = cmbPresets.FindStringExact(strPresetName)

            If index >= 0 Then
                cmbPresets.SelectedIndex = index
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub SetCurrentPreset(FilterString As String)
        PresetName = FilterString
    End Sub
    Private Sub FillLists()
        Dim NewItem As ListViewItem
        Try
            ' Both views are rebuilt in project chapter order, and each item's Name stores the
            ' chapter ID that StartDrag reads back.
            lstExport.Items.Clear()
            lstDoNotExport.Items.Clear()
            For Each ch As clsChapter In cProject.Chapters
                If colExpIDs.Contains(ch.ID) Then
                    NewItem = lstExport.Items.Add(ch.Title)
                Else
                    NewItem = lstDoNotExport.Items.Add(ch.Title)
                End If
                NewItem.Name = ch.ID.ToString
            Next
            FillEbookExporters()
            FillLatexExporters()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub FillEbookExporters()
        FillEbookExporterCombo(cProject, cmbEbookExporters)
        If Me.EbookExporterName <> "" Then
            SetExporterIndex(Me.EbookExporterName, cmbEbookExporters)
        End If
    End Sub
    Private Sub FillLatexExporters()
        FillLatexExporterCombo(cProject, cmbLatexExporters)
        If Me.LatexExporterName <> "" Then
            SetExporterIndex(Me.LatexExporterName, cmbLatexExporters)
        End If
    End Sub

    Public Sub New(Project As clsProject)
        ' This call is required by the designer.
        InitializeComponent()
        cProject = Project
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub lstExport_DragOver(sender As Object, e As DragEventArgs) Handles lstExport.DragOver
        ' Only string data is accepted, which is what StartDrag puts on the drag.
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
            'Change the effect so the cursor changes to show that
            'we can drop the data here if we want.
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub lstExport_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lstExport.ItemDrag
        If e.Button = MouseButtons.Left Then
            StartDrag(lstExport)
        End If
    End Sub

    Private Sub lstDoNotExport_DragDrop(sender As Object, e As DragEventArgs) Handles lstDoNotExport.DragDrop
        Dim ChIDString As String()
        If e.Effect = DragDropEffects.Move Then
            ChIDString = Split(CStr(e.Data.GetData(DataFormats.Text)), vbTab)
            For Each ID As String In ChIDString
                If ID.Length > 0 AndAlso cProject.Chapters.Contains(CInt(ID)) Then
                    ' Removing only IDs that are present makes dropping already excluded chapters
                    ' a no-op.
                    If colExpIDs.Contains(ID) Then colExpIDs.Remove(ID)
                End If
            Next
            FillLists()
        End If
    End Sub

    Private Sub lstDoNotExport_DragOver(sender As Object, e As DragEventArgs) Handles lstDoNotExport.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub lstDoNotExport_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lstDoNotExport.ItemDrag
        If e.Button = MouseButtons.Left Then
            StartDrag(lstDoNotExport)
        End If
    End Sub

    Private Sub FillCombo()
        SuppressUpdate = True
        cmbPresets.Items.Clear()
        For Each exp As clsExport In cProject.cExports
            cmbPresets.Items.Add(exp.Title)
        Next
        SuppressUpdate = False
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs)

        ' The value 1 is DialogResult.OK; the form is hidden, not disposed.
        DialogResult = 1
        Me.Hide()

    End Sub

    Private Sub chkMobiEpub_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateMobi.CheckedChanged, chkCreateEpub.CheckedChanged

    End Sub

    Private Sub cmbExporters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEbookExporters.SelectedIndexChanged

        ' Keeps the field in step with the combo so a later refill reselects the user's choice.
        EbookExporterName = cmbEbookExporters.Text

    End Sub

    Private Sub cmdEditMobiEpub_Click(sender As Object, e As EventArgs) Handles cmdEditMobiEpub.Click
        Try
            Dim frm As frmMobiEpub = New frmMobiEpub(Me.cProject, Me.cmbEbookExporters.Text)
            ' The combo is only refilled when the edit was confirmed.
            If frm.ShowDialog = DialogResult.OK Then
                ' Records the name from the edit dialog as the project's most recent ebook recipe
                ' before the combo is refilled.
                cProject.MRUEbookRecipe = frm.txtExportName.Text
                FillEbookExporters()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub txtExportFilename_TextChanged(sender As Object, e As EventArgs) Handles txtExportFilename.TextChanged

    End Sub

    Private Sub frmPresets_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the form sets the result to OK (value 1), however it was closed.
        DialogResult = 1
    End Sub

    Private Sub cmdEditLatex_Click(sender As Object, e As EventArgs) Handles cmdEditLatex.Click
        Try
            Dim frm As frmLatexProfile = New frmLatexProfile(cProject)
            Dim ProfileString As String
            ProfileString = ReadLatexExporter(Me.cProject, cmbLatexExporters.Text)
            ' The dialog is shown only when the stored profile loaded into it; the edited profile
            ' is saved and the combo refilled only on OK, and errors are rethrown to the caller
            ' instead of being logged as in cmdEditMobiEpub_Click.
            If frm.DataToForm(ProfileString) Then
                If frm.ShowDialog() = DialogResult.OK Then
                    ProfileString = frm.FormToData()
                    SaveLatexExporter(cProject, ProfileString)
                    Me.FillLatexExporters()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
